''' <summary>
''' Returns True only in the first call. Otherwise False.
''' </summary>
Public Class First

    Public ReadOnly Property [True] As Boolean
        Get
            ' Static keeps its value per instance, so each First answers True once.
            Static NotFirst As Boolean
            If NotFirst Then Return False
            NotFirst = True
            Return True
        End Get
    End Property

End Class
