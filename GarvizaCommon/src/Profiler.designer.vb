<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Profiler
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Fgr = New Garviza.Common.FastGrid
        Me.SuspendLayout()
        '
        'Fgr
        '
        Me.Fgr.BackColor = System.Drawing.SystemColors.Info
        Me.Fgr.CurrentRow = Nothing
        Me.Fgr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Fgr.EmptyText = Nothing
        Me.Fgr.Location = New System.Drawing.Point(0, 0)
        Me.Fgr.Margin = New System.Windows.Forms.Padding(4)
        Me.Fgr.Name = "Fgr"
        Me.Fgr.RowHeight = 25
        Me.Fgr.Size = New System.Drawing.Size(271, 244)
        Me.Fgr.TabIndex = 0
        Me.Fgr.TopIndex = 0
        '
        'Profiler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 244)
        Me.Controls.Add(Me.Fgr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Profiler"
        Me.Text = "Profiler"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Fgr As FastGrid
End Class
