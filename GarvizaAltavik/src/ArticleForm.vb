Option Compare Text

Imports Garviza.Common

''' <summary>
''' Shows the articles of Source named in Articles and sets whether they are read and
''' highlighted. A mark that differs between them stays undecided and unchanged.
''' </summary>
Public Class ArticleForm

    ''' <summary>
    ''' Must be set before the form loads. Ids that Source doesn't hold are skipped here and in
    ''' btnOk_Click.
    ''' </summary>
    Public Source As ArticleList
    Public Articles As New List(Of Integer)

    Private Sub ArticleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The first article found fills the fields, and each later one is merged in.
        Dim fst As New First
        For Each Id As Integer In Articles
            Dim Article As ArticleItem = Source.Item(Id)
            If Article Is Nothing Then Continue For
            If fst.True Then
                typSubject.Value = Article.Subject.Text
                typAuthor.Value = Article.Name
                typSize.Value = Common.KB(Article.Size)
                typIssue.Value = Article.Issue
                chkRead.Checked = Article.Read
                chkHighlight.Checked = Article.Highlite
            Else
                typSubject.Value = String.Format(Translate("{0} items"), Count(Articles.Count))
                If typAuthor.Text <> Article.Name Then typAuthor.Clear()
                ' Adds each article's Common.KB value, so the field shows the total size of the
                ' selection.
                typSize.Value += Common.KB(Article.Size)
                ' Several articles have no single date, so the field is left empty without
                ' comparing.
                typIssue.Clear()
                ' Once Indeterminate, the state never returns: Indeterminate differs from both
                ' Checked and Unchecked, so every later article keeps it.
                If chkRead.CheckState <> If(Article.Read, CheckState.Checked, CheckState.Unchecked) Then chkRead.CheckState = CheckState.Indeterminate
                If chkHighlight.CheckState <> If(Article.Highlite, CheckState.Checked, CheckState.Unchecked) Then chkHighlight.CheckState = CheckState.Indeterminate
            End If
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        For Each Id As Integer In Articles
            Dim Article As ArticleItem = Source.Item(Id)
            If Article Is Nothing Then Continue For
            ' Indeterminate leaves each article as it is. Otherwise only articles whose mark
            ' differs are set, so the list's Modified flag is raised only by a real change.
            If chkRead.CheckState <> CheckState.Indeterminate AndAlso Article.Read <> chkRead.Checked Then Article.Read = chkRead.Checked
            If chkHighlight.CheckState <> CheckState.Indeterminate AndAlso Article.Highlite <> chkHighlight.Checked Then Article.Highlite = chkHighlight.Checked
        Next
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
