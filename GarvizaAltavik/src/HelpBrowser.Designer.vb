<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpBrowser
    Inherits Garviza.Common.ThemedControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labTitle = New System.Windows.Forms.Label
        Me.txtText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'labTitle
        '
        Me.labTitle.AutoEllipsis = True
        Me.labTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.labTitle.Font = New System.Drawing.Font(Me.Font.FontFamily, Me.Font.Size * 1.2!, System.Drawing.FontStyle.Bold)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.Padding = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.labTitle.Size = New System.Drawing.Size(200, 32)
        Me.labTitle.TabIndex = 0
        Me.labTitle.UseCompatibleTextRendering = True
        '
        'txtText
        '
        Me.txtText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.TabIndex = 1
        Me.txtText.TabStop = False
        '
        'HelpBrowser
        '
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.labTitle)
        Me.Name = "HelpBrowser"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Size = New System.Drawing.Size(200, 300)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents labTitle As System.Windows.Forms.Label
    Private WithEvents txtText As System.Windows.Forms.TextBox
End Class
