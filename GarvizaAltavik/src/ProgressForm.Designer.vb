<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
    Inherits MyForm

    'Form overrides dispose to clean up the component list.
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
        Me.labItem = New System.Windows.Forms.Label
        Me.Pgb = New System.Windows.Forms.ProgressBar
        Me.labCount = New System.Windows.Forms.Label
        Me.labFree = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labItem
        '
        Me.labItem.AutoEllipsis = True
        Me.labItem.Location = New System.Drawing.Point(12, 12)
        Me.labItem.Name = "labItem"
        Me.labItem.Size = New System.Drawing.Size(376, 20)
        Me.labItem.TabIndex = 0
        Me.labItem.UseCompatibleTextRendering = True
        '
        'Pgb
        '
        Me.Pgb.Location = New System.Drawing.Point(12, 36)
        Me.Pgb.Name = "Pgb"
        Me.Pgb.Size = New System.Drawing.Size(376, 20)
        Me.Pgb.TabIndex = 1
        '
        'labCount
        '
        Me.labCount.Location = New System.Drawing.Point(12, 62)
        Me.labCount.Name = "labCount"
        Me.labCount.Size = New System.Drawing.Size(180, 20)
        Me.labCount.TabIndex = 2
        Me.labCount.UseCompatibleTextRendering = True
        '
        'labFree
        '
        Me.labFree.Location = New System.Drawing.Point(12, 84)
        Me.labFree.Name = "labFree"
        Me.labFree.Size = New System.Drawing.Size(260, 20)
        Me.labFree.TabIndex = 3
        Me.labFree.UseCompatibleTextRendering = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(292, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.ToolTip.SetToolTip(Me.btnCancel, "Stop after the current item")
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'ProgressForm
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 116)
        Me.Controls.Add(Me.labItem)
        Me.Controls.Add(Me.Pgb)
        Me.Controls.Add(Me.labCount)
        Me.Controls.Add(Me.labFree)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "ProgressForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Progress"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents labItem As System.Windows.Forms.Label
    Private WithEvents Pgb As System.Windows.Forms.ProgressBar
    Private WithEvents labCount As System.Windows.Forms.Label
    Private WithEvents labFree As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
