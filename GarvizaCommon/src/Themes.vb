Option Compare Text
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

''' <summary>A class to handle theme related routines.</summary>
Public Class Themes
    ''' <summary>Returns the current desktop theme.</summary>
    ''' <returns>The current theme.</returns>
    Public Shared ReadOnly Property Theme() As ThemeStyles
        Get
            Static CurrentTheme As ThemeStyles = ThemeStyles.None
            Static ThemesLoaded As Boolean
            If Not ThemesLoaded Then
                ThemesLoaded = True
                Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\ThemeManager")
                If Key IsNot Nothing AndAlso Key.GetValue("ThemeActive") = "1" Then
                    Select Case CStr(Key.GetValue("ColorName"))
                        Case "NormalColor" : CurrentTheme = ThemeStyles.XPBlue
                        Case "HomeStead" : CurrentTheme = ThemeStyles.XPGreen
                        Case "Metallic" : CurrentTheme = ThemeStyles.XPSilver
                        Case Else : CurrentTheme = ThemeStyles.Other
                    End Select
                End If
                If Key IsNot Nothing Then Key.Close()
            End If
            Return CurrentTheme
        End Get
    End Property

    ''' <summary>A list of standard theme colors for a theme.</summary>
    Public Enum ThemeStyles
        [None] 'No Theme/Classic
        [XPBlue] 'Luna Blue
        [XPGreen] 'Luna Green
        [XPSilver] 'Luna Silver/Pink
        [Other] 'A custom theme. Use default colors
    End Enum

    ''' <summary>A list of border styles</summary>
    Public Enum BorderStyles
        [None] 'Draws nothing [no drawing]
        [Single] 'Draws a 1px wide single color border [theme dependant]
        [Double] 'Draws a 2px wide single color border [theme dependant]
        [Sunken] 'Draws a 2px wide 3d border [standard]
        [Raised] 'Draws a 2px wide 3d border [standard]
        [Twin] 'Draws a 3px wide smart single color border [theme dependant]
        [System] 'Draws system dependant border settings that may vary from the standard
    End Enum
    ''' <summary>Draws a border on a graphics device.</summary>
    ''' <param name="g">The graphics device to draw on.</param>
    ''' <param name="r">The rectangle to cover by the border. Make sure to take the border size into mind</param>
    ''' <param name="Style">The <see cref="BorderStyles">Style</see> of the border.</param>
    ''' <param name="ForeColor">The foreground color of the border to use in singlecolor or twin styles.</param>
    ''' <param name="BackColor">The backgroundcolor of the border to use in twin styles.</param>
    Public Shared Sub PaintBorder(ByVal g As Graphics, ByVal r As Rectangle, ByVal Style As BorderStyles, ByVal ForeColor As Color, ByVal BackColor As Color)
        Select Case Style
            Case BorderStyles.Single
                r.Width -= 1 : r.Height -= 1
                PaintRectangle(g, r, ForeColor)
            Case BorderStyles.Double
                r.Width -= 1 : r.Height -= 1
                PaintRectangle(g, r, ForeColor)
                r.Inflate(-1, -1)
                PaintRectangle(g, r, ForeColor)
            Case BorderStyles.Sunken
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
            Case BorderStyles.Raised
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised)
            Case BorderStyles.Twin
                r.Width -= 1 : r.Height -= 1
                PaintRectangle(g, r, ForeColor)
                r.Inflate(-1, -1)
                PaintRectangle(g, r, BackColor)
                r.Inflate(-1, -1)
                PaintRectangle(g, r, ForeColor)
            Case BorderStyles.System
                Select Case Theme
                    Case ThemeStyles.None, ThemeStyles.Other
                        ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
                    Case ThemeStyles.XPBlue, ThemeStyles.XPSilver
                        Static c1 As Color = Color.FromArgb(127, 157, 185)
                        r.Width -= 1 : r.Height -= 1
                        PaintRectangle(g, r, c1)
                        r.Inflate(-1, -1)
                        PaintRectangle(g, r, BackColor)
                    Case ThemeStyles.XPGreen
                        Static c2 As Color = Color.FromArgb(164, 185, 127)
                        r.Width -= 1 : r.Height -= 1
                        PaintRectangle(g, r, c2)
                        r.Inflate(-1, -1)
                        PaintRectangle(g, r, BackColor)
                End Select
        End Select
    End Sub
    ''' <summary>Returns the border width for a <paramref name="Style">Style</paramref></summary>
    Public Shared Function BorderSize(ByVal Style As BorderStyles) As Size
        Select Case Style
            Case BorderStyles.Single : Return New Size(1, 1)
            Case BorderStyles.Double : Return New Size(2, 2)
            Case BorderStyles.Sunken : Return New Size(2, 2)
            Case BorderStyles.Raised : Return New Size(2, 2)
            Case BorderStyles.Twin : Return New Size(3, 3)
            Case BorderStyles.System : Return SystemInformation.Border3DSize
        End Select
    End Function
    'Paint a inwards rectangle
    Private Shared Sub PaintRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal c As Color)
        Dim p As Pen = New Pen(c)
        p.Alignment = PenAlignment.Inset
        g.DrawRectangle(p, r)
        p.Dispose()
    End Sub
End Class
