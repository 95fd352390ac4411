''' <summary>
''' One NZB download: the files an NZB file names, each with the message ids of its segments.
''' Start fetches the files that are not done yet from one server, in the background, into
''' Setting.Options.Behavior.DownloadFolder; the progress is kept with the item.
''' </summary>
Public Class NzbItem
#Region " Fields "
    Private Parent As NzbList
    Private _Title As String
    Private _Date As Date
    Private _Size As Long
    Private _Files As New List(Of File)
    Private _Host As String
    Private _ActiveFile As File
    Private Worker As Threading.Thread
    Private Client As Nntp
    Private Stopping As Boolean
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The date is the one of the oldest file.
    ''' </summary>
    Public Sub New(ByVal Parent As NzbList, ByVal Title As String, ByVal Nzb As Garviza.Nzb.File)
        Me.Parent = Parent
        _Title = Title
        _Size = Nzb.Bytes
        For Each Item As Garviza.Nzb.File.Item In Nzb.Items
            _Files.Add(New File(Me, Item))
            If _Files.Count = 1 OrElse Item.Date < _Date Then _Date = Item.Date
        Next
        If _Files.Count > 0 Then _ActiveFile = _Files(0)
    End Sub

    ''' <summary>
    ''' Reads the fields in the order Write stores them.
    ''' </summary>
    Public Sub New(ByVal Parent As NzbList, ByVal fr As Common.FileReader)
        Me.Parent = Parent
        _Title = fr.ReadString
        _Date = fr.ReadDate
        _Size = fr.ReadLong
        For i As Integer = 1 To fr.ReadInteger
            _Files.Add(New File(Me, fr))
        Next
        If _Files.Count > 0 Then _ActiveFile = _Files(0)
    End Sub
#End Region

#Region " Methods "
    Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Title)
        fw.Write(_Date)
        fw.Write(_Size)
        fw.Write(_Files.Count)
        For Each Item As File In _Files
            Item.Write(fw)
        Next
    End Sub

    ''' <summary>
    ''' Downloads from the server Host with its first known account. Nothing happens while busy.
    ''' </summary>
    Public Sub Start(ByVal Host As String)
        If Busy Then Return
        _Host = Host
        Stopping = False
        Worker = New Threading.Thread(AddressOf Download)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    ''' <summary>
    ''' Ends the download; a segment being fetched is dropped and fetched again by the next Start.
    ''' </summary>
    Public Sub [Stop]()
        Stopping = True
        Dim Connection As Nntp = Client
        If Connection IsNot Nothing Then Connection.Close()
        If Worker IsNot Nothing Then Worker.Join(5000)
        _Host = Nothing
    End Sub

    Private Sub Download()
        Try
            Dim Server As ServerItem = DB.Server(_Host)
            If Server Is Nothing Then Return
            Dim Account As AccountItem = Nothing
            For Each Name As String In Server.Accounts
                Account = DB.Account(Name)
                If Account IsNot Nothing Then Exit For
            Next
            Client = New Nntp
            Select Case Client.DoConnect(Server.Host, If(Server.Port > 0, Server.Port, 119), If(Account Is Nothing, Nothing, Account.Username), If(Account Is Nothing, Nothing, Account.Password))
                Case Nntp.Results.Posting, Nntp.Results.NoPosting
                Case Else : Return
            End Select
            For Each Item As File In _Files
                If Item.Failed OrElse Item.Done >= Item.Segments.Count Then Continue For
                _ActiveFile = Item
                Do While Item.Done < Item.Segments.Count AndAlso Not Stopping
                    If Client.DoArticle(Item.Segments(Item.Done), Nntp.Segments.Body) <> Nntp.Results.Body Then
                        ' A lost connection ends the download; a missing (or refused) article
                        ' means the file cannot be completed.
                        If Client.State = Nntp.States.Disconnected Then Return
                        Item.Failed = True
                        Exit Do
                    End If
                    Item.Save(New Message(Client.ArticleData.Items))
                Loop
                If Stopping Then Exit For
            Next
            Client.DoQuit()
        Catch
        Finally
            If Client IsNot Nothing Then Client.Close()
            Client = Nothing
        End Try
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Title() As String
        Get
            Return _Title
        End Get
    End Property

    Public ReadOnly Property [Date]() As Date
        Get
            Return _Date
        End Get
    End Property

    Public ReadOnly Property Size() As Long
        Get
            Return _Size
        End Get
    End Property

    ''' <summary>
    ''' The server downloading now, or last started.
    ''' </summary>
    Public ReadOnly Property Host() As String
        Get
            Return _Host
        End Get
    End Property

    Public ReadOnly Property Busy() As Boolean
        Get
            Return Worker IsNot Nothing AndAlso Worker.IsAlive
        End Get
    End Property

    ''' <summary>
    ''' The share of segments done, from 0 to 1.
    ''' </summary>
    Public ReadOnly Property Progress() As Double
        Get
            Dim Done, Total As Integer
            For Each Item As File In _Files
                Done += Item.Done
                Total += Item.Segments.Count
            Next
            If Total = 0 Then Return 0
            Return Done / Total
        End Get
    End Property

    Public ReadOnly Property Files() As List(Of File)
        Get
            Return _Files
        End Get
    End Property

    ''' <summary>
    ''' The file downloading now, or last.
    ''' </summary>
    Public ReadOnly Property ActiveFile() As File
        Get
            Return _ActiveFile
        End Get
    End Property
