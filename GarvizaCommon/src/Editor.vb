' Builds a dialog of labelled input fields at runtime inside the table layout Tlp. Each Add call
' first pushes the OK and Cancel buttons down one row, then fills the row they left with a caption
' in column 0 and a control spanning columns 1–2. Callers read or write a field by its control
' name through the default Value property. Edits to any input control surface through the single
' ValueChanged event. Clear strips everything but the buttons so the form can be refilled.
Option Compare Text

Imports System.Drawing.Drawing2D

Public Class Editor

    ''' <summary>
    ''' Row that currently holds the OK and Cancel buttons; each new field is placed in RowIndex -
    ''' 1, the row AddRow has just freed.
    ''' </summary>
    Private RowIndex As Int32
    ''' <summary>
    ''' Shared margin and padding given to every caption and value control so the rows line up.
    ''' </summary>
    Private RowPadding As Padding

    ''' <summary>
    ''' Passes the changed control itself instead of EventArgs, so a handler can read its Name and
    ''' look up its value.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Editor, ByVal e As Control)

    Private Sub Editor_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        If Owner IsNot Nothing Then Font = Owner.Font
        ' Sizes the form to fit the layout panel, plus the form padding, two fixed frame borders
        ' per axis and the title bar.
        Size = New Size(Tlp.Width + Padding.Size.Width + SystemInformation.FixedFrameBorderSize.Width * 2, Tlp.Height + Padding.Size.Height + SystemInformation.FixedFrameBorderSize.Height * 2 + SystemInformation.CaptionHeight)
    End Sub

    Private Sub Editor_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        For Each c As Control In Tlp.Controls
            ' Focuses the first enabled field in add order, skipping captions and buttons. Exit
            ' For sits inside the single-line If, so it stops only after a focus.
            If Not c Is btnOK AndAlso Not c Is btnCancel AndAlso c.Enabled AndAlso Not TypeOf c Is Label Then c.Focus() : Exit For
        Next
    End Sub

    ''' <summary>
    ''' Adds a heading row across all three columns, with its border and top highlight drawn by
    ''' PaintTitle.
    ''' </summary>
    Public Function AddTitle(ByVal Text As String) As Label
        AddRow()
        Dim tmp As New Label
        With tmp
            .BackColor = System.Drawing.SystemColors.GradientInactiveCaption
            .ForeColor = System.Drawing.SystemColors.ControlText
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .Padding = RowPadding
            .Margin = RowPadding
            .Text = Text
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right
            .AutoSize = True
            .Font = New Font(Font, FontStyle.Bold)
        End With
        ' AddRow has already moved the buttons, so RowIndex - 1 is the free row.
        Tlp.Controls.Add(tmp, 0, RowIndex - 1)
        Tlp.SetColumnSpan(tmp, 3)
        AddHandler tmp.Paint, AddressOf PaintTitle
        Return tmp
    End Function

    ''' <summary>
    ''' Shows a read-only value as a label. The caption gets no access key, because a label cannot
    ''' take focus.
    ''' </summary>
    Public Function AddLabel(ByVal Name As String, ByVal Text As String, ByVal Value As String, Optional ByVal ToolTip As String = "") As Label
        AddLabel(Text, False)
        Dim tmp As New Label
        With tmp
            .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            .Name = Name
            .Width = 200
            .Text = Value
        End With
        AddValue(tmp, ToolTip)
        Return tmp
    End Function
    Public Function AddTextBox(ByVal Name As String, ByVal Text As String, ByVal Value As String, Optional ByVal ToolTip As String = "") As TextBox
        AddLabel(Text, True)
        Dim tmp As New TextBox
        With tmp
            .Name = Name
            .Width = 200
            .Text = Value
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.TextChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function
    Public Function AddCheckBox(ByVal Name As String, ByVal Text As String, ByVal Value As Boolean, Optional ByVal ToolTip As String = "") As CheckBox
        AddLabel(Text, True)
        Dim tmp As New CheckBox
        With tmp
            .Name = Name
            .Checked = Value
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.CheckedChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function
    Public Function AddNumericUpDown(ByVal Name As String, ByVal Text As String, ByVal Value As Decimal, ByVal Minimum As Decimal, ByVal Maximum As Decimal, Optional ByVal ToolTip As String = "") As NumericUpDown
        AddLabel(Text, True)
        Dim tmp As New NumericUpDown
        With tmp
            .Name = Name
            ' Minimum and Maximum are set before Value because NumericUpDown rejects a Value
            ' outside its current range.
            .Minimum = Minimum
            .Maximum = Maximum
            .Width = 200
            .Value = CType(Between(Value, Minimum, Maximum), Decimal)
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.ValueChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function
    Public Function AddComboBox(ByVal Name As String, ByVal Text As String, ByVal Items As String(), ByVal Value As String, Optional ByVal ToolTip As String = "") As ComboBox
        AddLabel(Text, True)
        Dim tmp As New ComboBox
        With tmp
            .Name = Name
            .Items.AddRange(Items)
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Text is set after the items are loaded, so that in DropDownList mode it can select
            ' the matching entry.
            .Text = Value
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.SelectedValueChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function
    Public Function AddDateTimePicker(ByVal Name As String, ByVal Text As String, ByVal Value As Date, Optional ByVal ToolTip As String = "") As DateTimePicker
        AddLabel(Text, True)
        Dim tmp As New DateTimePicker
        With tmp
            .Name = Name
            .Value = Value
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.ValueChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function
    Public Function AddColorCombo(ByVal Name As String, ByVal Text As String, ByVal Value As Color, ByVal Type As ColorCombo.ColorEnum, Optional ByVal ToolTip As String = "") As ColorCombo
        AddLabel(Text, True)
        Dim tmp As New ColorCombo
        With tmp
            .Name = Name
            .Width = 200
            .ColorType = Type
            .SelectedColor = Value
        End With
        AddValue(tmp, ToolTip)
        AddHandler tmp.SelectedIndexChanged, AddressOf RaiseValueChanged
        Return tmp
    End Function

    ''' <summary>
    ''' Finds the control by Name in Tlp.Controls and converts it by type. An unknown name, or a
    ''' label made by the public AddLabel, yields no match and throws. ColorCombo is tested ahead of
    ''' ComboBox, so a ColorCombo yields its SelectedColor even if it would also pass the ComboBox
    ''' test.
    ''' </summary>
    Default Public Property Value(ByVal Text As String) As Object
        Get
            Dim tmp As Control = Tlp.Controls(Text)
            If TypeOf tmp Is TextBox Then
                Return DirectCast(tmp, TextBox).Text
            ElseIf TypeOf tmp Is CheckBox Then
                Return DirectCast(tmp, CheckBox).Checked
            ElseIf TypeOf tmp Is NumericUpDown Then
                Return DirectCast(tmp, NumericUpDown).Value
            ElseIf TypeOf tmp Is ColorCombo Then
                Return DirectCast(tmp, ColorCombo).SelectedColor
            ElseIf TypeOf tmp Is ComboBox Then
                Return DirectCast(tmp, ComboBox).Text
            ElseIf TypeOf tmp Is DateTimePicker Then
                Return DirectCast(tmp, DateTimePicker).Value
            End If
            Throw New System.Exception("Control not found")
        End Get
        Set(ByVal value As Object)
            ' The setter looks up the control the same way. It assigns the untyped value to the
            ' matching property, so the caller must pass a value that property accepts.
            Dim tmp As Control = Tlp.Controls(Text)
            If TypeOf tmp Is TextBox Then
                DirectCast(tmp, TextBox).Text = value
            ElseIf TypeOf tmp Is CheckBox Then
                DirectCast(tmp, CheckBox).Checked = value
            ElseIf TypeOf tmp Is NumericUpDown Then
                DirectCast(tmp, NumericUpDown).Value = value
            ElseIf TypeOf tmp Is ColorCombo Then
                DirectCast(tmp, ColorCombo).SelectedColor = value
            ElseIf TypeOf tmp Is ComboBox Then
                DirectCast(tmp, ComboBox).Text = value
            ElseIf TypeOf tmp Is DateTimePicker Then
                DirectCast(tmp, DateTimePicker).Value = value
            Else
                Throw New System.Exception("Control not found")
            End If
        End Set
    End Property

    Public Sub Clear()
