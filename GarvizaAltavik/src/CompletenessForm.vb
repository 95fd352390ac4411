Option Compare Text

''' <summary>
''' Evaluates a series for missing files and displays a graph for completeness.
''' </summary>
Public Class CompletenessForm : Inherits MyForm
    ''' <summary>
    ''' Both must be set before the form loads, because Load evaluates them. Source is either an
    ''' ArticleList or a folder name.
    ''' </summary>
    Public Series As Series, Source As Object
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.  
        Me.InitializeComponent()
        'Add any initialization after the InitializeComponent() call.  
    End Sub

    ''' <summary>
    ''' Holds an overall count and size
    ''' </summary>
    ''' <remarks>
    ''' Structure so a Counter can be reset with "New" instead of "= New Counter".
    ''' </remarks>
    Public Structure Counter
        Public Count As Integer
        Public Size As Long
        ''' <summary>
        ''' Increases Count by 1 and adds the size of one file or article.
        ''' </summary>
        Public Sub Add(ByVal Size As Long)
            Count += 1
            ' Me is needed because the parameter hides the field.
            Me.Size += Size
        End Sub
        ''' <summary>
        ''' Returns the size of files as string.
        ''' </summary>
        Public Overloads Function ToString() As String
            ' Rounds to the nearest KB: 1535 bytes gives 1 KB, 1536 gives 2 KB.
            Dim SizeInKb As Long = (Size + 512) \ 1024
            Return String.Format(MyForm.Translate("{0} files with {1} KB"), Count, SizeInKb.ToString("n0"))
        End Function
    End Structure

    ' extracted from ArticleList or file list to detect missing parts
    Private Available As New SortedList(Of Integer, Object)
    ' likewise for repair files, they can have arbitrary names e.q. repair.part01.rev
    Private Repair As New SortedList(Of String, Object)
    ' lowest and highest part found regardless of its type
    Private Minimum As Integer = Integer.MaxValue, Maximum As Integer = Integer.MinValue

    ' statistics
    Private AvailableCount As Counter, MissingCount As Counter, RepairCount As Counter

#Region "Controls"
    Private Sub CompletenessForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Evaluate()
    End Sub

    ' the color block next to "Available" count for the legend
    Private Sub labAvailableColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles labAvailableColor.Paint
        ' Legend blocks are drawn without a dividing line.
        PaintBlock(e.Graphics, labAvailableColor.ClientRectangle, States.Available, False)
    End Sub
    ' the color block next to "Missing" count for the legend
    Private Sub labMissingColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles labMissingColor.Paint
        PaintBlock(e.Graphics, labMissingColor.ClientRectangle, States.Missing, False)
    End Sub
    Private Sub labRepairColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles labRepairColor.Paint
        PaintBlock(e.Graphics, labRepairColor.ClientRectangle, States.Repair, False)
    End Sub

    ' label with graph as background image
    Private Sub labGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles labGraph.Paint
        If BlockCount() > 0 Then
            ' draw lines from small rectangles which together resemble a graph
            Dim r As Rectangle, w As Single, x As Single

            ' calculate fixed width of a rectangle
            w = labGraph.ClientRectangle.Width / BlockCount()

            ' x contains the left position of a current rectangle
            r = labGraph.ClientRectangle
            x = r.Left
            ' initialize the left position and width of a rectangle starting at the first part 
            ' which is hypothetically Minimum
            Dim Current As New Rectangle(CInt(x), r.Top, CInt(w), labGraph.ClientRectangle.Height)
            ' Dividing lines are only drawn when blocks are wider than 4 pixels.
            Dim Border As Boolean = w > 4 ' greater width means the rectangles can be narrower without overlapping and look too narrow

            ' regular parts
            For i As Integer = Minimum To Maximum
                If Not Available.ContainsKey(i) Then
                    PaintBlock(e.Graphics, Current, States.Missing, Border)
                ElseIf TypeOf Source Is ArticleList AndAlso WasDownloaded(DirectCast(Available(i), ArticleItem)) Then
                    ' from ArticleList
                    PaintBlock(e.Graphics, Current, States.AvailableDone, Border)
                Else
                    PaintBlock(e.Graphics, Current, States.Available, Border)
                End If
                ' x keeps the exact Single position and Current.X is rounded from it each time, so
                ' rounding does not add up. At width 359 with 12 blocks, w is about 29.92 and
                ' blocks start at 0, 30, 60.
                x += w
                Current.X = CInt(x)
            Next i

            ' repair
            Dim o As Object
            ' Repair blocks follow the regular parts, in the SortedList's file-name order.
            For Each o In Repair.Values
                ' File sources hold FileItems here, so their repair blocks always use the plain
                ' Repair colour.
                If TypeOf o Is ArticleItem AndAlso WasDownloaded(DirectCast(o, ArticleItem)) Then
                    PaintBlock(e.Graphics, Current, States.RepairDone, Border)
                Else
                    PaintBlock(e.Graphics, Current, States.Repair, Border)
                End If
                x += w
                Current.X = CInt(x)
            Next o
        End If
    End Sub

    ' show filename as tooltip depending on current position
    Private Sub labGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labGraph.MouseMove
        If BlockCount() > 0 Then
            ' width of a single block
            Dim Width As Single = labGraph.ClientRectangle.Width / BlockCount()

            ' how many units fit into the MouseX offset?
            For Rectangle As Integer = 0 To BlockCount()
                ' The first block whose right edge lies beyond the mouse is the one under it.
                ' Block 0 only matches for a negative X, hence the -1 below.
                If Rectangle * Width > e.X Then
                    ' Static keeps the last shown index between MouseMove calls, so the tooltip is
                    ' only reset when the block changes.
                    Static CurrentTip As Integer = -1
                    ' i is the index relative to the minimal part, start with 1 because a rectangle is always drawn to the right of its start
                    Dim Index As Integer = Minimum + Rectangle - 1
                    ' update / redraw tip
                    If Index <> CurrentTip AndAlso Index <= Maximum Then
                        ' format filenames with .part1.rev
                        CurrentTip = Index
                        ' The name comes from the series pattern, so missing parts also get a
                        ' name. Repair blocks lie beyond Maximum and keep the previous tip.
                        ToolTip.SetToolTip(labGraph, Series.Filename(Index))
                    End If
                    Exit For
                End If
            Next Rectangle
        End If
    End Sub

    ''' <summary>
    ''' Downloads all missing articles to restore the series ("Save" button).
    ''' </summary>
    ''' <remarks>
    ''' The "Source" variable is set by the ArticleForm to either an ArticleList or the name of a folder.
    ''' </remarks>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Bytes As Long
        ' Save is only enabled for an ArticleList source, so these values are always ArticleItems.
        For Each DownloadedArticle As ArticleItem In Available.Values
            ' if it's available but the user wants an extra copy
            If Not WasDownloaded(DownloadedArticle) OrElse chkAvailable.Checked Then
                MainForm.ArticleQueue(DownloadedArticle.Id, DownloadedArticle.Subject.Text, DownloadedArticle.Source, Common.Priorities.Lowest, DownloadedArticle.Size, DownloadedArticle.Issue, "")
                Bytes += DownloadedArticle.Size
            End If
        Next DownloadedArticle
        For Each RepairArticle As ArticleItem In Repair.Values
            ' AndAlso binds tighter than OrElse, so a checked box queues every repair article,
            ' even ones already downloaded. Otherwise only undownloaded ones are queued, and only
            ' while parts are missing.
            If chkRepair.Checked OrElse MissingCount.Count > 0 AndAlso Not WasDownloaded(RepairArticle) Then
                MainForm.ArticleQueue(RepairArticle.Id, RepairArticle.Subject.Text, RepairArticle.Source, Common.Priorities.Lowest, RepairArticle.Size, RepairArticle.Issue, "")
                Bytes += RepairArticle.Size
            End If
        Next RepairArticle

        If Bytes = 0 Then
            MessageForm.Open("There was nothing to download.", "OK", MessageForm.Images.Information, Me)
        Else
            ' MissingCount.Size is an estimate from the typical size. Answering No turns the OK of
            ' the Save button into Cancel.
            If MissingCount.Size > RepairCount.Size AndAlso MessageForm.Open("The series is damaged and not completely recoverable.|Download anyway?", "Yes|No", MessageForm.Images.Warning, Me) = "No" Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
            ' check if all files can fit in the download folder
            Files.WarnDiscFull(Bytes, Setting.Options.Behavior.DownloadFolder)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' By filling the Available and Repair lists, counts Missing and Available parts
    ''' </summary>
    Private Sub Evaluate()
        Dim Extension As String = IO.Path.GetExtension(Series.Filename(0)) ' first is of same type as all others (exception *.part1.rev in RepairList.Open())
        Select Case Extension
            Case ".rar", ".001"
                ' Presetting Minimum to 0 keeps part 0 in the range even when no part 0 was found,
                ' so it is counted and drawn as missing. SetRange only ever lowers Minimum.
                Minimum = 0
        End Select

        Dim Basename As String = IO.Path.GetFileNameWithoutExtension(Series.Filename(0))
        ' A name such as "movie.part01" is cut to "movie", so repair files of the series can be
        ' matched by prefix. pos > 0 keeps a name that starts with ".part".
        Dim pos As Integer = Basename.IndexOf(".part", StringComparison.OrdinalIgnoreCase)
        If pos > 0 Then
            Basename = Basename.Substring(0, pos)
        End If

        If TypeOf Source Is ArticleList Then
            EvaluateArticles(Source, Basename)
            ' The force-download boxes only make sense when there is something of that kind to
            ' queue again.
            chkAvailable.Enabled = Available.Count > 0
            chkRepair.Enabled = Repair.Count > 0
            btnSave.Enabled = Available.Count + Repair.Count > 0
        Else
            EvaluateFiles(Source, Basename)
            chkAvailable.Visible = False
            chkRepair.Visible = False
            btnSave.Enabled = False
        End If

        ' Shows the name of the lowest part in the range.
        enbSeries.Text = Series.Filename(Minimum)
        enbSeries.Image = TypeList.Item(Extension).Image
        labAvailableCount.Text = AvailableCount.ToString
        labMissingCount.Text = MissingCount.ToString
        labRepairCount.Text = RepairCount.ToString
    End Sub

    ''' <summary>
    ''' Fills lists with parts for an article list
    ''' </summary>
    Private Sub EvaluateArticles(ByVal Articles As ArticleList, ByVal Basename As String)
        ' fill lists with parts (Available) and repair-files (Repair)
        ' fill Minimum and Maximum with the first and last part no. to avoid iterating all List keys to get these values
        Dim A As ArticleItem
        For Each A In CType(Source, ArticleList)
            ' Articles of size 0 are ignored entirely.
            If A.Size > 0 Then
                ' if this part no. has already an article identified (duplicate, notably sfv), then only keep the larger version
                ' NOTE This means that this part will have only one article in further processing which isn't always precisely correct
                Dim Index As Integer = Series(A.Subject.Filename)
                ' Series returns -1 for names that are not a part of the series.
                If Index > -1 Then
                    If Not Available.ContainsKey(Index) Then
                        Available.Add(Index, A)
                    ElseIf A.Size > Available(Index).Size Then
                        Available(Index) = A
                    End If
                ElseIf TypeList.Item(A.Subject.Filename).Type = TypeList.Types.Repair AndAlso A.Subject.Filename.StartsWith(Basename, StringComparison.OrdinalIgnoreCase) Then
                    If Not Repair.ContainsKey(A.Subject.Filename) Then
                        Repair.Add(A.Subject.Filename, A)
                    ElseIf A.Size > Repair(A.Subject.Filename).Size Then
                        Repair(A.Subject.Filename) = A
                    End If
                End If
            End If
        Next A
        SetRange()

        ' determine typical size
        Dim TypicalSize As Long
        ' With fewer than two parts TypicalSize stays 0, so missing parts add nothing to
        ' MissingCount.Size.
        If Available.Count > 1 Then ' at least 2, SortedList doesn't implement Last function
            ' A ends with the last one but will skip this size to calculate the average
            For Each A In Available.Values
                TypicalSize += A.Size
            Next A
            ' compare with latest size to account for different sizes over time
            '   calculate average size and skip latest size because its likely to be incomplete
            TypicalSize = (TypicalSize - A.Size) \ (Available.Count - 1)
        End If

        Select Case Series.Type
            Case Series.Types.RarOld, Series.Types.RarNew, Series.Types.Ace
                ' A last part within 3% of the typical size is taken as a full part, so one more
                ' part is assumed to follow and is counted as missing. With typical 100, a last
                ' part of 98 adds a part; one of 40 ends the series.
                If Minimum < Maximum AndAlso A.Size > TypicalSize * 0.97 Then
                    ' Get part after last regardless if the last one is significantly smaller.
                    ' Parts are up to 3% different in their size. The last one is the remaining size.
                    Maximum += 1
                End If
        End Select

        ' calculate graph blocks and statistics
        For i As Integer = Minimum To Maximum
            If Available.ContainsKey(i) Then
                AvailableCount.Add(Available(i).Size)
            Else
                ' Missing parts have no size of their own and are estimated at the typical size.
                MissingCount.Add(TypicalSize)
            End If
        Next i
        Dim RepairArticle As ArticleItem
        For Each RepairArticle In Repair.Values
            RepairCount.Add(RepairArticle.Size)
        Next RepairArticle
    End Sub

    ''' <summary>
    ''' Fills lists with files for a (partially) downloaded series
    ''' </summary>
    Private Sub EvaluateFiles(ByVal Folder As String, ByVal Basename As String)
        Dim File As Common.FileItem
        For Each File In New Common.FileList(Folder, False)
            If Not File.Directory Then
                Dim Index As Integer = Series(File.Name)
                If Index > -1 Then
                    Available.Add(Index, File)
                ElseIf TypeList.Item(File.Extension).Type = TypeList.Types.Repair AndAlso File.Name.StartsWith(Basename, StringComparison.OrdinalIgnoreCase) Then
                    Repair.Add(File.Name, File)
                End If
            End If
        Next File
        SetRange()

        ' determine typical size
        Dim TypicalSize As Long
        If Available.Count > 1 Then ' at least 2, SortedList doesn't implement Last function
            ' need to save last because size Of last may be less than the others
            For Each File In Available.Values
                TypicalSize += File.Length
            Next File
            '   calculate average size and skip latest size because its likely to be incomplete (updating)
            TypicalSize = (TypicalSize - File.Length) \ (Available.Count - 1)
        End If

        Select Case Series.Type
            Case Series.Types.RarOld, Series.Types.RarNew, Series.Types.Ace
                ' Same rule as for articles: File is the highest part after the loop, and a
                ' full-sized last part means another part is expected.
                If Minimum < Maximum AndAlso File.Length > TypicalSize * 0.97 Then
                    ' Get part after last regardless if the last one is significantly smaller.
                    ' Parts are up to 3% different in their size. The last one is the remaining size.
                    Maximum += 1
                End If
        End Select

        ' calculate graph blocks and statistics
        For i As Integer = Minimum To Maximum
            If Available.ContainsKey(i) Then
                AvailableCount.Add(Available(i).Length)
            Else
                MissingCount.Add(TypicalSize)
            End If
        Next i
        Dim RepairFile As Common.FileItem
        For Each RepairFile In Repair.Values
            RepairCount.Add(RepairFile.Length)
        Next RepairFile
    End Sub

