''' <summary>
''' Combo box that lists the installed font families and draws each entry in its own typeface. The
''' list is filled the first time it drops down, and setting Text fills it first, so a font name
''' assigned in code can match an entry before the user has ever opened the list.
''' </summary>
Public Class FontCombo

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        If e.Index > -1 Then
            e.DrawBackground()
            e.DrawFocusRectangle()
            Dim strText As String = Me.Items(e.Index).ToString
            Dim brBrush As New System.Drawing.SolidBrush(e.ForeColor)
            Dim fntOwn As Font
            Dim ffFamily As FontFamily
            Try
                ffFamily = New FontFamily(strText)
                ' Steps the style flags from 0 (Regular) up to 31 (all five flags) and keeps the
                ' first one the family supports, so a family without Regular, for example one that
                ' has only Bold, is still drawn in its own face.
                For i As System.Drawing.FontStyle = FontStyle.Regular To FontStyle.Regular Or FontStyle.Bold Or FontStyle.Italic Or FontStyle.Strikeout Or FontStyle.Underline
                    If ffFamily.IsStyleAvailable(i) Then
                        fntOwn = New Font(ffFamily.Name, e.Font.Size, i)
                        Exit For
                    End If
                Next
                ffFamily.Dispose()
            Catch
            End Try
            ' Stays Nothing when the family cannot be built or offers no style, and the entry is
            ' then drawn in the control's own font.
            If fntOwn Is Nothing Then
                e.Graphics.DrawString(strText, MyBase.Font, brBrush, e.Bounds.X, e.Bounds.Y)
            Else
                e.Graphics.DrawString(strText, fntOwn, brBrush, e.Bounds.X, e.Bounds.Y)
                fntOwn.Dispose()
            End If
            brBrush.Dispose()
        End If
    End Sub

    Private Sub FontCombo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DropDown
        If Items.Count = 0 Then
            For Each ff As FontFamily In FontFamily.Families
                Items.Add(ff.Name)
            Next
        End If
    End Sub

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            FontCombo_DropDown(Nothing, Nothing)
            MyBase.Text = value
        End Set
    End Property
End Class
