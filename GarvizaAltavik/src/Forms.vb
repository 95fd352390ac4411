' Two dialog forms. RulesShowForm scans every article of each subscribed newsgroup, lists those
' that pass the given rule action in a grid, and updates a header count and progress bar after
' each group. SelectByIconForm builds a toolbar of icon buttons whose Tag is their position in a
' list, keeps exactly one checked through CheckedButton, and stores the chosen position in the
' settings when closing. Text comparison mode makes string comparisons in this file
' case-insensitive.
Option Compare Text

Imports Garviza.Common
Imports Garviza.Nzb
Imports Rules = Garviza.Extraction.Rules

''' <summary>
''' Shows a list of headers matching the given Rules-Actions.
''' </summary>
Public Class RulesShowForm
  Inherits MyForm

  ''' <summary>
  ''' Passed to Rules.Check for every article, so it must be assigned before the form is shown.
  ''' </summary>
  Friend Action As Rules.Action

  Private Sub RulesShowForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    With Fgr.Columns
      .Add("T", FastGrid.Types.Image, 24)
      .Add("Subject", FastGrid.Types.Text, 300)
      .Add("Size", FastGrid.Types.Decimal).Format = Formats.Size
      .Add("Date", FastGrid.Types.Date)
      .Add("Author", FastGrid.Types.Text)
      .Add("Newsgroup", FastGrid.Types.Text)
    End With
  End Sub

  ''' <summary>
  ''' The scan runs on the UI thread; the DoEvents calls repaint the grid and let btnClose_Click run
  ''' between groups.
  ''' </summary>
  Private Sub RulesShowForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
    Me.Cursor = System.Windows.Forms.Cursors.AppStarting
    ShowCount()
    Application.DoEvents()
    Dim Newsgroups = DB.Newsgroup.Subscribed
    For i = 0 To Newsgroups.Length - 1
      Dim NewsgroupName = Newsgroups(i)
      Dim Articles = DB.Articles.Open(NewsgroupName)
      For Each Article In Articles
        If Rules.Check(Article, NewsgroupName, Action) Then
          With Fgr.Rows.Add
            .Value("T") = TypeList.Item(Article.Subject.Filename).Image
            .Value("Subject") = Article.Subject.Text
            .Value("Size") = KB(Article.Size)
            .Value("Date") = Article.Issue
            .Value("Author") = Article.Name
            .Value("Newsgroup") = NewsgroupName
          End With
        End If
      Next
      ' Each group's article set is closed before the next group is opened, so only one is open at
      ' a time.
      DB.Articles.Close(Articles.Newsgroup)
      ShowCount()
      ' Uses the index before it advances, so with 4 groups the bar reads 0, 25, 50, 75 and never
      ' 100; it is hidden afterwards anyway.
      proProgress.Value = (i * 100) \ Newsgroups.Length
      Application.DoEvents()
      ' Disabling btnClose is the stop signal from btnClose_Click; it is only checked after a whole
      ' newsgroup is scanned, so closing waits for the current group to finish.
      If Not btnClose.Enabled Then Exit For
    Next
    proProgress.Visible = False
    Me.Cursor = System.Windows.Forms.Cursors.Default
  End Sub

  Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
    btnClose.Enabled = False
    ' Setting DialogResult closes a modal form while the scan loop may still be inside its current
    ' group.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub ShowCount()
    tslCount.Text = String.Format(Translate("{0} headers"), Count(Fgr.Rows.Count))
  End Sub

End Class

''' <summary>
''' Popup form allowing to select an item by click on an icon.
''' </summary>
Public Class SelectByIconForm
  Inherits MyForm

  Sub New()
    InitializeComponent()
    AddButton(Icons.Server)
    AddButton(Icons.ServerFailed)
    Tst.Items.Add(New ToolStripSeparator)
    AddButton(Icons.Account)
    AddButton(Icons.AccountFailed)
    Tst.Items.Add(New ToolStripSeparator)
    AddButton(Icons.Newsgroup)
    AddButton(Icons.NewsgroupNew)
    Tst.Items.Add(New ToolStripSeparator)
    AddButton(Icons.Save)
    AddButton(Icons.Highlight)
    AddButton(Icons.Library)
    AddButton(Icons.Ok)
    AddButton(Icons.[Error])
    Tst.Items.Add(New ToolStripSeparator)
    AddButton(Icons.Picture)
    AddButton(Icons.Audio)
    AddButton(Icons.Video)
    AddButton(Icons.Archive)
    AddButton(Icons.Repair)
    AddButton(Icons.Split)
    AddButton(Icons.Message)
    Tst.Items.Add(New ToolStripSeparator)
    AddButton(Icons.Folder)
    ' Sums preferred widths of all items, separators included, plus the strip's horizontal
    ' padding.
    Dim BtnWidth As Integer = Tst.Padding.Left + Tst.Padding.Right
    For Each Btn In Tst.Items
      BtnWidth += Btn.GetPreferredSize(Size.Empty).Width
    Next
    ' Adds the border and title difference between window and client size so the client area fits
    ' the buttons, plus a 4 pixel margin.
    Me.Width = Me.Width - Me.ClientRectangle.Width + BtnWidth + 4
    Me.Height = Me.Height - Me.ClientRectangle.Height + Tst.Height
    ' The saved index addresses Buttons, which holds no separators, so it must lie in 0 to 18 for
    ' the 19 buttons added above.
    Buttons(Setting.SelectByIcon.LastUsedIndex).Checked = True
  End Sub

  Private Sub SelectByIconForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Setting.SelectByIcon.LastUsedIndex = CheckedButton.Tag
  End Sub

  Private Sub SelectByIconForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyValue
      Case Keys.Escape : Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Case Keys.Enter : Me.DialogResult = System.Windows.Forms.DialogResult.OK
      ' Tag equals the list position, so Left and Right step over separators and stop at the ends.
      Case Keys.Left : If CheckedButton.Tag > 0 Then CheckedButton = Buttons(CheckedButton.Tag - 1)
      Case Keys.Right : If CheckedButton.Tag < Buttons.Count - 1 Then CheckedButton = Buttons(CheckedButton.Tag + 1)
    End Select
  End Sub

  Private Sub Tst_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Tst.ItemClicked
    CheckedButton = DirectCast(e.ClickedItem, ToolStripButton)
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  ''' <summary>
  ''' Get returns the first checked button or Nothing; Set checks only the given button, and Nothing
  ''' unchecks all.
  ''' </summary>
  Public Property CheckedButton() As System.Windows.Forms.ToolStripButton
    Get
      For Each Btn In Buttons
        If Btn.Checked Then Return Btn
      Next
      Return Nothing
    End Get
    Set(ByVal Value As System.Windows.Forms.ToolStripButton)
      For Each Btn In Buttons
        Btn.Checked = (Btn Is Value)
      Next
    End Set
  End Property

  Private Sub AddButton(ByVal Img As System.Drawing.Image)
    Dim Btn As New System.Windows.Forms.ToolStripButton(Img)
    ' Tag is taken before adding, so it equals the button's index: Server gets 0, Folder gets 18.
    Btn.Tag = Buttons.Count
    Buttons.Add(Btn)
    Tst.Items.Add(Btn)
  End Sub

  'Button-Liste
  Dim Buttons As New List(Of System.Windows.Forms.ToolStripButton)

End Class
