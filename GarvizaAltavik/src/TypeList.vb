''' <summary>
''' Sorts a file name or extension into a category (message, picture, audio, video, archive, repair
''' or split), each with translated display text and an icon. The module constructor fills a
''' case-insensitive dictionary that maps each known extension to one of the shared TypeItem
''' instances. The Item property takes the extension from its argument and looks it up, falling back
''' to the message item for anything unknown.
''' </summary>
Public Module TypeList

#Region "Types"

    Public Enum Types
        Message
        Picture
        Audio
        Video
        Archive
        Repair
        Split
    End Enum

    Public Class TypeItem
        Public Type As Types
        Public Text As String
        Public Image As Image

        Public Sub New(ByVal Type As Types, ByVal Text As String, ByVal Image As Image)
            Me.Type = Type
            Me.Text = Text
            Me.Image = Image
        End Sub
    End Class

#End Region

#Region "Private constants"

    ''' <summary>
    ''' The message item is the fallback for Nothing and for unmapped extensions. Every extension of
    ''' a category points to the same instance, so changing a field on one item changes it for all
    ''' of that category's extensions.
    ''' </summary>
    Private DefaultItem As New TypeItem(Types.Message, My.Forms.MyForm.Translate("Message"), Icons.Message)
    Private PictureItem As New TypeItem(Types.Picture, My.Forms.MyForm.Translate("Picture"), Icons.Picture)
    Private AudioItem As New TypeItem(Types.Audio, My.Forms.MyForm.Translate("Audio"), Icons.Audio)
    Private VideoItem As New TypeItem(Types.Video, My.Forms.MyForm.Translate("Video"), Icons.Video)
    Private ArchiveItem As New TypeItem(Types.Archive, My.Forms.MyForm.Translate("Archive"), Icons.Archive)
    Private RepairItem As New TypeItem(Types.Repair, My.Forms.MyForm.Translate("Repair"), Icons.Repair)
    Private SplitItem As New TypeItem(Types.Split, My.Forms.MyForm.Translate("Split"), Icons.Split)

#End Region

#Region "Load items"

    ''' <summary>
    ''' Keys are compared ignoring case, so ".JPG" finds ".jpg". Add throws on a duplicate key, so
    ''' each extension may appear in only one list below.
    ''' </summary>
    Private Items As New Dictionary(Of String, TypeItem)(StringComparer.CurrentCultureIgnoreCase)

    Sub New()
        ' Picture
        For Each Extension As String In New String() {".jpg", ".jpe", ".jpeg", ".gif", ".bmp", ".png", ".ico", ".cur", ".wmf", ".emf", ".jp2", ".j2k", ".tif"}
            Items.Add(Extension, PictureItem)
        Next

        ' Audio
        For Each Extension As String In New String() {".mp3", ".mp2", ".wma", ".wav", ".cda", ".asx", ".m3u", ".mid", ".midi", ".rme", ".ra", ".snd", ".au", ".aif", ".aifc", ".aiff", ".wax", ".wvx", ".ogg", ".flac", ".rmi", ".mka"}
            Items.Add(Extension, AudioItem)
        Next

        ' Video
        For Each Extension As String In New String() {".mpg", ".mpe", ".mpeg", ".wmv", ".mpa", ".m1v", ".m2v", ".m2p", ".avi", ".asf", ".mpv", ".mov", ".qt", ".wm", ".rm", ".rmvb", ".ram", ".rmj", ".rmm", ".rv", ".divx", ".vob", ".3gp", ".mp4", ".mkv", ".flv", ".dvr-ms", ".ts"}
            Items.Add(Extension, VideoItem)
        Next

        ' Archives
        For Each Extension As String In New String() {".rar", ".zip", ".ace", ".7z"}
            Items.Add(Extension, ArchiveItem)
        Next

        ' Rar parts without extension
        For Each c As Char In New Char() {"c"c, "r"c, "s"c, "t"c, "u"c, "v"c, "w"c, "x"c, "y"c, "z"c}
            For n As Integer = 0 To 99
                ' Builds numbered volume extensions, for example c = "r" and n = 5 give ".r05".
                ' The loops cover ".c00" through ".z99".
                Items.Add("." & c & n.ToString("00"), ArchiveItem)
            Next
        Next

        ' Repair
        For Each Extension As String In New String() {".par", ".par2"}
            Items.Add(Extension, RepairItem)
        Next
        For n As Integer = 0 To 99
            ' Adds ".p00" through ".p99".
            Items.Add(".p" & n.ToString("00"), RepairItem)
        Next
        Items.Add(".sfv", RepairItem)

        ' Split
        For n As Integer = 0 To 999
            ' Formatting with three digits gives ".000" through ".999", so ".001" maps to Split.
            Items.Add("." & n.ToString("000"), SplitItem)
        Next

    End Sub

#End Region

#Region "Read"

    Public ReadOnly Property Item(ByVal FilenameOrExtension As String) As TypeItem
        Get
            If FilenameOrExtension Is Nothing Then Return DefaultItem

            Dim Extension As String
            ' An argument that starts with a dot is used as the extension unchanged. Otherwise
            ' only the last extension counts, so "a.tar.gz" looks up ".gz", and a name without an
            ' extension finds no key.
            If FilenameOrExtension.StartsWith(".") Then
                Extension = FilenameOrExtension
            Else
                Extension = IO.Path.GetExtension(FilenameOrExtension)
            End If

            Dim Result As TypeItem
            If Items.TryGetValue(Extension, Result) Then Return Result

            Return DefaultItem
        End Get
    End Property

#End Region

End Module
