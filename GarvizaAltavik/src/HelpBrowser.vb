Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The help pane. Browse shows the page of a topic, "Help\editadd.htm" beside the program for
''' "editadd": its heading as the title and its paragraphs as text.
''' </summary>
Partial Public Class HelpBrowser

    Private _Topic As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The folder of the help pages, beside the program.
    ''' </summary>
    Public Shared ReadOnly Property Folder() As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(HelpBrowser).Assembly.Location), "Help")
        End Get
    End Property

    Public ReadOnly Property Topic() As String
        Get
            Return _Topic
        End Get
    End Property

    Public Sub Browse(ByVal Topic As String)
        If Topic = _Topic Then Return
        _Topic = Topic

        Dim Filename As String = Path.Combine(Folder, Topic & ".htm")
        If Not File.Exists(Filename) Then
            labTitle.Text = MyForm.Translate("Help")
            txtText.Text = String.Format(MyForm.Translate("There is no help on {0}."), Topic)
            Return
        End If

        Dim Page As String = File.ReadAllText(Filename)
        Dim Heading As Match = Regex.Match(Page, "<h1[^>]*>(.*?)</h1>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        labTitle.Text = If(Heading.Success, PlainText(Heading.Groups(1).Value), Topic)

        Dim Lines As New List(Of String)
        For Each Paragraph As Match In Regex.Matches(Page, "<(p|li)[^>]*>(.*?)</\1>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Lines.Add(If(Paragraph.Groups(1).Value = "li", "• ", "") & PlainText(Paragraph.Groups(2).Value))
        Next
        txtText.Text = String.Join(vbCrLf & vbCrLf, Lines.ToArray)
        txtText.BackColor = BackColor
    End Sub

    ''' <summary>
    ''' The text of a piece of a page: tags dropped, entities decoded, runs of white space as one
    ''' space.
    ''' </summary>
    Private Shared Function PlainText(ByVal Html As String) As String
        Dim Text As String = Regex.Replace(Html, "<[^>]*>", "")
        Text = Regex.Replace(Text, "\s+", " ")
        Return System.Net.WebUtility.HtmlDecode(Text).Trim
    End Function

End Class
