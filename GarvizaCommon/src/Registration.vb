Option Compare Text
Public Class Registration

    ''' <summary>
    ''' The product number as text; it is both the registry key name and the encryption key.
    ''' </summary>
    Private Product As String
    Private RegPath As String

    Public Enum States
        Unregistered
        Registered
        Expired
    End Enum

    Public Sub New(ByVal Product As Integer)
        Me.Product = Product.ToString
        Me.RegPath = "HKEY_CURRENT_USER\Software\" & Me.Product
    End Sub

    Public Property Name() As String
        Get
            ' A missing value reads as empty, and only non-empty values are decrypted.
            Dim Result As String = CStr(My.Computer.Registry.GetValue(RegPath, "N", ""))
            If Result <> "" Then Result = Strings.Decrypt(Result, Product)
            Return Result
        End Get
        Set(ByVal value As String)
            value = Strings.Encrypt(value.Trim, Me.Product)
            My.Computer.Registry.SetValue(RegPath, "N", value)
        End Set
    End Property

    Public Property Key() As String
        Get
            Dim Result As String = CStr(My.Computer.Registry.GetValue(RegPath, "K", ""))
            If Result <> "" Then Result = Strings.Decrypt(Result, Product)
            Return Result
        End Get
        Set(ByVal value As String)
            value = Strings.Encrypt(value.Trim, Product)
            My.Computer.Registry.SetValue(RegPath, "K", value)
        End Set
    End Property

    ''' <summary>
    ''' Records the first-use date as ticks. The first read stores today's date, so the trial period
    ''' starts when the date is first asked for.
    ''' </summary>
    Public ReadOnly Property [Date]() As Date
        Get
            Dim Result As String = CStr(My.Computer.Registry.GetValue(RegPath, "D", ""))
            If Result <> "" Then
                Return New Date(CLng(Result))
            Else
                My.Computer.Registry.SetValue(RegPath, "D", Today.Ticks.ToString)
                Return Today
            End If
        End Get
    End Property

    Public Function GetState() As States
        ' Registered means the stored key equals the key computed from the stored name.
        If Name <> "" AndAlso Key <> "" AndAlso GetKey(Name) = Key Then
            Return States.Registered
        ElseIf [Date] < Today.AddDays(-30) Then
            Return States.Expired
        End If
        Return States.Unregistered
    End Function

    Public Function GetKey(ByVal Name As String) As String
        ' Spaces are removed and the text is uppercased, so spacing and case do not change the
        ' key.
        Name = (Name & Product).Replace(" ", "").ToUpper
        Const CIPHER = "PAHEB-CDI1J-KS7S8-BXG21"
        Const CODE = "ABC1DE2FGH3IJ4KLM5NP6QRS7TU8VWX9YZ"
        Dim Result As String = CIPHER
        ' Each character of the name rewrites the whole pattern. Every non-dash character is
        ' mapped into CODE by the sum of both character codes plus its position, taken modulo the
        ' length of CODE. Dashes are copied, so the key keeps the pattern's grouping.
        For Each Nam As Char In Name
            Dim S As String = ""
            For Each A As Char In Result
                If A = "-" Then
                    S += "-"
                Else
                    S += CODE.Chars((Asc(Nam) + Asc(A) + S.Length) Mod CODE.Length)
                End If
            Next
            Result = S
        Next
        Return Result
    End Function

End Class
