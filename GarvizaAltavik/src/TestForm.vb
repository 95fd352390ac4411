' Runs a diagnostic against the chosen news server and account and fills a grid with one row per
' finding. Start opens an NNTP connection and, alongside it, a ConnectTest that reports how many
' connections are possible. Nntp_Completed then acts as a state machine: after connecting it walks
' the subscribed newsgroups one at a time through NextGroup, reads the head of each group's first
' article to measure retention, then lists all newsgroups, asks for the server date and
' disconnects. The counters are reset on every start and shared between the handler and NextGroup.
Option Compare Text
Option Explicit On
Option Strict On

Imports Garviza.Common
Imports Garviza.Common.Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class TestForm : Inherits MyForm

    ''' <summary>
    ''' Read when the form is constructed, so every run in this form walks the same array of group
    ''' names.
    ''' </summary>
    Private Ngrs() As String = DB.Newsgroup.Subscribed
    ''' <summary>
    ''' Position of the next group NextGroup will request; it runs from 0 to Ngrs.Length.
    ''' </summary>
    Private NgrIdx As Integer
    ''' <summary>
    ''' Timer value in seconds at start, used to derive the connect time in milliseconds.
    ''' </summary>
    Private Started As Double
    Private SubGroups As Integer
    Private SubArticles As Integer
    ''' <summary>
    ''' Sum of article ages in days and how many were added; their quotient is the average
    ''' retention.
    ''' </summary>
    Private RetentionTotal As Double
    Private RetentionCount As Integer

    Private WithEvents ConTest As ConnectTest
    Private WithEvents Nntp As New Nntp

