Option Compare Text

Imports System.Drawing.Drawing2D

''' <summary>
''' Small symbols drawn at any pixel size, so no image files are needed.
''' </summary>
Public Class Symbols

    Public Class Symbol
        Private _Image As Bitmap
        Private _Icon As Icon

        Friend Sub New(ByVal Image As Bitmap)
            _Image = Image
        End Sub

        Public ReadOnly Property Icon As Icon
            Get
                If _Icon Is Nothing Then _Icon = Icon.FromHandle(_Image.GetHicon)
                Return _Icon
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A hard disk: a grey box with a green light.
    ''' </summary>
    Public Shared Function Drive(ByVal Size As Integer) As Symbol
        Dim bmp As New Bitmap(Size, Size)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim r As New RectangleF(Size * 0.06F, Size * 0.3F, Size * 0.88F, Size * 0.42F)
            Using b As New LinearGradientBrush(r, Color.Gainsboro, Color.Gray, LinearGradientMode.Vertical)
                g.FillRectangle(b, r)
            End Using
            g.DrawRectangle(Pens.DimGray, r.X, r.Y, r.Width, r.Height)
            Dim d As Single = Math.Max(2, Size * 0.12F)
            g.FillEllipse(Brushes.LimeGreen, r.Right - d * 2, r.Y + (r.Height - d) / 2, d, d)
        End Using
        Return New Symbol(bmp)
    End Function

    ''' <summary>
    ''' A yellow folder with a tab.
    ''' </summary>
    Public Shared Function Folder(ByVal Size As Integer) As Symbol
        Dim bmp As New Bitmap(Size, Size)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim tab As New RectangleF(Size * 0.06F, Size * 0.16F, Size * 0.4F, Size * 0.2F)
            g.FillRectangle(Brushes.Goldenrod, tab)
            Dim r As New RectangleF(Size * 0.06F, Size * 0.28F, Size * 0.88F, Size * 0.58F)
            Using b As New LinearGradientBrush(r, Color.Khaki, Color.Goldenrod, LinearGradientMode.Vertical)
                g.FillRectangle(b, r)
            End Using
            g.DrawRectangle(Pens.DarkGoldenrod, r.X, r.Y, r.Width, r.Height)
        End Using
        Return New Symbol(bmp)
    End Function

End Class