#End Region

    ''' <summary>
    ''' One file of the NZB. Done counts the segments saved; Failed tells that a segment could
    ''' not be had. Name is the file's name, known once its first segment is saved.
    ''' </summary>
    Public Class File
        Private Parent As NzbItem
        Public Name As String
        Public Poster As String
        Public Subject As String
        Public Newsgroups As New List(Of String)
        Public Segments As New List(Of String)
        Private _Done As Integer
        Private _Failed As Boolean

        Public Sub New(ByVal Parent As NzbItem, ByVal Item As Garviza.Nzb.File.Item)
            Me.Parent = Parent
            Poster = Item.Poster
            Subject = Item.Subject
            Newsgroups.AddRange(Item.Newsgroups)
            For Each Segment As Garviza.Nzb.File.Item.Segment In Item.Segments
                Segments.Add(Segment.Id)
            Next
        End Sub

        Public Sub New(ByVal Parent As NzbItem, ByVal fr As Common.FileReader)
            Me.Parent = Parent
            Name = fr.ReadString
            Poster = fr.ReadString
            Subject = fr.ReadString
            Newsgroups.AddRange(fr.ReadStringArray)
            Segments.AddRange(fr.ReadStringArray)
            _Done = fr.ReadInteger
            _Failed = fr.ReadBoolean
        End Sub

        Public Sub Write(ByVal fw As Common.FileWriter)
            fw.Write(Name)
            fw.Write(Poster)
            fw.Write(Subject)
            fw.Write(Newsgroups.ToArray)
            fw.Write(Segments.ToArray)
            fw.Write(_Done)
            fw.Write(_Failed)
        End Sub

        ''' <summary>
        ''' Starts the file anew at the next download.
        ''' </summary>
        Public Sub Reset()
            _Done = 0
            _Failed = False
            Parent.Parent.Modified = True
        End Sub

        ''' <summary>
        ''' Writes the next segment's data: the first one creates the file, later ones append.
        ''' </summary>
        Friend Sub Save(ByVal Article As Message)
            For Each Body As Message.BodyItem In Article.Bodies
                If Body.Size = 0 Then Continue For
                If _Done = 0 Then
                    Name = Body.Name
                    If Name = String.Empty Then Name = New Subject(Subject).Filename
                End If
                Body.ToFile(Setting.Options.Behavior.DownloadFolder & "\" & Name, If(_Done = 0, Message.BodyItem.FileModes.Overwrite, Message.BodyItem.FileModes.Append))
                Exit For
            Next
            _Done += 1
            Parent.Parent.Modified = True
        End Sub

        Public ReadOnly Property Done() As Integer
            Get
                Return _Done
            End Get
        End Property

        Public Property Failed() As Boolean
            Get
                Return _Failed
            End Get
            Set(ByVal Value As Boolean)
                _Failed = Value
                Parent.Parent.Modified = True
            End Set
        End Property
    End Class
End Class