' Removing a control during For Each invalidates the enumerator, so after each removal the loop
' restarts from Start. It finishes once only the two buttons remain.
Start:
        For Each c As Control In Tlp.Controls
            If Not c Is btnOK AndAlso Not c Is btnCancel Then
                Tlp.Controls.Remove(c)
                ' The tooltip is cleared before Dispose so Tip keeps no entry for the discarded
                ' control.
                Tip.SetToolTip(c, Nothing) : c.Dispose()
                GoTo Start
            End If
        Next
        ' The buttons go back to row 0, so the next field starts at the top again.
        RowIndex = -1 : AddRow()
    End Sub

    ''' <summary>
    ''' Grows the table by one row and moves both buttons into it. For example, RowIndex 3 becomes
    ''' 4, RowCount becomes 5, the buttons go to row 4, and the caller fills row 3.
    ''' </summary>
    Private Sub AddRow()
        RowIndex += 1
        Tlp.RowCount = RowIndex + 1
        Tlp.SetRow(btnCancel, RowIndex)
        Tlp.SetRow(btnOK, RowIndex)
    End Sub

    Private Sub AddLabel(ByVal Text As String, ByVal HasShortcut As Boolean)
        AddRow()

        ' Static, so access keys already claimed stay claimed across every later call on this
        ' form, including calls after Clear.
        Static ShortCuts As New List(Of Char)

        If HasShortcut Then
            ' Puts & before the first character not yet used as a shortcut. For example, "Name"
            ' takes N, and a later "Number" becomes "N&umber". If every character is taken, the
            ' caption gets no access key.
            For i As Int32 = 0 To Text.Length - 1
                Dim tc As Char = Text(i)
                If Not ShortCuts.Contains(tc) Then ShortCuts.Add(tc) : Text = Text.Insert(i, "&") : Exit For
            Next
        End If

        Dim tmp As New Label
        With tmp
            .Text = Text
            .Anchor = AnchorStyles.Left Or AnchorStyles.Right
            .Margin = RowPadding
            .AutoSize = True
        End With
        Tlp.Controls.Add(tmp, 0, RowIndex - 1)

    End Sub
    ''' <summary>
    ''' The value control goes into columns 1–2 of the freed row, left-anchored so its set width is
    ''' kept.
    ''' </summary>
    Private Sub AddValue(ByVal c As Control, ByVal ToolTip As String)
        c.Margin = RowPadding
        c.Anchor = AnchorStyles.Left
        Tip.SetToolTip(c, ToolTip)
        Tlp.Controls.Add(c, 1, RowIndex - 1)
        Tlp.SetColumnSpan(c, 2)
    End Sub
    ''' <summary>
    ''' One handler serves every input control's change event. The sender is the control that
    ''' changed.
    ''' </summary>
    Private Sub RaiseValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ValueChanged(Me, DirectCast(sender, Control))
    End Sub

    Private Sub PaintTitle(ByVal sender As Label, ByVal e As PaintEventArgs)
        ' One pixel is taken off the width and height so the right and bottom border lines fall
        ' inside the client area.
        Dim r As New Rectangle(sender.ClientRectangle.X, sender.ClientRectangle.Y, sender.ClientRectangle.Width - 1, sender.ClientRectangle.Height - 1)
        With e.Graphics
            .DrawRectangle(SystemPens.ControlDark, r)
            ' The highlight band covers the top 36% of the border rectangle. For example, r.Height
            ' 24 gives 8.64, which CType rounds to 9.
            Dim t As New Rectangle(r.X, r.Y, r.Width, CType(r.Height * 0.36, Int32))
            ' Static, so the semi-transparent white brush is built once and reused on every
            ' repaint.
            Static b As New SolidBrush(Color.FromArgb(96, 255, 255, 255))
            .FillRectangle(b, t)
        End With
    End Sub

End Class
