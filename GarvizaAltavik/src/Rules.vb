Option Compare Text

Namespace Global.Garviza.Extraction

    ''' <summary>
    ''' Header rules. It sits in this program because it takes its ArticleItem.
    ''' </summary>
    Public Class Rules

        ''' <summary>
        ''' What a header must meet: the search syntax of Criteria on its subject, and a newsgroup
        ''' pattern (Like, "*" for every group).
        ''' </summary>
        Public Class Action
            Public Criteria As Garviza.Altavik.Criteria
            Public Newsgroup As String

            Public Sub New(ByVal Text As String, Optional ByVal Newsgroup As String = "*")
                Criteria = New Garviza.Altavik.Criteria(Text)
                Me.Newsgroup = Newsgroup
            End Sub
        End Class

        Public Shared Function Check(ByVal Article As Garviza.Altavik.ArticleItem, ByVal Newsgroup As String, ByVal Action As Action) As Boolean
            Return Newsgroup Like Action.Newsgroup AndAlso Action.Criteria.Match(Article.Subject.Text)
        End Function

    End Class

End Namespace
