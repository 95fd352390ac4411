''' <summary>
''' The database: one data file per list in Folders.Database, loaded at start and saved when
''' changed. Article lists are kept per newsgroup and opened on demand through Articles.
''' </summary>
Public Class DB

    Public Shared Server As New ServerList
    Public Shared Account As New AccountList
    Public Shared Servergroup As New ServergroupList
    Public Shared Newsgroup As New NewsgroupList
    Public Shared Queue As New QueueList
    Public Shared Library As New LibraryList
    Public Shared Articles As New ArticleLists
    Public Shared Nzb As New NzbList
    Public Shared NzbSearchState As New NzbSearchStates
    Public Shared Favorites As New FavoriteList

    ''' <summary>
    ''' Raised for a damaged data file. Without a handler the user is told by a message.
    ''' </summary>
    Public Shared Event DataError(ByVal Filename As String)

    Public Shared Sub Load()
        Server.Load()
        Account.Load()
        Servergroup.Load()
        Newsgroup.Load()
        Queue.Load()
        Library.Load()
        Articles = New ArticleLists
        Nzb.Load()
        NzbSearchState.Load()
        Favorites.Load()
    End Sub

    ''' <summary>
    ''' Each list writes its file only when it was modified.
    ''' </summary>
    Public Shared Sub Save()
        Server.Save()
        Account.Save()
        Servergroup.Save()
        Newsgroup.Save()
        Queue.Save()
        Library.Save()
        Articles.Save()
        Nzb.Save()
        NzbSearchState.Save()
        Favorites.Save()
    End Sub

    ''' <summary>
    ''' Removes the entries that were trashed but not flushed yet.
    ''' </summary>
    Public Shared Sub ClearUp()
        Servergroup.Flush()
        Queue.Flush()
        Nzb.Flush()
        Articles.Flush()
    End Sub

    Public Shared Function Datafile(ByVal Name As String) As String
        Return Folders.Database & "\" & Common.ValidFilename(Name) & ".dat"
    End Function

    ''' <summary>
    ''' True when the servers no longer keep an article of this date (Setting.Database.Retention).
    ''' </summary>
    Public Shared Function Expired(ByVal Issue As Date) As Boolean
        Return Retention(Issue) < 0
    End Function

    ''' <summary>
    ''' The days left before an article of this date expires.
    ''' </summary>
    Public Shared Function Retention(ByVal Issue As Date) As Double
        Return (Issue.AddDays(Setting.Database.Retention) - Now).TotalDays
    End Function

    Public Shared Sub NotifyError(ByVal fr As Common.FileReader)
        If DataErrorEvent IsNot Nothing Then
            RaiseEvent DataError(fr.Filename)
        Else
            MessageForm.Open("The data file|" & fr.Filename & "|is damaged and was not loaded.", "OK", MessageForm.Images.Warning, Nothing)
        End If
    End Sub

End Class
