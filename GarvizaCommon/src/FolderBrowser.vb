Option Compare Text
''' <summary>
''' Comment.
''' </summary>
Public Class FolderBrowser

#Region "Variables"

    ''' <summary>
    ''' Pixel size used for both tree icons and the row height, applied by SetImageSize.
    ''' </summary>
    Private _ImageSize As Integer = 20
    ''' <summary>
    ''' Read by FillDirectories only while filling nodes; the drives are filled in the constructor,
    ''' so a change later affects only nodes filled afterwards.
    ''' </summary>
    Private _ShowHidden As Boolean
    Private _ShowSystem As Boolean
    Private _ShowLines As Boolean = True
    ''' <summary>
    ''' Stays empty until a node is selected; Tvw_AfterSelect keeps it in step with the selection.
    ''' </summary>
    Private _SelectedPath As String = String.Empty
    Dim Setting As New Settings

#End Region

#Region "Init & Load"

    Public Sub New()
        InitializeComponent()
        ' Must run before any node is added, so that image index 0 (drive) and 1 (folder) exist.
        SetImageSize(_ImageSize)
        ' Uses the same key that FolderBrowser_FormClosing writes.
        Size = Setting.Read("FolderBrowserSize", Size)
        For Each Drv As IO.DriveInfo In My.Computer.FileSystem.Drives
            ' Drives that are not ready are skipped, since reading their folders would fail.
            If Drv.IsReady Then
                Dim N As TreeNode = Tvw.Nodes.Add(Drv.Name, Drv.VolumeLabel, 0)
                N.Tag = Drv.Name
                ' Filling one level below each drive lets the tree show an expand marker; deeper
                ' levels are filled by Tvw_BeforeExpand.
                FillDirectories(N)
            End If
        Next
    End Sub

    Private Sub FolderBrowser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Takes the calling window's font so the dialog matches it.
        If Owner IsNot Nothing Then Font = Owner.Font
    End Sub

#End Region

#Region "Form events"

    Private Sub FolderBrowser_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown

    End Sub

    Private Sub FolderBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Setting.Write("FolderBrowserSize", Size)
    End Sub

    Private Sub Tvw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tvw.KeyDown
        Select Case e.KeyCode
            Case Keys.Insert
                btnNewFolder.PerformClick()
            Case Keys.Delete
                ' Excludes drive roots and an empty selection; for example, "C:\" has 3 characters
                ' and cannot be deleted here.
                If SelectedPath.Length > 3 Then
                    If MsgBox("Soll das markierte Verzeichnis wirklich gelsöcht werden?", vbYesNo Or vbQuestion) = vbYes Then
                        ' Cancel in the shell's dialog keeps the folder, and its node with it.
                        My.Computer.FileSystem.DeleteDirectory(SelectedPath, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                        ' The node is removed only if the folder is really gone.
                        If Not IO.Directory.Exists(SelectedPath) Then Tvw.SelectedNode.Remove()
                    End If
                End If
        End Select
    End Sub

    Private Sub Tvw_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw.AfterSelect
        ' Kept when chosen: Mono clears the tree's selection when ShowDialog returns and the handles go.
        _SelectedPath = CStr(e.Node.Tag)
    End Sub

    ''' <summary>
    ''' The expanded node's own children were filled when its parent expanded, so only the next
    ''' level down is filled here. Refilling on every expand picks up changes on disk.
    ''' </summary>
    Private Sub Tvw_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles Tvw.BeforeExpand
        For Each Nde As TreeNode In e.Node.Nodes
            FillDirectories(Nde)
        Next
    End Sub

    Private Sub btnNewFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        ' InputBox returns an empty string on Cancel, so a cancel and a blank name both do
        ' nothing.
        Dim Name As String = InputBox("Bitte Namen für neuen Ordner eingeben:", btnNewFolder.Text).Trim
        If Name <> String.Empty Then
            ' TrimEnd avoids a doubled separator at a drive root, so "C:\" and "New" give
            ' "C:\New".
            Dim NewPath As String = SelectedPath.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar & Name
            ' A name the system refuses (a character not allowed, or a file's name) is told, and nothing changes.
            Try
                IO.Directory.CreateDirectory(NewPath)
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation) : Exit Sub
            End Try
            ' Collapsing first makes each Expand in the SelectedPath setter raise BeforeExpand
            ' again. That refills the selected folder's children, so the new node exists for the
            ' walk to select.
            Tvw.CollapseAll()
            SelectedPath = NewPath
            Tvw.Focus()
        End If
    End Sub

#End Region

#Region "Properties"

    Public Property ShowLines() As Boolean
        Get
            Return _ShowLines
        End Get
        Set(ByVal value As Boolean)
            _ShowLines = value
            ' Pushed to the tree at once, unlike ShowHidden and ShowSystem, which wait for the
            ' next fill.
            Tvw.ShowLines = value
        End Set
    End Property

    Public Property ShowHidden() As Boolean
        Get
            Return _ShowHidden
        End Get
        Set(ByVal value As Boolean)
            _ShowHidden = value
        End Set
    End Property

    Public Property ShowSystem() As Boolean
        Get
            Return _ShowSystem
        End Get
        Set(ByVal value As Boolean)
            _ShowSystem = value
        End Set
    End Property

    Public Property ImageSize() As Integer
        Get
            Return _ImageSize
        End Get
        Set(ByVal value As Integer)
            ' The image list is rebuilt only when the size really changes.
            If value <> ImageSize Then
                _ImageSize = value
                SetImageSize(value)
            End If
        End Set
    End Property

    Public Property SelectedPath() As String
        Get
            Return _SelectedPath
        End Get
        Set(ByVal value As String)
            ' The setter walks the path one separator at a time. For each prefix it selects and
            ' expands the matching node, and each expand fills the next level. With Option Compare
            ' Text, the Tag match ignores case. For example, "C:\Data\Sub" tries "C:\", then
            ' "C:\Data", then "C:\Data\Sub". Selecting a node raises AfterSelect, which updates
            ' _SelectedPath.
            Dim Parent As String
            Dim Nodes As TreeNodeCollection
            Dim Node As TreeNode
            Dim Index As Integer = -1
            Nodes = Tvw.Nodes
            Do
                Index = value.IndexOf(IO.Path.DirectorySeparatorChar, Index + 1)
                If Index = -1 Then
                    Index = value.Length
                ElseIf Index = IO.Path.GetPathRoot(value).Length - 1 Then
                    Index += 1
                End If
                Parent = value.Substring(0, Index)
                For Each Node In Nodes
                    If Node.Tag = Parent Then
                        Tvw.SelectedNode = Node
                        Node.Expand()
                        Nodes = Node.Nodes
                        Continue Do
                    End If
                Next
                ' When no node matches at a level, the walk stops and the deepest match stays
                ' selected.
                Exit Do
            Loop Until Index = value.Length
        End Set
    End Property

#End Region

#Region "Private"

    Private Sub SetImageSize(ByVal value As Integer)
        ' A fresh list each time; the add order gives drive index 0 and folder index 1.
        Tvw.ImageList = New ImageList
        Tvw.ImageList.ImageSize = New Size(value, value)
        Tvw.ImageList.Images.Add(Symbols.Drive(value).Icon)
        Tvw.ImageList.Images.Add(Symbols.Folder(value).Icon)
        Tvw.ItemHeight = value
    End Sub

    Private Sub FillDirectories(ByVal n As TreeNode)
        ' Clearing first keeps repeated fills from duplicating children.
        n.Nodes.Clear()
        Try
            Dim Dir As New IO.DirectoryInfo(CType(n.Tag, String))
            For Each SubDir As IO.DirectoryInfo In Dir.GetDirectories
                ' Hidden folders need ShowHidden, and system folders need ShowSystem; a folder
                ' with both attributes needs both settings.
                If ((SubDir.Attributes And IO.FileAttributes.Hidden) = 0 OrElse ShowHidden) AndAlso ((SubDir.Attributes And IO.FileAttributes.System) = 0 OrElse ShowSystem) Then
                    Dim Nde As TreeNode = n.Nodes.Add(Nothing, SubDir.Name, 1, 1)
                    Nde.Tag = SubDir.FullName
                End If
            Next
        Catch
        End Try
    End Sub

#End Region

End Class
