<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArticleForm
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
        Me.tlpArticle = New System.Windows.Forms.TableLayoutPanel
        Me.labSubject = New System.Windows.Forms.Label
        Me.typSubject = New Garviza.Common.TypeBox
        Me.labAuthor = New System.Windows.Forms.Label
        Me.typAuthor = New Garviza.Common.TypeBox
        Me.labSize = New System.Windows.Forms.Label
        Me.typSize = New Garviza.Common.TypeBox
        Me.labIssue = New System.Windows.Forms.Label
        Me.typIssue = New Garviza.Common.TypeBox
        Me.chkRead = New System.Windows.Forms.CheckBox
        Me.chkHighlight = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpArticle.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpArticle
        '
        Me.tlpArticle.ColumnCount = 2
        Me.tlpArticle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpArticle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpArticle.Controls.Add(Me.labSubject, 0, 0)
        Me.tlpArticle.Controls.Add(Me.typSubject, 1, 0)
        Me.tlpArticle.Controls.Add(Me.labAuthor, 0, 1)
        Me.tlpArticle.Controls.Add(Me.typAuthor, 1, 1)
        Me.tlpArticle.Controls.Add(Me.labSize, 0, 2)
        Me.tlpArticle.Controls.Add(Me.typSize, 1, 2)
        Me.tlpArticle.Controls.Add(Me.labIssue, 0, 3)
        Me.tlpArticle.Controls.Add(Me.typIssue, 1, 3)
        Me.tlpArticle.Controls.Add(Me.chkRead, 0, 4)
        Me.tlpArticle.Controls.Add(Me.chkHighlight, 0, 5)
        Me.tlpArticle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpArticle.Location = New System.Drawing.Point(8, 8)
        Me.tlpArticle.Name = "tlpArticle"
        Me.tlpArticle.RowCount = 6
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpArticle.TabIndex = 0
        '
        'labSubject
        '
        Me.labSubject.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labSubject.AutoSize = True
        Me.labSubject.Name = "labSubject"
        Me.labSubject.TabIndex = 0
        Me.labSubject.Text = "&Subject"
        Me.labSubject.UseCompatibleTextRendering = True
        '
        'typSubject
        '
        Me.ToolTip.SetToolTip(Me.typSubject, "Subject of the article")
        Me.typSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typSubject.Name = "typSubject"
        Me.typSubject.ReadOnly = True
        Me.typSubject.TabIndex = 1
        Me.typSubject.TabStop = False
        Me.typSubject.Type = Garviza.Common.TypeBox.Types.String
        '
        'labAuthor
        '
        Me.labAuthor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labAuthor.AutoSize = True
        Me.labAuthor.Name = "labAuthor"
        Me.labAuthor.TabIndex = 2
        Me.labAuthor.Text = "&Author"
        Me.labAuthor.UseCompatibleTextRendering = True
        '
        'typAuthor
        '
        Me.ToolTip.SetToolTip(Me.typAuthor, "Author of the article")
        Me.typAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typAuthor.Name = "typAuthor"
        Me.typAuthor.ReadOnly = True
        Me.typAuthor.TabIndex = 3
        Me.typAuthor.TabStop = False
        Me.typAuthor.Type = Garviza.Common.TypeBox.Types.String
        '
        'labSize
        '
        Me.labSize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labSize.AutoSize = True
        Me.labSize.Name = "labSize"
        Me.labSize.TabIndex = 4
        Me.labSize.Text = "Si&ze"
        Me.labSize.UseCompatibleTextRendering = True
        '
        'typSize
        '
        Me.ToolTip.SetToolTip(Me.typSize, "Size of the article in KB")
        Me.typSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typSize.Name = "typSize"
        Me.typSize.ReadOnly = True
        Me.typSize.TabIndex = 5
        Me.typSize.TabStop = False
        Me.typSize.Type = Garviza.Common.TypeBox.Types.Integer
        '
        'labIssue
        '
        Me.labIssue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labIssue.AutoSize = True
        Me.labIssue.Name = "labIssue"
        Me.labIssue.TabIndex = 6
        Me.labIssue.Text = "&Date"
        Me.labIssue.UseCompatibleTextRendering = True
        '
        'typIssue
        '
        Me.ToolTip.SetToolTip(Me.typIssue, "Date the article was posted")
        Me.typIssue.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typIssue.Name = "typIssue"
        Me.typIssue.ReadOnly = True
        Me.typIssue.TabIndex = 7
        Me.typIssue.TabStop = False
        Me.typIssue.Type = Garviza.Common.TypeBox.Types.DateTime
        '
        'chkRead
        '
        Me.tlpArticle.SetColumnSpan(Me.chkRead, 2)
        Me.ToolTip.SetToolTip(Me.chkRead, "Marks the article as read")
        Me.chkRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRead.AutoSize = True
        Me.chkRead.Name = "chkRead"
        Me.chkRead.TabIndex = 9
        Me.chkRead.Text = "&Read"
        Me.chkRead.UseCompatibleTextRendering = True
        '
        'chkHighlight
        '
        Me.tlpArticle.SetColumnSpan(Me.chkHighlight, 2)
        Me.ToolTip.SetToolTip(Me.chkHighlight, "Shows the article highlighted in the list")
        Me.chkHighlight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHighlight.AutoSize = True
        Me.chkHighlight.Name = "chkHighlight"
        Me.chkHighlight.TabIndex = 11
        Me.chkHighlight.Text = "&Highlight"
        Me.chkHighlight.UseCompatibleTextRendering = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(336, 204)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(234, 204)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'ArticleForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(440, 264)
        Me.Controls.Add(Me.tlpArticle)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "ArticleForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Article"
        Me.tlpArticle.ResumeLayout(False)
        Me.tlpArticle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpArticle As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labSubject As System.Windows.Forms.Label
    Private WithEvents typSubject As Garviza.Common.TypeBox
    Private WithEvents labAuthor As System.Windows.Forms.Label
    Private WithEvents typAuthor As Garviza.Common.TypeBox
    Private WithEvents labSize As System.Windows.Forms.Label
    Private WithEvents typSize As Garviza.Common.TypeBox
    Private WithEvents labIssue As System.Windows.Forms.Label
    Private WithEvents typIssue As Garviza.Common.TypeBox
    Private WithEvents chkRead As System.Windows.Forms.CheckBox
    Private WithEvents chkHighlight As System.Windows.Forms.CheckBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
