Option Compare Text

''' <summary>
''' A drop-down list of colours, each drawn with a swatch and its name. ColorType picks which
''' named colours are listed.
''' </summary>
Public Class ColorCombo
    Inherits System.Windows.Forms.ComboBox

    Public Enum ColorEnum
        ''' <summary>Named colours without the system colours.</summary>
        Web
        ''' <summary>The colours of the Windows scheme (Window, ControlText, ...).</summary>
        System
        ''' <summary>Both.</summary>
        All
    End Enum

    Private _ColorType As ColorEnum = ColorEnum.Web
    ''' <summary>
    ''' Centres the item text vertically in OnDrawItem.
    ''' </summary>
    Private sf As New StringFormat

    Sub New()
        MyBase.New()
        ' OwnerDrawFixed hands each item to OnDrawItem; DropDownList stops typing, so only listed
        ' items can be picked.
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
        sf.LineAlignment = StringAlignment.Center
        FillColors()
    End Sub

    Public Property ColorType As ColorEnum
        Get
            Return _ColorType
        End Get
        Set(ByVal value As ColorEnum)
            ' The colour is read before FillColors clears the items, then set back; one the new
            ' set lacks is appended by SelectedColor.
            Dim c As Color = SelectedColor
            _ColorType = value
            FillColors()
            SelectedColor = c
        End Set
    End Property

    ''' <summary>
    ''' Color.Empty when nothing is selected. A colour that is not listed is added at the end.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property SelectedColor As Color
        Get
            If SelectedItem Is Nothing Then Return Color.Empty
            Return DirectCast(SelectedItem, Color)
        End Get
        Set(ByVal value As Color)
            If value.IsEmpty Then SelectedIndex = -1 : Exit Property
            For i As Integer = 0 To Items.Count - 1
                Dim c As Color = DirectCast(Items(i), Color)
                ' Color equality counts how a colour was made, so an unnamed colour such as
                ' FromArgb(255, 0, 0) also matches a listed non-system colour with the same ARGB,
                ' here Red; system colours are passed over.
                If c = value OrElse (Not value.IsNamedColor AndAlso c.ToArgb = value.ToArgb AndAlso Not c.IsSystemColor) Then
                    SelectedIndex = i
                    Exit Property
                End If
            Next
            ' Items.Add gives the new item's index, so the added colour becomes the selection.
            SelectedIndex = Items.Add(value)
        End Set
    End Property

    Private Sub FillColors()
        Items.Clear()
        ' The colours are listed in KnownColor order; Transparent is left out.
        For Each k As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim c As Color = Color.FromKnownColor(k)
            If c = Color.Transparent Then Continue For
            Select Case _ColorType
                Case ColorEnum.Web : If c.IsSystemColor Then Continue For
                Case ColorEnum.System : If Not c.IsSystemColor Then Continue For
            End Select
            Items.Add(c)
        Next
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        ' Index is -1 when the closed box shows no selection; then only the background and focus
        ' rectangle are drawn.
        If e.Index >= 0 Then
            Dim c As Color = DirectCast(Items(e.Index), Color)
            ' The swatch is twice the row height wide and inset 2 pixels; the text takes the rest
            ' of the row.
            Dim r As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Height * 2, e.Bounds.Height - 5)
            Dim b As New SolidBrush(c)
            e.Graphics.FillRectangle(b, r)
            e.Graphics.DrawRectangle(SystemPens.WindowText, r)
            b.Dispose()
            Dim t As New Rectangle(r.Right + 4, e.Bounds.Y, e.Bounds.Right - r.Right - 4, e.Bounds.Height)
            Dim tb As New SolidBrush(e.ForeColor)
            ' An unnamed colour shows its components, e.g. "18, 52, 86".
            Dim txt As String = If(c.IsNamedColor, c.Name, String.Format("{0}, {1}, {2}", c.R, c.G, c.B))
            e.Graphics.DrawString(txt, e.Font, tb, t, sf)
            tb.Dispose()
        End If
        MyBase.OnDrawItem(e)
    End Sub

End Class
