Option Compare Text

''' <summary>
''' Symbols at any pixel size; missing art, so each is a blank placeholder image.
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
    ''' A drive: a blank placeholder image of the asked size.
    ''' </summary>
    Public Shared Function Drive(ByVal Size As Integer) As Symbol
        Return New Symbol(New Bitmap(Size, Size))
    End Function

    ''' <summary>
    ''' A folder: a blank placeholder image of the asked size.
    ''' </summary>
    Public Shared Function Folder(ByVal Size As Integer) As Symbol
        Return New Symbol(New Bitmap(Size, Size))
    End Function

End Class