#Region "Graph"
    Public Enum States
        Missing
        Available
        AvailableDone
        Repair
        RepairDone
    End Enum
    ' draws a rectangle and a border on its left side starting from the second rectangle
    Private Sub PaintBlock(ByVal g As Graphics, ByVal r As Rectangle, ByVal s As States, ByVal b As Boolean)
        ' add width to avoid whitespace between neigbouring rectangles
        r.Width += 1

        ' choose color for block
        Select Case s
            Case States.Missing
                ' Static brushes are created once per form and reused on every paint.
                Static Missing As New SolidBrush(Color.Red)
                g.FillRectangle(Missing, r)
            Case States.Available
                Static Available As New SolidBrush(Color.YellowGreen)
                g.FillRectangle(Available, r)
            Case States.AvailableDone
                Static AvailableDone As New SolidBrush(Color.OliveDrab)
                g.FillRectangle(AvailableDone, r)
            Case States.Repair
                Static Repair As New SolidBrush(Color.Orange)
                g.FillRectangle(Repair, r)
            Case States.RepairDone
                Static RepairDone As New SolidBrush(Color.DarkOrange)
                g.FillRectangle(RepairDone, r)
        End Select
        ' glass effect on first half of block height
        Dim Highlight As Rectangle = r
        ' The top 40% gets a translucent white highlight; a height of 28 gives 11 pixels.
        Highlight.Height *= 0.4 ' in case of an odd height, it won't be covered with white
        Static Glass As New SolidBrush(Color.FromArgb(96, Color.White))
        g.FillRectangle(Glass, Highlight)

        Static Border As New Pen(Color.FromArgb(96, Color.Black))
        If b Then
            ' draw left border only if not first on graph or not the same border itself
            If r.Left > labGraph.ClientRectangle.Left Then
                ' The first block's left edge lies on the label's own border, so no line is drawn
                ' there.
                g.DrawLine(Border, r.Left, r.Top, r.Left, r.Bottom)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns True if the article's id is in the queue and finished downloading.
    ''' </summary>
    Private Function WasDownloaded(ByVal Art As ArticleItem) As Boolean
        Dim Queued As QueueItem = DB.Queue.Item(Art.Id)
        ' Only a queue entry whose result is a complete article counts as downloaded. An id
        ' missing from the queue counts as not downloaded.
        If Queued Is Nothing OrElse Queued.Result <> Nntp.Results.Article Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Finds the smallest part and the largest and stores both in Minimum and Maximum.
    ''' </summary>
    Private Sub SetRange()
        ' Only widens the range. With no parts found, the range is empty from 0.
        Dim i As Integer
        For Each i In Available.Keys
            If i < Minimum Then
                Minimum = i
            End If
            If i > Maximum Then
                Maximum = i
            End If
        Next i
        If Available.Count = 0 Then Minimum = 0 : Maximum = -1
    End Sub

    ''' <summary>
    ''' Returns the number of blocks to arrange for the graph.
    ''' </summary>
    Private Function BlockCount() As Integer
        ' Parts 0 to 9 plus 2 repair files give 12 blocks.
        Return 1 + Maximum - Minimum + Repair.Count
    End Function

End Class
