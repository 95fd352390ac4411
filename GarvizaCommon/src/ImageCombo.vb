' Owner-drawn combo box that draws ImageComboItem entries as an optional image from the assigned
' ImageList, followed by text in the item's own colour and weight. Any other item is drawn as
' plain text, and so is the edit portion when there is no index. Option Compare Text makes the
' name match in Contains case-insensitive.
Option Compare Text

Imports System.ComponentModel

Public Class ImageCombo

    Private il As ImageList
    ''' <summary>
    ''' One format is shared by every DrawString call here, and the constructor sets it to centre
    ''' text vertically.
    ''' </summary>
    Private sf As New StringFormat
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        sf.LineAlignment = StringAlignment.Center
    End Sub

    Public Property ImageList() As ImageList
        Get
            Return il
        End Get
        Set(ByVal Value As ImageList)
            il = Value
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim brush As SolidBrush
        If e.Index < 0 Then
            brush = New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(Me.Text, e.Font, brush, e.Bounds, sf)
        Else
            If Not TypeOf Items(e.Index) Is ImageComboItem Then
                brush = New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(Items(e.Index).ToString, e.Font, brush, e.Bounds, sf)
            Else
                Dim ci As ImageComboItem = Items(e.Index)

                ' Transparent marks an item with no colour of its own, so the fore colour from the
                ' event is used, which follows the normal or selected state.
                Dim cBrushColor As Color = CType(IIf(ci.ForeColor = Color.Transparent, e.ForeColor, ci.ForeColor), Color)
                brush = New SolidBrush(cBrushColor)
                ' Built once per control, from the font passed on the first bold item drawn.
                Static fntBold As New Font(e.Font, FontStyle.Bold)
                Dim fontitem As Font = CType(IIf(ci.Bold, fntBold, e.Font), Font)
                ' Text always starts one image width to the right, even when the item has no
                ' image, so labels line up. With x 0, width 120 and 16-pixel images, the text goes
                ' at x 16 with width 104. ImageList must be set before this runs.
                Dim rect As New Rectangle(e.Bounds.Left + Me.il.ImageSize.Width, e.Bounds.Top, e.Bounds.Width - Me.il.ImageSize.Width, e.Bounds.Height)
                e.Graphics.DrawString(ci.Text, fontitem, brush, rect, sf)
                If ci.ImageIndex >= 0 Then
                    ' Centres the image vertically: top 20, row height 20 and image height 16 give
                    ' 20 + 2 = 22.
                    Dim imagetop As Integer = CInt(e.Bounds.Top + (e.Bounds.Height - Me.il.ImageSize.Height) / 2)
                    Me.ImageList.Draw(e.Graphics, e.Bounds.Left, imagetop, ci.ImageIndex)
                End If
            End If
        End If
        brush.Dispose()
        ' Raises DrawItem after the drawing above, so handlers can paint over it.
        MyBase.OnDrawItem(e)
    End Sub

    Public Function Contains(ByVal Text As String) As Boolean
        For Each item As Object In Items
            ' Only ImageComboItem entries are checked, so "arial" matches "Arial". The function
            ' returns False when nothing matches.
            If item.GetType() Is GetType(ImageComboItem) AndAlso item.Text = Text Then
                Return True
            End If
        Next
    End Function
End Class

Public Class ImageComboItem
    Private _Forecolor As Color = Color.Transparent
    Private _Bold As Boolean
    ''' <summary>
    ''' -1 means no image is drawn, but the text is still indented.
    ''' </summary>
    Private _ImageIndex As Integer = -1
    Private _Tag As Object
    Private _Text As String

    Sub New()

    End Sub
    Sub New(ByVal Text As String)
        _Text = Text
    End Sub
    Sub New(ByVal Text As String, ByVal ImageIndex As Integer)
        _Text = Text
        _ImageIndex = ImageIndex
    End Sub
    Sub New(ByVal Text As String, ByVal ImageIndex As Integer, ByVal Bold As Boolean)
        _Text = Text
        _ImageIndex = ImageIndex
        _Bold = Bold
    End Sub

    Sub New(ByVal Text As String, ByVal ImageIndex As Integer, ByVal Bold As Boolean, ByVal ForeColor As Color)
        _Text = Text
        _ImageIndex = ImageIndex
        _Bold = Bold
        _Forecolor = ForeColor
    End Sub
    Sub New(ByVal Text As String, ByVal ImageIndex As Integer, ByVal Bold As Boolean, ByVal ForeColor As Color, ByVal Tag As Object)
        _Text = Text
        _ImageIndex = ImageIndex
        _Bold = Bold
        _Forecolor = ForeColor
        _Tag = Tag
    End Sub

    Property ForeColor() As Color
        Get
            Return _Forecolor
        End Get
        Set(ByVal Value As Color)
            _Forecolor = Value
        End Set
    End Property
    Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal Value As Integer)
            _ImageIndex = Value
        End Set
    End Property
    Property Bold() As Boolean
        Get
            Return _Bold
        End Get
        Set(ByVal Value As Boolean)
            _Bold = Value
        End Set
    End Property
    Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            _Text = Value
        End Set
    End Property
    Property Tag() As Object
        Get
            Return _Tag
        End Get
        Set(ByVal Value As Object)
            _Tag = Value

        End Set
    End Property

    ''' <summary>
    ''' The label is returned so the combo shows and matches it wherever it falls back to ToString.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _Text
    End Function
End Class
