Option Compare Text

Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' A text box for one typed value: text, whole numbers (shown with digit grouping), dates or
''' dates with time. Value gives the typed value; Text is its display.
''' </summary>
Public Class TypeBox
    Inherits TextBox

    Public Enum Types
        [String]
        Text = [String]
        [Integer]
        [Date]
        DateTime
    End Enum

    Private _Type As Types = Types.String
    Private _Value As Object
    ''' <summary>
    ''' The text Value was last shown as. While Text still equals it, Value returns the stored
    ''' value unchanged (numbers keep their decimals).
    ''' </summary>
    Private _ShownText As String = String.Empty
    Private _Edited As Boolean
    Private Setting As Boolean
    Private WasShown As Boolean

    <DefaultValue(False)>
    Public Property AutoSelect As Boolean
    <DefaultValue(False)>
    Public Property AutoTrim As Boolean
    ''' <summary>
    ''' An empty box cannot be left.
    ''' </summary>
    <DefaultValue(False)>
    Public Property Required As Boolean

    <DefaultValue(GetType(Types), "String")>
    Public Property Type As Types
        Get
            Return _Type
        End Get
        Set(ByVal value As Types)
            If value = _Type Then Exit Property
            Dim v As Object = Me.Value
            _Type = value
            ' A date stays a date between Date and DateTime; else the shown text is read anew.
            If value = Types.Integer OrElse value = Types.String OrElse Not TypeOf v Is Date Then v = Parse(Text)
            Me.Value = v
        End Set
    End Property

    ''' <summary>
    ''' True once the text has changed after the box was first shown, by typing or by code (a
    ''' value picked in a dialog). What the designer and the form's Load put in does not count.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Edited As Boolean
        Get
            Return _Edited
        End Get
    End Property

    ''' <summary>
    ''' Text: the (trimmed) text. Integer: a number, 0 when empty. Date and DateTime: a Date,
    ''' Nothing when empty or unreadable.
    ''' </summary>
    Public Property Value As Object
        Get
            If Text = _ShownText AndAlso _Value IsNot Nothing Then Return _Value
            Return Parse(Text)
        End Get
        Set(ByVal value As Object)
            _Value = value
            _ShownText = Format(value)
            If WasShown AndAlso _ShownText <> Text Then _Edited = True
            Setting = True
            Text = _ShownText
            Setting = False
        End Set
    End Property

    Public Shadows Sub Clear()
        Value = Nothing
    End Sub

    Private Function Format(ByVal value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
        Select Case _Type
            Case Types.Integer
                If TypeOf value Is String Then Return CStr(value)
                Return CDec(value).ToString("#,#0")
            Case Types.Date
                If TypeOf value Is String Then Return CStr(value)
                Dim d As Date = CDate(value)
                If d = Nothing Then Return String.Empty
                Return d.ToShortDateString
            Case Types.DateTime
                If TypeOf value Is String Then Return CStr(value)
                Dim d As Date = CDate(value)
                If d = Nothing Then Return String.Empty
                Return d.ToShortDateString & " " & d.ToShortTimeString
            Case Else
                Return CStr(value)
        End Select
    End Function

    Private Function Parse(ByVal value As String) As Object
        Select Case _Type
            Case Types.Integer
                Dim l As Long, d As Double
                If Long.TryParse(value, NumberStyles.Number, CultureInfo.CurrentCulture, l) Then Return l
                If Double.TryParse(value, NumberStyles.Number, CultureInfo.CurrentCulture, d) Then Return d
                Return 0L
            Case Types.Date, Types.DateTime
                Dim d As Date
                If Date.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
                Return New Date
            Case Else
                If AutoTrim Then Return value.Trim
                Return value
        End Select
    End Function

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        If Not Setting AndAlso WasShown Then _Edited = True
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Visible Then WasShown = True
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        ' Whole numbers take digits, the group separator and a leading sign only.
        If _Type = Types.Integer AndAlso Not [ReadOnly] AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            Dim nf As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            If e.KeyChar <> nf.NumberGroupSeparator AndAlso e.KeyChar <> nf.NegativeSign Then e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)
        ' Deferred, so a mouse click that brings the focus does not drop the selection.
        If AutoSelect AndAlso IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        ' The user's text is shown in the box's own format once it is left.
        If _Edited Then Value = Parse(Text)
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        If Required AndAlso Text.Trim = String.Empty AndAlso Not [ReadOnly] Then e.Cancel = True
        MyBase.OnValidating(e)
    End Sub

End Class
