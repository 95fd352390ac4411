<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Browser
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
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.labTitle = New System.Windows.Forms.Label
        Me.picType = New System.Windows.Forms.PictureBox
        Me.pnlPicture = New System.Windows.Forms.Panel
        Me.picPicture = New System.Windows.Forms.PictureBox
        Me.txtText = New System.Windows.Forms.TextBox
        Me.labMedia = New System.Windows.Forms.Label
        Me.pnlHead.SuspendLayout()
        CType(Me.picType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPicture.SuspendLayout()
        CType(Me.picPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHead
        '
        Me.pnlHead.Controls.Add(Me.labTitle)
        Me.pnlHead.Controls.Add(Me.picType)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlHead.Size = New System.Drawing.Size(300, 24)
        Me.pnlHead.TabIndex = 0
        '
        'labTitle
        '
        Me.labTitle.AutoEllipsis = True
        Me.labTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTitle.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.TabIndex = 1
        Me.labTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labTitle.UseCompatibleTextRendering = True
        '
        'picType
        '
        Me.picType.Dock = System.Windows.Forms.DockStyle.Left
        Me.picType.Name = "picType"
        Me.picType.Size = New System.Drawing.Size(22, 18)
        Me.picType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picType.TabIndex = 0
        Me.picType.TabStop = False
        '
        'pnlPicture
        '
        Me.pnlPicture.AutoScroll = True
        Me.pnlPicture.Controls.Add(Me.picPicture)
        Me.pnlPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPicture.Name = "pnlPicture"
        Me.pnlPicture.TabIndex = 1
        Me.pnlPicture.Visible = False
        '
        'picPicture
        '
        Me.picPicture.Location = New System.Drawing.Point(0, 0)
        Me.picPicture.Name = "picPicture"
        Me.picPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPicture.TabIndex = 0
        Me.picPicture.TabStop = False
        '
        'txtText
        '
        Me.txtText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtText.TabIndex = 2
        Me.txtText.Visible = False
        Me.txtText.WordWrap = False
        '
        'labMedia
        '
        Me.labMedia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labMedia.Name = "labMedia"
        Me.labMedia.TabIndex = 3
        Me.labMedia.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labMedia.UseCompatibleTextRendering = True
        Me.labMedia.Visible = False
        '
        'Browser
        '
        Me.Controls.Add(Me.pnlPicture)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.labMedia)
        Me.Controls.Add(Me.pnlHead)
        Me.Name = "Browser"
        Me.Size = New System.Drawing.Size(300, 200)
        Me.pnlHead.ResumeLayout(False)
        CType(Me.picType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPicture.ResumeLayout(False)
        CType(Me.picPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlHead As System.Windows.Forms.Panel
    Private WithEvents labTitle As System.Windows.Forms.Label
    Private WithEvents picType As System.Windows.Forms.PictureBox
    Private WithEvents pnlPicture As System.Windows.Forms.Panel
    Private WithEvents picPicture As System.Windows.Forms.PictureBox
    Private WithEvents txtText As System.Windows.Forms.TextBox
    Private WithEvents labMedia As System.Windows.Forms.Label
End Class
