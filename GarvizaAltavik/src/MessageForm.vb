Option Compare Text

''' <summary>
''' A question or a notice with buttons of the caller's choice. "|" breaks lines in the text and
''' separates the buttons.
''' </summary>
Public Class MessageForm

    Public Enum Images
        Information
        Question
        Warning
    End Enum

    ''' <summary>
    ''' The clicked button's text as the caller wrote it, untranslated: "Yes" of "Yes|No". Escape
    ''' gives the last button.
    ''' </summary>
    Private Answer As String

    ''' <summary>
    ''' Shows the message modally and returns the text of the clicked button.
    ''' </summary>
    Public Shared Function Open(ByVal Text As String, ByVal Buttons As String, ByVal Image As Images, ByVal Owner As Form) As String
        Using Form As New MessageForm
            Form.labText.Text = Translate(Text).Replace("|", vbCrLf)
            Select Case Image
                Case Images.Information : Form.picImage.Image = SystemIcons.Information.ToBitmap
                Case Images.Question : Form.picImage.Image = SystemIcons.Question.ToBitmap
                Case Images.Warning : Form.picImage.Image = SystemIcons.Warning.ToBitmap
            End Select

            Dim Names() As String = Buttons.Split("|"c)
            For Each Name As String In Names
                Dim Button As New Button
                Button.Text = Name
                Button.Tag = Name
                Button.MinimumSize = New Size(88, 28)
                Button.AutoSize = True
                Button.UseCompatibleTextRendering = True
                AddHandler Button.Click, AddressOf Form.Button_Click
                Form.flpButtons.Controls.Add(Button)
            Next
            Form.AcceptButton = DirectCast(Form.flpButtons.Controls(0), IButtonControl)
            Form.CancelButton = DirectCast(Form.flpButtons.Controls(Names.Length - 1), IButtonControl)
            Form.Answer = Names(Names.Length - 1)

            If Owner Is Nothing OrElse Not Owner.Visible Then
                Form.StartPosition = FormStartPosition.CenterScreen
                Form.ShowDialog()
            Else
                Form.ShowDialog(Owner)
            End If
            Return Form.Answer
        End Using
    End Function

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Answer = CStr(DirectCast(sender, Button).Tag)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
