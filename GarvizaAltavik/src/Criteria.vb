' Turns a search string into substring terms and tests text against them, ignoring case because
' Option Compare Text also governs Like. The constructor splits on spaces outside double quotes,
' marks a term as excluded by a leading minus, and hands each finished term to Add, which turns it
' into a Like pattern. Match then requires every plain term to occur and every excluded term to be
' absent.
Option Compare Text

Public Class Criteria

#Region "Member"

    Private Structure Matchcode
        Dim Text As String
        Dim Exclude As Boolean
    End Structure

    Private Matchcodes() As Matchcode = {}

#End Region

#Region "Initialization"

    Public Sub New(ByVal Text As String)
        Dim Matchcode As Matchcode
        Dim InQuotes As Boolean
        If Text IsNot Nothing Then
            ' Example: foo -"a b" gives "*foo*" and an excluded "*a b*"; an opening quote does not
            ' end the current term, so ab"cd" becomes the single term abcd.
            For Each c As Char In Text
                Select Case c
                    Case Chr(34)
                        InQuotes = Not InQuotes
                        If InQuotes Then Continue For
                        Add(Matchcode)
                    Case Chr(32)
                        If InQuotes Then
                            Matchcode.Text &= c.ToString
                        Else
                            Add(Matchcode)
                        End If
                    Case Chr(45)
                        ' A minus excludes only at the start of a term; inside one, as in e-mail,
                        ' it stays as text.
                        If Matchcode.Text Is Nothing Then
                            Matchcode.Exclude = True
                        Else
                            Matchcode.Text &= c
                        End If
                    Case Else
                        Matchcode.Text &= c
                End Select
            Next
            Add(Matchcode)
        End If
    End Sub

#End Region

#Region "Methods"

    Public Function Match(ByVal Text As String) As Boolean
        Dim InText As Boolean
        If Text Is Nothing Then
            Return False
        End If
        For Each mc As Matchcode In Matchcodes
            InText = Text Like mc.Text
            ' A term fails when its Like result equals its Exclude flag; with no terms, any
            ' non-null text matches.
            If mc.Exclude = InText Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub Add(ByRef mc As Matchcode)
        Dim i As Integer
        ' An empty term is dropped without resetting mc, so a pending minus carries over to the
        ' next term.
        If mc.Text IsNot Nothing AndAlso mc.Text.Length > 0 Then
            ' "$" stands for any single letter, and the surrounding "*" turn the term into a
            ' substring test. "[", "?" and "#" are matched as they are.
            mc.Text = "*" & mc.Text.Replace("[", "[[]").Replace("?", "[?]").Replace("#", "[#]").Replace("$", "[a-z]") & "*"
            i = Matchcodes.Length
            ReDim Preserve Matchcodes(i)
            With Matchcodes(i)
                .Text = mc.Text
                .Exclude = mc.Exclude
            End With
            mc = Nothing
        End If
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Exists() As Boolean
        Get
            Return Matchcodes.Length > 0
        End Get
    End Property

#End Region

End Class
