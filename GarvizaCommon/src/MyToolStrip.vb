' Tool strip that keeps registered items fitting its width. HideText and VaryWidth add items to a
' shared list, newest first. On every resize, each item in the list is first put back to its full
' form, the widths of all items are added up, and listed items are then shrunk one at a time until
' the total fits. ResizeToolStripItem is a separate one-off call that sizes one item to the space
' left over.
Imports System.ComponentModel

Public Class MyToolStrip
    Private AutoSizeItems As New List(Of Item)
    Public Enum Modes
        HideText
        VaryWidth
    End Enum
    Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Restores every registered item to full size, measures, then shrinks items while the
    ''' total does not fit.
    ''' </summary>
    Private Sub MyToolStrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim allowance As Integer
        Dim total As Integer
        For Each Item As Item In AutoSizeItems
            Select Case Item.Mode
                Case Modes.HideText
                    ' Ends on ImageAndText, the full form, before anything is measured.
                    Item.Item.DisplayStyle = ToolStripItemDisplayStyle.Image
                    Item.Item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Case Modes.VaryWidth
                    Item.Item.Width = Item.Maximum
            End Select
        Next

        For Each TSI As ToolStripItem In Me.Items
            ' Every item counts here, registered or not, together with its padding and margin.
            total += TSI.Width + TSI.Padding.Horizontal + TSI.Margin.Horizontal
        Next

        allowance = Me.Width - Me.Padding.Horizontal
        For Each Item As Item In AutoSizeItems
            ' The fit is tested before each shrink, so shrinking stops as soon as the items fit.
            ' With an allowance of 296 and a total of 350, cutting a first VaryWidth item from 150
            ' to 80 brings the total to 280, and the loop ends.
            If total < allowance Then
                Me.PerformLayout()
                Exit Sub
            Else
                Dim w As Integer = Item.Item.Width
                Select Case Item.Mode
                    Case Modes.HideText
                        Item.Item.DisplayStyle = ToolStripItemDisplayStyle.Image
                        ' Subtracts the width saved by dropping the text, measured from the
                        ' image-only preferred width.
                        total -= w - Item.Item.GetPreferredSize(Size.Empty).Width
                    Case Modes.VaryWidth
                        Item.Item.Width = Item.Minimum
                        total -= w - Item.Minimum
                End Select
            End If
        Next
        ' Mono does not lay the strip out again when the items' sizes change.
        Me.PerformLayout()
    End Sub
    Public Sub HideText(ByVal Item As ToolStripItem)
        Dim nItem As New Item
        nItem.Mode = Modes.HideText
        nItem.Item = Item
        ' Inserting at the front means the most recently registered item is shrunk first.
        AutoSizeItems.Insert(0, nItem)
    End Sub
    Public Sub VaryWidth(ByVal Item As ToolStripItem, ByVal Minimum As Integer, ByVal Maximum As Integer)
        Item.AutoSize = False
        Dim nItem As New Item
        nItem.Mode = Modes.VaryWidth
        nItem.Item = Item
        nItem.Minimum = Minimum
        nItem.Maximum = Maximum
        AutoSizeItems.Insert(0, nItem)
    End Sub
    Public Sub ResizeToolStripItem(ByVal Tsi As ToolStripItem, ByVal MinWidth As Integer, ByVal MaxWidth As Integer)
        Tsi.AutoSize = False
        Dim AvailWidth As Integer = Me.Width - Me.Padding.Horizontal
        For Each item As ToolStripItem In Me.Items
            AvailWidth -= item.Padding.Horizontal
            AvailWidth -= item.Margin.Horizontal
            ' The target's own padding and margin are still subtracted; only its width is left
            ' out.
            If item Is Tsi Then Continue For
            AvailWidth -= item.Width
        Next
        ' Clamps the space left over to the given range. With 396 available, 200 of other widths
        ' and 6 of the target's own spacing leave 190, which a maximum of 150 caps.
        If AvailWidth < MinWidth Then
            Tsi.Width = MinWidth
        ElseIf AvailWidth > MaxWidth Then
            Tsi.Width = MaxWidth
        Else
            Tsi.Width = AvailWidth
        End If

    End Sub
    Public Structure Item
        Public Mode As Modes
        Public Item As ToolStripItem
        Public Minimum As Integer
        Public Maximum As Integer
    End Structure
End Class
