Option Compare Text

Imports System.ComponentModel
Imports System.IO

''' <summary>
''' The viewer pane: a head with the file's type image and title, and below it the file itself,
''' text files as text and image files as pictures.
''' Audio and video: a stand-in for a media player, which can't be had here. It plays nothing;
''' it keeps State, Position and Speed as they are set and shows them.
''' </summary>
Partial Public Class Browser

    Public Enum AutoFits
        None
        Full
        Width
    End Enum

    Public Enum Ratios
        Automatic
        FourToThree
        SixteenToNine
    End Enum

    Public Enum States
        Stopped
        Playing
        Paused
    End Enum

    Public Enum Types
        None
        Text
        Picture
        Audio
        Video
        Other
    End Enum

    ''' <summary>
    ''' Seconds Rewind and Forward jump.
    ''' </summary>
    Private Const JumpSeconds As Double = 10

    Private _Filename As String
    Private _Type As Types
    Private _State As States
    Private _AutoFit As AutoFits
    Private _Zoom As Single
    Private _Ratio As Ratios
    Private _Position As Double
    Private _Speed As Single = 1
    Private _Mute As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' The file shown; Nothing for none. Image and Title are set before it.
    ''' </summary>
    <DefaultValue(CStr(Nothing))>
    Public Property Filename() As String
        Get
            Return _Filename
        End Get
        Set(ByVal value As String)
            ShowFile(value)
        End Set
    End Property

    ''' <summary>
    ''' The type image in the head.
    ''' </summary>
    Public Property Image() As Image
        Get
            Return picType.Image
        End Get
        Set(ByVal value As Image)
            picType.Image = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return labTitle.Text
        End Get
        Set(ByVal value As String)
            labTitle.Text = value
        End Set
    End Property

    Public Property FontText() As Font
        Get
            Return txtText.Font
        End Get
        Set(ByVal value As Font)
            txtText.Font = value
        End Set
    End Property

    Public Property TextColor() As Color
        Get
            Return txtText.ForeColor
        End Get
        Set(ByVal value As Color)
            txtText.ForeColor = value
        End Set
    End Property

    Public Property AutoFit() As AutoFits
        Get
            Return _AutoFit
        End Get
        Set(ByVal value As AutoFits)
            _AutoFit = value
            FitPicture()
        End Set
    End Property

    ''' <summary>
    ''' Size of the picture when AutoFit is None; 1 is the picture's own size, 0 counts as 1.
    ''' </summary>
    Public Property Zoom() As Single
        Get
            Return _Zoom
        End Get
        Set(ByVal value As Single)
            _Zoom = value
            FitPicture()
        End Set
    End Property

    Public Property Ratio() As Ratios
        Get
            Return _Ratio
        End Get
        Set(ByVal value As Ratios)
            _Ratio = value
            ShowMedia()
        End Set
    End Property

    ''' <summary>
    ''' Playing position in seconds.
    ''' </summary>
    Public Property Position() As Double
        Get
            Return _Position
        End Get
        Set(ByVal value As Double)
            _Position = Math.Max(0, value)
            ShowMedia()
        End Set
    End Property

    ''' <summary>
    ''' Playing speed, 1 for the original one.
    ''' </summary>
    Public Property Speed() As Single
        Get
            Return _Speed
        End Get
        Set(ByVal value As Single)
            _Speed = value
            ShowMedia()
        End Set
    End Property

    Public Property Mute() As Boolean
        Get
            Return _Mute
        End Get
        Set(ByVal value As Boolean)
            _Mute = value
            ShowMedia()
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property State() As States
        Get
            Return _State
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Type() As Types
        Get
            Return _Type
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property CanPlay() As Boolean
        Get
            Return _Type = Types.Audio OrElse _Type = Types.Video
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property CanRewind() As Boolean
        Get
            Return CanPlay AndAlso _Position > 0
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property CanForward() As Boolean
        Get
            Return CanPlay
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Starts playing, or pauses when playing.
    ''' </summary>
    Public Sub Play()
        If Not CanPlay Then Return
        _State = If(_State = States.Playing, States.Paused, States.Playing)
        ShowMedia()
    End Sub

    Public Sub Rewind()
        If CanRewind Then Position = _Position - JumpSeconds
    End Sub

    Public Sub Forward()
        If CanForward Then Position = _Position + JumpSeconds
    End Sub

    ''' <summary>
    ''' Empties the pane: no file, no title, no image.
    ''' </summary>
    Public Sub Clear()
        ShowFile(Nothing)
        picType.Image = Nothing
        labTitle.Text = String.Empty
    End Sub

    Private Sub ShowFile(ByVal Filename As String)
        _Filename = Filename
        _State = States.Stopped
        _Position = 0
        Dim Old As Image = picPicture.Image
        picPicture.Image = Nothing
        If Old IsNot Nothing Then Old.Dispose()
        txtText.Clear()
        txtText.BackColor = BackColor

        If String.IsNullOrEmpty(Filename) OrElse Not File.Exists(Filename) Then
            _Filename = If(String.IsNullOrEmpty(Filename), Nothing, Filename)
            _Type = Types.None
        Else
            Select Case TypeList.Item(Filename).Type
                Case TypeList.Types.Picture : _Type = Types.Picture
                Case TypeList.Types.Audio : _Type = Types.Audio
                Case TypeList.Types.Video : _Type = Types.Video
                Case TypeList.Types.Message : _Type = If(IsText(Filename), Types.Text, Types.Other)
                Case Else : _Type = Types.Other
            End Select

            Try
                Select Case _Type
                    Case Types.Picture
                        ' Read through a copy in memory, so the file stays free to be moved or deleted.
                        Using Stream As New MemoryStream(File.ReadAllBytes(Filename))
                            picPicture.Image = New Bitmap(Drawing.Image.FromStream(Stream))
                        End Using
                    Case Types.Text
                        txtText.Text = File.ReadAllText(Filename, System.Text.Encoding.Default).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                End Select
            Catch
                _Type = Types.Other
            End Try
        End If

        pnlPicture.Visible = _Type = Types.Picture
        txtText.Visible = _Type = Types.Text
        labMedia.Visible = CanPlay
        FitPicture()
        ShowMedia()
    End Sub

    ''' <summary>
    ''' A file counts as text when its first 4 KB hold no zero byte.
    ''' </summary>
    Private Shared Function IsText(ByVal Filename As String) As Boolean
        Using Stream As New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim Buffer(4095) As Byte
            Dim n As Integer = Stream.Read(Buffer, 0, Buffer.Length)
            Return Array.IndexOf(Buffer, CByte(0), 0, n) = -1
        End Using
    End Function

    Private Sub FitPicture()
        Dim Picture As Image = picPicture.Image
        If Picture Is Nothing Then Return
        Dim Room As Size = pnlPicture.ClientSize
        Dim Factor As Double
        Select Case _AutoFit
            Case AutoFits.Full
                Factor = Math.Min(Room.Width / Picture.Width, Room.Height / Picture.Height)
            Case AutoFits.Width
                Factor = (Room.Width - SystemInformation.VerticalScrollBarWidth) / Picture.Width
            Case Else
                Factor = If(_Zoom > 0, _Zoom, 1)
        End Select
        Factor = Math.Max(Factor, 0.01)
        Dim Shown As New Size(CInt(Picture.Width * Factor), CInt(Picture.Height * Factor))
        picPicture.Size = Shown
        ' A picture smaller than the pane sits in its middle.
        picPicture.Location = New Point(Math.Max(0, (Room.Width - Shown.Width) \ 2), Math.Max(0, (Room.Height - Shown.Height) \ 2))
    End Sub

    Private Sub ShowMedia()
        If Not CanPlay Then Return
        Static StateNames As String() = {Translate("Stopped"), Translate("Playing"), Translate("Paused")}
        Dim Time As TimeSpan = TimeSpan.FromSeconds(_Position)
        labMedia.Text = String.Format(Translate("{0}|Position {1}, speed {2}x{3}|(no media player: playback is not available)"),
            StateNames(_State), Time.ToString("hh\:mm\:ss"), _Speed.ToString("0.0#"), If(_Mute, ", " & Translate("muted"), "")).Replace("|", vbCrLf)
    End Sub

    Private Shared Function Translate(ByVal Text As String) As String
        Return MyForm.Translate(Text)
    End Function

    Private Sub pnlPicture_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPicture.Resize
        FitPicture()
    End Sub

#End Region

End Class
