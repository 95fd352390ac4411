Option Compare Text

Imports Garviza.Common

''' <summary>
''' Writes an article, or with ReplyTo set an answer to that message, and queues a Post job for
''' it with the Manager.
''' </summary>
Public Class PostForm

    Public ReplyTo As Message

    Private Sub PostForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ReplyTo Is Nothing Then Return

        Text = Translate("Reply to newsgroup")
        ' A Followup-To header names where answers go.
        Dim Groups As String = ReplyTo.Headers("Followup-To")
        If String.IsNullOrEmpty(Groups) Then Groups = ReplyTo.Headers("Newsgroups")
        typNewsgroups.Value = Groups

        Dim Subject As String = ReplyTo.Headers("Subject")
        If Subject Is Nothing Then Subject = String.Empty
        If Not Subject.StartsWith("Re:") Then Subject = "Re: " & Subject
        typSubject.Value = Subject

        ' The text of the message, quoted under a line naming its author.
        Dim Quote As New System.Text.StringBuilder
        Quote.AppendLine(String.Format(Translate("{0} wrote:"), ReplyTo.Headers.Author.Text))
        For Each Body As Message.BodyItem In ReplyTo.Bodies
            If Body.Name <> String.Empty Then Continue For
            For Each Line As String In Body.ToString.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
                Quote.AppendLine("> " & Line)
            Next
        Next
        txtText.Text = Quote.ToString
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Not ValidateChildren() Then Return

        Dim Tag As New JobTag
        Tag.Lines = Article()
        Tag.Name = CStr(typSubject.Value)
        For Each Line As String In Tag.Lines
            Tag.Size += Line.Length + 2
        Next
        MainForm.Manager.Jobs.Add(Manager.JobItem.Commands.Post, Priorities.Normal, Tag)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The article as it is sent: the headers, an empty line and the text.
    ''' </summary>
    Private Function Article() As List(Of String)
        Dim Lines As New List(Of String)
        Lines.Add("From: " & CStr(typFrom.Value))
        Lines.Add("Newsgroups: " & CStr(typNewsgroups.Value).Replace(" ", ""))
        Lines.Add("Subject: " & CStr(typSubject.Value))
        Lines.Add("Date: " & Date.UtcNow.ToString("ddd, dd MMM yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & " +0000")
        If ReplyTo IsNot Nothing Then
            Dim References As String = (ReplyTo.Headers("References") & " " & ReplyTo.Headers("Message-ID")).Trim
            If References <> "" Then Lines.Add("References: " & References)
        End If
        Lines.Add(String.Empty)
        Lines.AddRange(txtText.Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
        Return Lines
    End Function

End Class
