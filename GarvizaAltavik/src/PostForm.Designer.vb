<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PostForm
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
        Me.tlpPost = New System.Windows.Forms.TableLayoutPanel
        Me.labFrom = New System.Windows.Forms.Label
        Me.typFrom = New Garviza.Common.TypeBox
        Me.labNewsgroups = New System.Windows.Forms.Label
        Me.typNewsgroups = New Garviza.Common.TypeBox
        Me.labSubject = New System.Windows.Forms.Label
        Me.typSubject = New Garviza.Common.TypeBox
        Me.labText = New System.Windows.Forms.Label
        Me.txtText = New System.Windows.Forms.TextBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpPost.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpPost
        '
        Me.tlpPost.ColumnCount = 2
        Me.tlpPost.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpPost.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPost.Controls.Add(Me.labFrom, 0, 0)
        Me.tlpPost.Controls.Add(Me.typFrom, 1, 0)
        Me.tlpPost.Controls.Add(Me.labNewsgroups, 0, 1)
        Me.tlpPost.Controls.Add(Me.typNewsgroups, 1, 1)
        Me.tlpPost.Controls.Add(Me.labSubject, 0, 2)
        Me.tlpPost.Controls.Add(Me.typSubject, 1, 2)
        Me.tlpPost.Controls.Add(Me.labText, 0, 3)
        Me.tlpPost.Controls.Add(Me.txtText, 1, 3)
        Me.tlpPost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPost.Location = New System.Drawing.Point(8, 8)
        Me.tlpPost.Name = "tlpPost"
        Me.tlpPost.RowCount = 4
        Me.tlpPost.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpPost.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpPost.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpPost.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPost.TabIndex = 0
        '
        'labFrom
        '
        Me.labFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labFrom.AutoSize = True
        Me.labFrom.Name = "labFrom"
        Me.labFrom.TabIndex = 0
        Me.labFrom.Text = "&From"
        Me.labFrom.UseCompatibleTextRendering = True
        '
        'typFrom
        '
        Me.ToolTip.SetToolTip(Me.typFrom, "Your name and e-mail address, as Name <name@example.com>")
        Me.typFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typFrom.AutoSelect = True
        Me.typFrom.AutoTrim = True
        Me.typFrom.Name = "typFrom"
        Me.typFrom.Required = True
        Me.typFrom.TabIndex = 1
        Me.typFrom.Type = Garviza.Common.TypeBox.Types.String
        '
        'labNewsgroups
        '
        Me.labNewsgroups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labNewsgroups.AutoSize = True
        Me.labNewsgroups.Name = "labNewsgroups"
        Me.labNewsgroups.TabIndex = 2
        Me.labNewsgroups.Text = "&Newsgroups"
        Me.labNewsgroups.UseCompatibleTextRendering = True
        '
        'typNewsgroups
        '
        Me.ToolTip.SetToolTip(Me.typNewsgroups, "Newsgroups to post to, separated by commas")
        Me.typNewsgroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typNewsgroups.AutoSelect = True
        Me.typNewsgroups.AutoTrim = True
        Me.typNewsgroups.Name = "typNewsgroups"
        Me.typNewsgroups.Required = True
        Me.typNewsgroups.TabIndex = 3
        Me.typNewsgroups.Type = Garviza.Common.TypeBox.Types.String
        '
        'labSubject
        '
        Me.labSubject.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labSubject.AutoSize = True
        Me.labSubject.Name = "labSubject"
        Me.labSubject.TabIndex = 4
        Me.labSubject.Text = "&Subject"
        Me.labSubject.UseCompatibleTextRendering = True
        '
        'typSubject
        '
        Me.ToolTip.SetToolTip(Me.typSubject, "Subject of the article")
        Me.typSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typSubject.AutoSelect = True
        Me.typSubject.AutoTrim = True
        Me.typSubject.Name = "typSubject"
        Me.typSubject.Required = True
        Me.typSubject.TabIndex = 5
        Me.typSubject.Type = Garviza.Common.TypeBox.Types.String
        '
        'labText
        '
        Me.labText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labText.AutoSize = True
        Me.labText.Name = "labText"
        Me.labText.TabIndex = 6
        Me.labText.Text = "&Text"
        Me.labText.UseCompatibleTextRendering = True
        '
        'txtText
        '
        Me.ToolTip.SetToolTip(Me.txtText, "Text of the article")
        Me.txtText.AcceptsReturn = True
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(400, 200)
        Me.txtText.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(416, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(314, 314)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&Post"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'PostForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(520, 374)
        Me.Controls.Add(Me.tlpPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "PostForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Post"
        Me.tlpPost.ResumeLayout(False)
        Me.tlpPost.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpPost As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labFrom As System.Windows.Forms.Label
    Private WithEvents typFrom As Garviza.Common.TypeBox
    Private WithEvents labNewsgroups As System.Windows.Forms.Label
    Private WithEvents typNewsgroups As Garviza.Common.TypeBox
    Private WithEvents labSubject As System.Windows.Forms.Label
    Private WithEvents typSubject As Garviza.Common.TypeBox
    Private WithEvents labText As System.Windows.Forms.Label
    Private WithEvents txtText As System.Windows.Forms.TextBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
