Option Compare Text

Imports Garviza.Common

''' <summary>
''' The menu items that open the Unpack, Completeness, Statistic, Rules and Select-by-icon windows.
''' </summary>
Partial Public Class MainForm
    Inherits MyForm

    Private Sub tsmFileUnpack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileUnpack.Click, tsbUnpack.Click
        Using Form As New UnpackForm
            Form.ShowDialog(Me)
        End Using
        tsmViewRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' The series of the current row, from the shown article list or the folder shown.
    ''' </summary>
    Private Sub tsmToolsCompleteness_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmToolsCompleteness.Click
        If Fgr.CurrentRow Is Nothing Then Exit Sub
        Using Form As New CompletenessForm
            If List = Lists.File Then
                Form.Series = New Series(IO.Path.GetFileName(CStr(Fgr.CurrentRow.Tag)))
                Form.Source = Psl.Path
            Else
                Form.Series = New Series(DirectCast(Fgr.CurrentRow.Tag, ArticleItem).Subject.Filename)
                Form.Source = If(List = Lists.Search, Search, Article)
            End If
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then ManagerStart()
        End Using
        tsmViewRefresh.PerformClick()
    End Sub

    Private Sub tsmToolsStatistic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmToolsStatistic.Click, tsbStatistic.Click
        Using Form As New StatisticForm
            Form.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Lists the headers of the subscribed groups that meet the criteria box's text.
    ''' </summary>
    Private Sub tsmToolsRules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmToolsRules.Click, tsbRules.Click
        Dim Action As New Garviza.Extraction.Rules.Action(Criteria.Text)
        If Not Action.Criteria.Exists Then Exit Sub
        Using Form As New RulesShowForm
            Form.Action = Action
            Form.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Selects the rows showing the chosen icon, as type ("I") or as state ("S" of article lists).
    ''' </summary>
    Private Sub tsmEditSelectByIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditSelectByIcon.Click
        Using Form As New SelectByIconForm
            If Form.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim Img As Image = Form.CheckedButton.Image
            Dim State As Boolean = (List = Lists.Article OrElse List = Lists.Search)
            For Each Row As FastGrid.Row In Fgr.Rows
                Row.Selected = Row.Value("I") Is Img OrElse (State AndAlso Row.Value("S") Is Img)
            Next
            Fgr.Invalidate()
        End Using
        SetState()
    End Sub

End Class
