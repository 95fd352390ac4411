<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageForm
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
        Me.tlpMessage = New System.Windows.Forms.TableLayoutPanel
        Me.picImage = New System.Windows.Forms.PictureBox
        Me.labText = New System.Windows.Forms.Label
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel
        Me.tlpMessage.SuspendLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMessage
        '
        Me.tlpMessage.AutoSize = True
        Me.tlpMessage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMessage.ColumnCount = 2
        Me.tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpMessage.Controls.Add(Me.picImage, 0, 0)
        Me.tlpMessage.Controls.Add(Me.labText, 1, 0)
        Me.tlpMessage.Controls.Add(Me.flpButtons, 0, 1)
        Me.tlpMessage.Location = New System.Drawing.Point(8, 8)
        Me.tlpMessage.Name = "tlpMessage"
        Me.tlpMessage.RowCount = 2
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpMessage.Size = New System.Drawing.Size(260, 90)
        Me.tlpMessage.TabIndex = 0
        '
        'picImage
        '
        Me.picImage.Location = New System.Drawing.Point(3, 3)
        Me.picImage.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(32, 32)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picImage.TabIndex = 0
        Me.picImage.TabStop = False
        '
        'labText
        '
        Me.labText.AutoSize = True
        Me.labText.Location = New System.Drawing.Point(50, 3)
        Me.labText.MaximumSize = New System.Drawing.Size(480, 0)
        Me.labText.MinimumSize = New System.Drawing.Size(0, 32)
        Me.labText.Name = "labText"
        Me.labText.Size = New System.Drawing.Size(0, 32)
        Me.labText.TabIndex = 1
        Me.labText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labText.UseCompatibleTextRendering = True
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.flpButtons.AutoSize = True
        Me.flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpMessage.SetColumnSpan(Me.flpButtons, 2)
        Me.flpButtons.Location = New System.Drawing.Point(257, 50)
        Me.flpButtons.Margin = New System.Windows.Forms.Padding(3, 12, 0, 0)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(0, 0)
        Me.flpButtons.TabIndex = 2
        Me.flpButtons.WrapContents = False
        '
        'MessageForm
        '
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(276, 106)
        Me.Controls.Add(Me.tlpMessage)
        Me.Name = "MessageForm"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.Text = "Altavik"
        Me.tlpMessage.ResumeLayout(False)
        Me.tlpMessage.PerformLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMessage As System.Windows.Forms.TableLayoutPanel
    Private WithEvents picImage As System.Windows.Forms.PictureBox
    Private WithEvents labText As System.Windows.Forms.Label
    Private WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
End Class
