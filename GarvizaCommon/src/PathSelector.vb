' A breadcrumb-style folder picker built on a tool strip: a root split button lists the ready
' drives, and one split button per path segment follows it, each dropping down that folder's
' subfolders. Every click handler assigns Path, so the setter is the single place where input is
' normalised, trimmed back to an existing folder, turned into segment buttons by SetPath and
' announced through PathChanged. The image fields and ShowHidden are read whenever items are
' built. Option Compare Text makes the = comparisons on strings case-insensitive.
Option Compare Text

Imports System.IO

Public Class PathSelector

#Region "Private members"
    ''' <summary>
    ''' An empty value means nothing is selected, and only the root button remains.
    ''' </summary>
    Private _Path As String = String.Empty
    Private _ComputerImage As Image
    Private _DriveImage As Image
    Private _FolderImage As Image
    Private _ShowHidden As Boolean
#End Region

#Region "Public events"
    ''' <summary>
    ''' Raised after the segment buttons are rebuilt, with the normalised path.
    ''' </summary>
    Public Event PathChanged(sender As PathSelector, SelectedPath As String)
#End Region

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Private eventhandlers (root)"
    Private Sub tsbRoot_ButtonClick(sender As Object, e As System.EventArgs) Handles tsbRoot.ButtonClick
        Path = String.Empty
    End Sub

    ''' <summary>
    ''' The drive list is rebuilt on every opening, so it reflects the drives that are ready at that
    ''' moment.
    ''' </summary>
    Private Sub tsbRoot_DropDownOpening(sender As Object, e As System.EventArgs) Handles tsbRoot.DropDownOpening
        With tsbRoot.DropDownItems
            .Clear()
            For Each d As DriveInfo In DriveInfo.GetDrives
                If d.IsReady Then
                    Dim rootItem As New ToolStripMenuItem
                    With rootItem
                        .Image = _DriveImage
                        .ImageScaling = ToolStripItemImageScaling.None
                        .Text = String.Format("{0} ({1})", d.VolumeLabel, d.Name)
                        ' The blank shortcut text reserves space at the right of each item, and
                        ' RootItem_Paint measures the same string to size the capacity bar it
                        ' draws there.
                        .ShortcutKeyDisplayString = "              " ' RIGHT PADDING
                        .Tag = d
                    End With
                    .Add(rootItem)
                    AddHandler rootItem.Paint, AddressOf RootItem_Paint
                End If
            Next
        End With
    End Sub
    Private Sub tsbRoot_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsbRoot.DropDownItemClicked
        ' A drive name such as "C:\" is three characters long, so the Path setter keeps it
        ' unchanged.
        Path = DirectCast(e.ClickedItem.Tag, DriveInfo).Name
    End Sub
    Private Sub RootItem_Paint(sender As System.Windows.Forms.ToolStripMenuItem, e As System.Windows.Forms.PaintEventArgs)
        Dim d As DriveInfo = DirectCast(sender.Tag, DriveInfo)
        If d.IsReady = False Then Exit Sub


        Dim g As System.Drawing.Graphics = e.Graphics
        Static sf As New System.Drawing.StringFormat(StringFormatFlags.MeasureTrailingSpaces)

        ' Static, so the width is measured once with the first painted item's font and reused for
        ' every item afterwards.
        Static w As Integer = CInt(g.MeasureString(sender.ShortcutKeyDisplayString, sender.Font, sender.Width, sf).Width)


        ' The area is w pixels wide and sits 4 pixels from the right edge, inset 2 pixels at the
        ' top and 3 at the bottom.
        Dim rc As Rectangle = New Rectangle( _
            e.ClipRectangle.Right - w - 4, _
            e.ClipRectangle.Top + 2, _
            w, _
            e.ClipRectangle.Height - 5)


        Dim ProgressBar As New ProgressBar
        With ProgressBar
            .ShowValue = False
            .ColorDone = Color.DimGray
            .ColorPending = Color.Silver

            ' The bar fills the lower half and the size label goes above it. The halves are
            ' computed as Double and rounded to Integer, so a height of 17 gives 8.5, which rounds
            ' to 8.
            Dim rcBar As New Rectangle(rc.Left, rc.Top + rc.Height / 2, w, rc.Height / 2)

            ' The value is a fraction, not a percent: 100 GB total with 25 GB free gives 0.75.
            Dim usedPercent As Single = CSng((d.TotalSize - d.AvailableFreeSpace) / d.TotalSize)
            .Paint(g, rcBar, usedPercent, Nothing)

            Static fnt As New System.Drawing.Font("Arial", 6)
            ' Bytes are divided by 1024^3, so 500,107,862,016 bytes is about 465.8 and is drawn as
            ' "465.8 GB".
            Dim totalSize As Single = CSng(d.TotalSize / 1024 ^ 3)

            ' Moves the rectangle up by its own height plus 2, which places the label just above
            ' the bar.
            rcBar.Y -= rcBar.Height + 2
            Static stf As New StringFormat(StringFormatFlags.NoWrap)
            stf.Alignment = StringAlignment.Far
            g.DrawString(totalSize.ToString("n1") & " GB", fnt, Brushes.DimGray, rcBar, stf)
        End With
    End Sub
