Option Compare Text

Imports System.Globalization
Imports System.IO

''' <summary>
''' Base of every window. Texts are looked up in the language file of the current UI language,
''' "Language\German.lng" beside the program for German, in the format of the Language Editor:
''' "key = translation" lines and ";" remarks.
''' </summary>
Partial Public Class MyForm

    Private Shared Translations As Dictionary(Of String, String)
    Private Shared TranslationsLanguage As String
    Private Shared ReadOnly TranslationsLock As New Object

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Translation"

    ''' <summary>
    ''' Text without a translation, or with an empty one, comes back unchanged.
    ''' </summary>
    Public Shared Function Translate(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return Text

        Dim Language As String = LanguageName(CultureInfo.CurrentUICulture)
        Dim Result As String = Nothing
        SyncLock TranslationsLock
            ' The file is read again only when the UI language has changed.
            If Translations Is Nothing OrElse TranslationsLanguage <> Language Then
                Translations = ReadLanguageFile(Path.Combine(LanguageFolder, Language & ".lng"))
                TranslationsLanguage = Language
            End If
            Translations.TryGetValue(Text, Result)
        End SyncLock

        If String.IsNullOrEmpty(Result) Then Return Text
        Return Result
    End Function

    ''' <summary>
    ''' The Language folder beside the program.
    ''' </summary>
    Public Shared ReadOnly Property LanguageFolder() As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(MyForm).Assembly.Location), "Language")
        End Get
    End Property

    ''' <summary>
    ''' The English name of the language without its country: "German" for de-DE.
    ''' </summary>
    Private Shared Function LanguageName(ByVal Culture As CultureInfo) As String
        If Not Culture.IsNeutralCulture AndAlso Culture.Parent IsNot CultureInfo.InvariantCulture Then Culture = Culture.Parent
        Return Culture.EnglishName
    End Function

    Private Shared Function ReadLanguageFile(ByVal Filename As String) As Dictionary(Of String, String)
        Dim Items As New Dictionary(Of String, String)(StringComparer.Ordinal)
        If Not File.Exists(Filename) Then Return Items

        For Each Line As String In File.ReadAllLines(Filename, System.Text.Encoding.Default)
            If Line.StartsWith(";") Then Continue For
            ' The same split as the Language Editor: a line with more than one " = " is dropped.
            Dim Token() As String = Split(Line, " = ", , CompareMethod.Text)
            If Token.Length = 2 Then
                Dim Key As String = Token(0).Trim
                If Key.Length > 0 Then Items(Key) = Token(1).Trim
            End If
        Next
        Return Items
    End Function

    ''' <summary>
    ''' The designers hold the English texts; they are translated once the window loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Text = Translate(Text)
        TranslateControls(Controls)
        MyBase.OnLoad(e)
    End Sub

    Private Sub TranslateControls(ByVal Items As Control.ControlCollection)
        For Each Item As Control In Items
            ' Boxes that hold data keep their text.
            If TypeOf Item Is Label OrElse TypeOf Item Is ButtonBase OrElse TypeOf Item Is GroupBox OrElse TypeOf Item Is TabPage Then
                Item.Text = Translate(Item.Text)
            ElseIf TypeOf Item Is ToolStrip Then
                TranslateItems(DirectCast(Item, ToolStrip).Items)
            End If
            Dim Tip As String = ToolTip.GetToolTip(Item)
            If Tip <> "" Then ToolTip.SetToolTip(Item, Translate(Tip))
            TranslateControls(Item.Controls)
        Next
    End Sub

    Private Sub TranslateItems(ByVal Items As ToolStripItemCollection)
        For Each Item As ToolStripItem In Items
            If TypeOf Item Is ToolStripTextBox OrElse TypeOf Item Is ToolStripComboBox Then Continue For
            Item.Text = Translate(Item.Text)
            Item.ToolTipText = Translate(Item.ToolTipText)
            If TypeOf Item Is ToolStripDropDownItem Then TranslateItems(DirectCast(Item, ToolStripDropDownItem).DropDownItems)
        Next
    End Sub

#End Region

#Region "Formats"

    ' The forms call these unqualified; the bodies are those of Strings.

    Protected Shared Function Count(ByVal Value As Long) As String
        Return Strings.Count(Value)
    End Function

    Protected Shared Function Duration(ByVal Value As Date) As String
        Return Strings.Duration(Value)
    End Function

    Protected Shared Function DateTime(ByVal Value As Date) As String
        Return Strings.DateTime(Value)
    End Function

#End Region

End Class
