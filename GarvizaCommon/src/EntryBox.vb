Option Compare Text

Imports System.ComponentModel

''' <summary>
''' An image, a text box and a small button in one bordered control. Keys typed in the box are
''' raised as the control's own key events.
''' </summary>
Public Class EntryBox
    Inherits ThemedControl

    ''' <summary>
    ''' Raised by Btn_Click with this control as sender.
    ''' </summary>
    Public Event ButtonClick(ByVal sender As Object, ByVal e As EventArgs)

    Private WithEvents Pic As New PictureBox
    Private WithEvents Txt As New TextBox
    Private WithEvents Btn As New Button

    Sub New()
        MyBase.New()
        Pic.SizeMode = PictureBoxSizeMode.CenterImage
        Pic.Visible = False
        ' The text box has no border of its own, so it blends into this control's area.
        Txt.BorderStyle = Windows.Forms.BorderStyle.None
        Btn.FlatStyle = FlatStyle.System
        Btn.Visible = False
        ' Tab skips the button, so focus moves straight from the text box to the next control.
        Btn.TabStop = False
        Controls.Add(Pic)
        Controls.Add(Txt)
        Controls.Add(Btn)
        ' Goes through the BackColor override below, so the text box and picture take the same
        ' colour.
        BackColor = SystemColors.Window
    End Sub

    <DefaultValue(GetType(Image), Nothing)>
    Public Property Image As Image
        Get
            Return Pic.Image
        End Get
        Set(ByVal value As Image)
            Pic.Image = value
            Pic.Visible = value IsNot Nothing
            ' Re-runs OnLayout so the text box takes or gives up the picture's room.
            PerformLayout()
        End Set
    End Property

    ''' <summary>
    ''' The button shows only when it has a text.
    ''' </summary>
    <DefaultValue("")>
    Public Property ButtonText As String
        Get
            Return Btn.Text
        End Get
        Set(ByVal value As String)
            Btn.Text = value
            Btn.Visible = Not String.IsNullOrEmpty(value)
            ' Re-runs OnLayout, since the button's width follows its text.
            PerformLayout()
        End Set
    End Property

    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property Text As String
        Get
            Return Txt.Text
        End Get
        Set(ByVal value As String)
            Txt.Text = value
        End Set
    End Property

    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            MyBase.BackColor = value
            ' The children are coloured too, so the control looks like one field.
            Txt.BackColor = value
            Pic.BackColor = value
        End Set
    End Property

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Dim r As Rectangle = DisplayRectangle
        If Pic.Visible Then
            ' Pic.Visible is set only when Image is not Nothing, so Image.Width is safe here; the
            ' width is the image plus 4, capped at the height, e.g. a 16-pixel image in a 22-pixel
            ' row takes 20.
            Pic.SetBounds(r.X, r.Y, Math.Min(r.Height, Pic.Image.Width + 4), r.Height)
            r.X += Pic.Width + 2 : r.Width -= Pic.Width + 2
        End If
        If Btn.Visible Then
            ' The button is at least square and 8 pixels wider than its text; the text box gets
            ' the width left over.
            Dim w As Integer = Math.Max(r.Height, TextRenderer.MeasureText(Btn.Text, Font).Width + 8)
            Btn.SetBounds(r.Right - w, r.Y, w, r.Height)
            r.Width -= w + 2
        End If
        ' The text box keeps its own height and is centred vertically; Math.Max stops a negative
        ' width when the control is very narrow.
        Txt.SetBounds(r.X + 2, r.Y + (r.Height - Txt.Height) \ 2, Math.Max(0, r.Width - 2), Txt.Height)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        ' The text box's height follows its font, so the layout is redone.
        Txt.Font = Font
        PerformLayout()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Focus given to the control passes to the text box, where typing happens.
        Txt.Focus()
    End Sub

    Private Sub Txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Txt.TextChanged
        ' Re-raised so that handlers of this control's TextChanged see edits made in the box.
        OnTextChanged(e)
    End Sub

    Private Sub Txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Txt.KeyDown
        OnKeyDown(e)
    End Sub

    Private Sub Txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Txt.KeyPress
        OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' A click on the image puts the caret in the text box.
    ''' </summary>
    Private Sub Pic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Pic.Click
        Txt.Focus()
    End Sub

    Private Sub Btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn.Click
        RaiseEvent ButtonClick(Me, e)
    End Sub

End Class
