Option Compare Text

Namespace Global.Garviza.Common

    ''' <summary>
    ''' The helpers called as Common.X that take types of this program, so they live here and not
    ''' in the Common library.
    ''' </summary>
    Public Module AltavikCommon

        ''' <summary>
        ''' Fills the combo with the priority names. Without Disabled the list starts at Lowest, so
        ''' the combo index is the priority minus one.
        ''' </summary>
        Public Sub PrioritiesToCombobox(ByVal Combo As System.Windows.Forms.ComboBox, ByVal Disabled As Boolean)
            Combo.Items.Clear()
            For i As Integer = If(Disabled, 0, 1) To Garviza.Altavik.Strings.Priority.Length - 1
                Combo.Items.Add(Garviza.Altavik.Strings.Priority(i))
            Next
        End Sub

        ''' <summary>
        ''' One row per source of an article: the number, the part, the server of its servergroup.
        ''' </summary>
        Public Sub SourcesToFastgrid(ByVal Source As Garviza.Altavik.Source, ByVal Fgr As FastGrid)
            Dim serviceId, serverId, servergroupId, articleId As Integer
            Fgr.Rows.Clear()
            If Source Is Nothing Then Exit Sub
            Source.First()
            Do While Source.Next(serviceId, serverId, servergroupId, articleId)
                With Fgr.Rows.Add
                    .Value("I") = articleId
                    .Value("Part") = serviceId
                    Dim servergroupItem As Garviza.Altavik.ServergroupItem = Garviza.Altavik.DB.Servergroup(servergroupId)
                    If servergroupItem IsNot Nothing Then .Value("Server") = servergroupItem.Server
                End With
            Loop
            Source.First()
        End Sub

        ''' <summary>
        ''' The text a queue job is shown with: the subject of a queued article, otherwise the
        ''' command and the server or newsgroup it works on.
        ''' </summary>
        Public Function JobDescription(ByVal Job As Garviza.Altavik.Manager.JobItem) As String
            Dim Command As String = Garviza.Altavik.MyForm.Translate(Job.Command.ToString)
            Select Case Job.Command
                Case Garviza.Altavik.Manager.JobItem.Commands.Article
                    Dim itm As Garviza.Altavik.QueueItem = Garviza.Altavik.DB.Queue(Job.Tag.Id)
                    If itm IsNot Nothing Then Return itm.Subject
                    Return Command & " " & Job.Tag.Name
                Case Garviza.Altavik.Manager.JobItem.Commands.List, Garviza.Altavik.Manager.JobItem.Commands.Post
                    Return Command & " " & Job.Tag.Server
                Case Else
                    Dim servergroupItem As Garviza.Altavik.ServergroupItem = Garviza.Altavik.DB.Servergroup(Job.Tag.Servergroup)
                    If servergroupItem Is Nothing Then Return Command
                    Return Command & " " & servergroupItem.Newsgroup & " (" & servergroupItem.Server & ")"
            End Select
        End Function

    End Module

End Namespace
