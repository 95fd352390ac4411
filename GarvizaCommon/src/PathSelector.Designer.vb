<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PathSelector
    Inherits System.Windows.Forms.ToolStrip

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsbRoot = New System.Windows.Forms.ToolStripSplitButton()
        Me.SuspendLayout()
        '
        'tsbRoot
        '
        Me.tsbRoot.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRoot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRoot.Name = "tsbRoot"
        Me.tsbRoot.Size = New System.Drawing.Size(88, 14)
        Me.tsbRoot.Text = "Computer"
        '
        'PathSelector
        '
        Me.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRoot})
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tsbRoot As System.Windows.Forms.ToolStripSplitButton

End Class