#End Region

    <System.ComponentModel.Browsable(False)>
    Public Property Path As String
        Get
            Return _Path
        End Get
        Set(value As String)
            ' The comparison is case-insensitive, so setting "c:\a" when the path is "C:\A" does
            ' nothing and raises no event.
            If value = _Path Then Exit Property
            ' "C:" becomes "C:\", and "C:\a\" becomes "C:\a". The length check keeps a bare root
            ' like "C:\" intact.
            If (value.Length = 2) Then
                value &= "\"
            ElseIf value.Length > 3 AndAlso value.EndsWith("\") Then
                value = value.Trim("\")
            End If
            ' Walk up to the nearest existing folder, so "C:\a\missing" becomes "C:\a" and
            ' "C:\missing" becomes "C:\" (the backslash after the drive letter, index 2, is kept). A
            ' drive root that does not exist clears the path.
            While Directory.Exists(value) = False
                Dim n As Integer = value.LastIndexOf("\")
                If (n < 2) OrElse value.Length <= 3 Then
                    value = String.Empty
                    Exit While
                Else
                    value = value.Substring(0, If(n = 2, 3, n))
                End If
            End While
            _Path = value
            SetPath()
            RaiseEvent PathChanged(Me, value)
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Image), Nothing)>
    Public Property ComputerImage As Image
        Get
            Return _ComputerImage
        End Get
        Set(value As Image)
            _ComputerImage = value
            ' The root button shows this image, and SetPath falls back to DriveImage only while
            ' the root button has none.
            tsbRoot.Image = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Image), Nothing)>
    Public Property DriveImage As Image
        Get
            Return _DriveImage
        End Get
        Set(value As Image)
            _DriveImage = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Image), Nothing)>
    Public Property FolderImage As Image
        Get
            Return _FolderImage
        End Get
        Set(value As Image)
            _FolderImage = value
            ' Segments that already exist are updated in place, while the root button keeps its
            ' own image.
            For Each i As ToolStripItem In Me.Items
                If i Is tsbRoot = False Then
                    i.Image = value
                End If
            Next
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowHidden As Boolean
        Get
            Return _ShowHidden
        End Get
        Set(value As Boolean)
            ' This is only read in DropDownOpening, so it takes effect the next time a folder list
            ' opens.
            _ShowHidden = value
        End Set
    End Property

#Region "Private methods"
    Private Sub SetPath()
        If tsbRoot.Image Is Nothing Then
            tsbRoot.Image = _DriveImage
        End If
        ' Index 0 is the root button and is kept. Handlers are detached before each segment is
        ' removed, and the removed segment is disposed with its drop-down.
        While Me.Items.Count > 1
            With DirectCast(Me.Items(1), ToolStripSplitButton)
                RemoveHandler .ButtonClick, AddressOf ButtonClick
                RemoveHandler .DropDownOpening, AddressOf DropDownOpening
                RemoveHandler .DropDownItemClicked, AddressOf DropDownItemClicked
                Me.Items.RemoveAt(1)
                .Dispose()
            End With
        End While
        Dim p As String = String.Empty
        If _Path = String.Empty Then Exit Sub
        ' "C:\a\b" gives segments "C:", "a" and "b", with the tags "C:\", "C:\a\" and "C:\a\b\".
        For Each f As String In _Path.Trim("\"c).Split("\"c)
            p &= f & "\"
            Dim b As New ToolStripSplitButton(f)
            Try
                ' A segment with no subfolders, or one whose listing throws (for example when
                ' access is denied), is disabled so it never opens an empty or failing drop-down.
                b.Enabled = Directory.GetDirectories(p).Length > 0
            Catch
                b.Enabled = False
            End Try
            b.Image = _FolderImage
            b.ImageScaling = ToolStripItemImageScaling.None
            b.Tag = p
            Me.Items.Add(b)
            AddHandler b.ButtonClick, AddressOf ButtonClick
            AddHandler b.DropDownOpening, AddressOf DropDownOpening
            AddHandler b.DropDownItemClicked, AddressOf DropDownItemClicked
        Next
    End Sub

#End Region

#Region "Private eventhandlers (folders)"
    Private Sub ButtonClick(sender As Object, e As System.EventArgs)
        ' The trailing backslash is trimmed here. For a drive this leaves "C:", which the setter
        ' turns back into "C:\".
        Path = CStr(sender.tag).Trim("\"c)
    End Sub
    Private Sub DropDownOpening(sender As Object, e As System.EventArgs)
        With DirectCast(sender, ToolStripSplitButton)
            .DropDownItems.Clear()
            For Each dirName As String In System.IO.Directory.GetDirectories(.Tag)
                Dim d As New DirectoryInfo(dirName)
                ' Hidden folders are listed only when ShowHidden is set, and they are shown in
                ' grey text.
                Dim isHidden As Boolean = ((d.Attributes And FileAttributes.Hidden) <> 0)
                If (_ShowHidden OrElse isHidden = False) Then
                    Dim f As New ToolStripMenuItem
                    With f
                        .Text = d.Name
                        .Image = _FolderImage
                        .ImageScaling = ToolStripItemImageScaling.None
                        .Tag = dirName
                        If isHidden Then .ForeColor = SystemColors.GrayText
                        DirectCast(sender, ToolStripSplitButton).DropDownItems.Add(f)
                    End With
                End If
            Next
        End With
    End Sub
    Private Sub DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim b As ToolStripMenuItem = e.ClickedItem
        ' The tag holds the full directory path returned by GetDirectories, without a trailing
        ' backslash.
        Path = b.Tag
    End Sub

#End Region

End Class
