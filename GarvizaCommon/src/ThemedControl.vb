' Partial Windows Forms control that draws a themed border around its client area and reports the
' inside of that border as its display rectangle. The border style, border colour and back colour
' setters, and the Resize handler, all invalidate the control so that OnPaint redraws the border
' to match.
Option Compare Text
Imports System.ComponentModel
Imports Garviza.Common.Themes
Partial Public Class ThemedControl

    Private _BorderStyle As BorderStyles = BorderStyles.System
    Private _BorderColor As Color = Color.Black

    Private Sub ThemedControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The border follows ClientRectangle, so without a full repaint a resized control would
        ' keep stale border pixels.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not Me.Enabled Then
            ' Grays the clipped area before the base paint so a disabled control looks inactive.
            e.Graphics.FillRectangle(SystemBrushes.Control, e.ClipRectangle)
        End If
        MyBase.OnPaint(e)
        ' Drawn after the base paint so content never covers the border.
        PaintBorder(e.Graphics, Me.ClientRectangle, _BorderStyle, _BorderColor, BackColor)
    End Sub

    Public Overrides ReadOnly Property DisplayRectangle() As System.Drawing.Rectangle
        Get
            Dim R As Rectangle = Me.ClientRectangle
            Dim S As Size = BorderSize(_BorderStyle)
            ' Shrinks each side by the border size. With a 100×50 client area and a 2×2 border,
            ' the result is 96×46 at (2,2).
            R.Inflate(-S.Width, -S.Height)
            Return R
        End Get
    End Property


    <DefaultValue(GetType(BorderStyles), "System")> _
    Public Property BorderStyle() As BorderStyles
        Get
            Return _BorderStyle
        End Get
        Set(ByVal value As BorderStyles)
            _BorderStyle = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(SystemColors), "Control")> _
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
            Invalidate()
        End Set
    End Property


    <DefaultValue(GetType(Color), "Black")> _
    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
            Invalidate()
        End Set
    End Property
End Class