#Region "Form"
    Private Sub TestForm_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Load

        ' The column keys here must match the keys Add writes to.
        With Fgr.Columns
            .Add("I", FastGrid.Types.Image, 24)
            .Add("Request", FastGrid.Types.String, 275)
            .Add("Answer", FastGrid.Types.String, 155)
        End With

        FastgridSetup(Fgr)

        icoAccount.ImageList = Icons.ImageList

        ' Restores the host and account that the Closing handler saved.
        icoServer.Text = Setting.Test.Host
        icoAccount.Text = Setting.Test.Account

    End Sub
    Private Sub TestForm_Closing( _
        ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles Me.Closing

        ' Disconnects first so a test still running stops with the form.
        Nntp.Disconnect()

        Setting.Test.Host = icoServer.Text
        Setting.Test.Account = icoAccount.Text

    End Sub
    Private Sub icoServer_SelectedIndexChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles icoServer.SelectedIndexChanged

        icoAccount.Items.Clear()

        ' If no server matches the text, the account list stays empty and Start stays disabled.
        Dim Server As ServerItem = DB.Server.Item(icoServer.Text)

        If Server IsNot Nothing Then

            Dim Acc As AccountItem

            For Each Acc In DB.Account
                ' Only accounts the server lists are offered, and failed accounts get a different
                ' icon.
                If Array.IndexOf(Server.Accounts, Acc.Name) > -1 Then

                    Dim Item As New ImageComboItem(Acc.Name)

                    If Acc.IsFailed Then
                        Item.ImageIndex = Icons.Type.AccountFailed
                    Else
                        Item.ImageIndex = Icons.Type.Account
                    End If

                    icoAccount.Items.Add(Item)

                End If
            Next

            If icoAccount.Items.Count > 0 Then icoAccount.SelectedIndex = 0

            btnStart.Enabled = True

        End If

    End Sub
    Private Sub btnStart_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles btnStart.Click

        Fgr.Rows.Clear()
        Started = DateAndTime.Timer
        SubGroups = 0
        SubArticles = 0
        NgrIdx = 0

        RetentionTotal = 0
        RetentionCount = 0

        typState.Value = Translate("Connecting...")

        Dim Server As ServerItem = DB.Server.Item(icoServer.Text)
        ' With no matching account, Account is Nothing and both connections are made without
        ' credentials.
        Dim Account As AccountItem = DB.Account.Item(icoAccount.Text)

        If Account Is Nothing Then
            Nntp.Connect(Server.Host, Server.Port)
            ConTest = New ConnectTest(Server.Host, Server.Port, Nothing, Nothing, 8)
        Else
            Nntp.Connect(Server.Host, Server.Port, Account.Username, Account.Password)
            ConTest = New ConnectTest(Server.Host, Server.Port, Account.Username, Account.Password, 8)
        End If

        ' Start is enabled again only when Nntp_Completed sees the Disconnected state.
        btnStart.Enabled = False

    End Sub
#End Region

#Region "Threads"
    Private Sub ConTest_Completed( _
        ByVal sender As ConnectTest, _
        ByVal e As ConnectTest.EventArgs) _
        Handles ConTest.Completed

        Add(Icons.Server, Translate("Possible connections"), e.Count.ToString)

    End Sub
    Private Sub Nntp_Completed( _
        ByVal sender As Nntp, _
        ByVal Result As Nntp.Results, _
        ByVal Message As String) _
        Handles Nntp.Completed

        Select Case Result
            Case Nntp.Results.Posting, Nntp.Results.NoPosting
                Dim Text As String

                Text = Translate("Connected")
                ' For example, Started 100.25 and a Timer of 100.40 gives Int(0.15 * 1000) = 150
                ' ms.
                Add(Icons.Queue, Text, Int((DateAndTime.Timer - Started) * 1000).ToString & " ms")

                If Result = Nntp.Results.Posting Then
                    Text = Translate("Permitted")
                Else
                    Text = Translate("Prohibited")
                End If

                Add(Icons.QueuePost, Translate("Post"), Text)

                typState.Value = Translate("Checking subscribed newsgroups...")
                NextGroup()

            Case Nntp.Results.Closing, Nntp.Results.Closed
                typState.Value = Message

            ' The server demands login, so the test reports it and stops.
            Case Nntp.Results.AuthOriginal, Nntp.Results.AuthSimple
                Add(Icons.AccountFailed, Translate("Authentication"), Translate("Required"))

                Nntp.Disconnect()

            Case Nntp.Results.AuthOriginalRejected, Nntp.Results.AuthSimpleRejected
                Add(Icons.AccountFailed, Translate("Authentication"), Translate("Failed"))
                Nntp.Disconnect()

            Case Nntp.Results.GroupSelected
                SubGroups += 1
                SubArticles += Nntp.GroupData.Count
                ' The head of the group's first article gives its date, which is used as that
                ' group's retention.
                Nntp.Article(Nntp.GroupData.First, Nntp.Segments.Head)

            ' The group is skipped, so it adds nothing to retention, although a selected group was
            ' already counted.
            Case Nntp.Results.NoSuchNewsgroup, _
                Nntp.Results.BadArticleNumber, _
                Nntp.Results.ArticleNotFound

                NextGroup()

            Case Nntp.Results.Head
                Dim Msg As New Message(Nntp.ArticleData.Items)

                ' 10,000,000 ticks per second times 86,400 seconds; Static computes it only once.
                Static TicksPerDay As Long = Date.MinValue.AddDays(1).Ticks

                ' For example, an article dated 30 days ago adds 30.0 to the total.
                RetentionTotal += (DateAndTime.Now.Ticks - Msg.Headers.Date.Ticks) / TicksPerDay
                RetentionCount += 1
                NextGroup()

            Case Nntp.Results.List
                Add(Icons.References, Translate("Newsgroups total"), Count(Nntp.ListData.Count))

                Dim Ngr As Nntp.ListItem
                Dim Articles As Long

                For Each Ngr In Nntp.ListData
                    ' The range is inclusive, so First 100 and Last 199 count as 100 articles; the
                    ' Long sum covers large servers.
                    Articles += (Ngr.Last - Ngr.First + 1)
                Next Ngr

                Add(Icons.Message, Translate("Articles total"), Count(Articles))
                Add(Icons.Speed, Translate("Speed"), Strings.Size(Nntp.ConnectData.Bps) & "/s")

                ' The reply arrives as Results.Date, which records the time and ends the test.
                Nntp.Date()

            Case Nntp.Results.Date
                Add(Icons.Time, Translate("GMT date and time"), DateTime(Nntp.DateData))
                Nntp.Disconnect()

            Case Else
                typState.Value = Message
                Nntp.Disconnect()
        End Select

        ' Every branch that disconnects re-enables Start on the same event.
        If Nntp.State = Nntp.States.Disconnected Then btnStart.Enabled = True

    End Sub
    Private Sub Add(ByVal Image As Image, ByVal Request As String, ByVal Value As String)

        With Fgr.Rows.Add
            .Value("I") = Image
            .Value("Request") = Request
            .Value("Answer") = Value
        End With

    End Sub
    Private Sub NextGroup()

        ' Each call requests one group, and its reply calls back here, until the list is used up.
        If NgrIdx < Ngrs.Length Then

            Nntp.Group(Ngrs(NgrIdx))
            NgrIdx += 1

        Else
            Add(Icons.Newsgroup, Translate("Subscribed groups available"), SubGroups.ToString)
            Add(Icons.Message, Translate("Articles in subscribed groups"), Count(SubArticles))

            If RetentionCount > 0 Then
                ' For example, a total of 45 over 3 groups gives "15.0 days".
                Dim Days As String = _
                    (RetentionTotal / RetentionCount).ToString("0.0 ") & _
                    Translate("days")

                Add(Icons.Date, Translate("Average retention in groups"), Days)
            End If

            typState.Value = Translate("Retrieving available newsgroups...")

            ' The LIST reply continues the chain at Results.List.
            Nntp.List()

        End If

    End Sub
#End Region

End Class
