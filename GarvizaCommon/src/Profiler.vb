''' <summary>
''' Collects timing rows: Start resets the counter and restarts the stopwatch, and Count tallies
''' events. Measure then adds a grid row with its text, the count so far and the milliseconds since
''' Start. It shows the form on first use and pumps messages so the row appears at once. The window
''' bounds are saved and restored through Settings.
''' </summary>
Public Class Profiler
    Private sw As New Stopwatch
    Private n As Integer
    Dim Setting As New Settings
    Public Sub New()
        InitializeComponent()
        Fgr.Columns.Add("Text", FastGrid.Types.Text, 80)
        Fgr.Columns.Add("Anzahl", FastGrid.Types.Value, 80)
        Fgr.Columns.Add("ms", FastGrid.Types.Value, 80)
    End Sub
    Private Sub Profiler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Bounds = Setting.Read("Bounds", Bounds)
    End Sub
    Private Sub Profiler_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Setting.Write("Bounds", Bounds)
    End Sub
    Public Sub Start()
        n = 0
        sw.Reset()
        sw.Start()
    End Sub
    Public Sub Count()
        n += 1
    End Sub
    Public Sub Measure(ByVal Text As String)
        Fgr.Rows.Add(Text, n, sw.ElapsedMilliseconds)
        If Not Visible Then Show()
        Application.DoEvents()
    End Sub
End Class
