' Stores an author string and, on first read of Name or Email, splits it once into a display name
' and an address, accepting the forms "Name <email>" and "email (Name)".
Option Compare Text


Public Class Author
#Region " Public part "

  Public Sub New(ByVal Text As String)
    If Text Is Nothing Then
      _Text = ""
    Else
      _Text = Text
    End If
  End Sub

  Public Sub New(ByVal Name As String, ByVal Email As String)
    _Text = Name & " " & "<" & Email & ">"
  End Sub

  Public ReadOnly Property Text() As String
    Get
      Return _Text
    End Get
  End Property

  Public ReadOnly Property Name() As String
    Get
      If Not _Evaluated Then Evaluate()

      Return _Name
    End Get
  End Property

  Public ReadOnly Property Email() As String
    Get
      If Not _Evaluated Then Evaluate()
      Return _Email
    End Get
  End Property


  Private Sub Evaluate()
    Dim p As Integer
    p = _Text.IndexOf("<")
    If p >= 0 Then
      Static lt As Char() = {" "c, """"c}, gt As Char() = {" "c, "<"c, ">"c}
      _Name = _Text.Substring(0, p).Trim(lt)
      _Email = _Text.Substring(p).Trim(gt)
    Else
      p = _Text.IndexOf("(")
      If p >= 0 Then
        Static bk As Char() = {" "c, "("c, ")"c}
        _Name = _Text.Substring(p).Trim(bk)
        _Email = _Text.Substring(0, p).Trim()
      Else
        ' Text with neither marker is taken as a bare address, so empty text leaves both parts
        ' empty.
        _Email = _Text.Trim()
        _Name = ""
      End If
    End If
    _Evaluated = True
  End Sub

#End Region

#Region " Private part "
  Private _Text As String
  Private _Name As String
  Private _Email As String
  Private _Evaluated As Boolean
#End Region

End Class
