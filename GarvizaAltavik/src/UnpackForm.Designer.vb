<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnpackForm
    Inherits Garviza.Altavik.MyForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnpackForm))
        Me.tlpUnpack = New System.Windows.Forms.TableLayoutPanel
        Me.labCount = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.proSearch = New System.Windows.Forms.ProgressBar
        Me.Fgr = New Garviza.Common.FastGrid
        Me.Tst = New System.Windows.Forms.ToolStrip
        Me.tsbStartOne = New System.Windows.Forms.ToolStripButton
        Me.tsbStartAll = New System.Windows.Forms.ToolStripButton
        Me.tsbStop = New System.Windows.Forms.ToolStripButton
        Me.tss1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbDownload = New System.Windows.Forms.ToolStripButton
        Me.tss2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.tss3 = New System.Windows.Forms.ToolStripSeparator
        Me.tslPassword = New System.Windows.Forms.ToolStripLabel
        Me.tstPassword = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmFollowCurrentRow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDeleteSources = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmIncludeSubfolders = New System.Windows.Forms.ToolStripMenuItem
        Me.tlpUnpack.SuspendLayout()
        Me.Tst.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpUnpack
        '
        Me.tlpUnpack.BackColor = System.Drawing.Color.Transparent
        Me.tlpUnpack.ColumnCount = 3
        Me.tlpUnpack.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpUnpack.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpUnpack.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpUnpack.Controls.Add(Me.labCount, 0, 2)
        Me.tlpUnpack.Controls.Add(Me.btnClose, 2, 2)
        Me.tlpUnpack.Controls.Add(Me.proSearch, 1, 2)
        Me.tlpUnpack.Controls.Add(Me.Fgr, 0, 1)
        Me.tlpUnpack.Controls.Add(Me.Tst, 0, 0)
        Me.tlpUnpack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpUnpack.Location = New System.Drawing.Point(0, 0)
        Me.tlpUnpack.Name = "tlpUnpack"
        Me.tlpUnpack.RowCount = 3
        Me.tlpUnpack.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpUnpack.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUnpack.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpUnpack.Size = New System.Drawing.Size(692, 367)
        Me.tlpUnpack.TabIndex = 1
        '
        'labCount
        '
        Me.labCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labCount.AutoSize = True
        Me.labCount.BackColor = System.Drawing.Color.Transparent
        Me.labCount.Location = New System.Drawing.Point(3, 341)
        Me.labCount.Name = "labCount"
        Me.labCount.Size = New System.Drawing.Size(64, 13)
        Me.labCount.TabIndex = 4
        Me.labCount.Text = "Searching..."
        Me.labCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClose.Location = New System.Drawing.Point(593, 332)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseCompatibleTextRendering = True
        '
        'proSearch
        '
        Me.proSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.proSearch.Location = New System.Drawing.Point(73, 339)
        Me.proSearch.Name = "proSearch"
        Me.proSearch.Size = New System.Drawing.Size(514, 17)
        Me.proSearch.TabIndex = 5
        '
        'Fgr
        '
        Me.Fgr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fgr.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.tlpUnpack.SetColumnSpan(Me.Fgr, 3)
        Me.Fgr.CurrentRow = Nothing
        Me.Fgr.EmptyText = Nothing
        Me.Fgr.Location = New System.Drawing.Point(4, 36)
        Me.Fgr.Margin = New System.Windows.Forms.Padding(4)
        Me.Fgr.Name = "Fgr"
        Me.Fgr.Size = New System.Drawing.Size(684, 289)
        Me.Fgr.TabIndex = 2
        Me.Fgr.TopIndex = 0
        '
        'Tst
        '
        Me.tlpUnpack.SetColumnSpan(Me.Tst, 3)
        Me.Tst.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tst.ImageScalingSize = New System.Drawing.Size(17, 17)
        Me.Tst.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStartOne, Me.tsbStartAll, Me.tsbStop, Me.tss1, Me.tsbDelete, Me.tsbDownload, Me.tss2, Me.tsbRefresh, Me.tss3, Me.tslPassword, Me.tstPassword, Me.ToolStripSeparator1, Me.tsbOptions})
        Me.Tst.Location = New System.Drawing.Point(0, 0)
        Me.Tst.Name = "Tst"
        Me.Tst.Padding = New System.Windows.Forms.Padding(4)
        Me.Tst.Size = New System.Drawing.Size(692, 32)
        Me.Tst.TabIndex = 1
        '
        'tsbStartOne
        '
        Me.tsbStartOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStartOne.Enabled = False
        Me.tsbStartOne.Image = My.Resources.Resources.Start17
        Me.tsbStartOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStartOne.Name = "tsbStartOne"
        Me.tsbStartOne.Size = New System.Drawing.Size(23, 21)
        Me.tsbStartOne.Text = "Extract selected archive [Enter]"
        '
        'tsbStartAll
        '
        Me.tsbStartAll.Enabled = False
        Me.tsbStartAll.Image = My.Resources.Resources.StartAll17
        Me.tsbStartAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStartAll.Name = "tsbStartAll"
        Me.tsbStartAll.Size = New System.Drawing.Size(52, 21)
        Me.tsbStartAll.Text = "Start"
        Me.tsbStartAll.ToolTipText = "Extract all archives [Ctrl+Enter]"
        '
        'tsbStop
        '
        Me.tsbStop.Enabled = False
        Me.tsbStop.Image = My.Resources.Resources.Stop17
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(52, 21)
        Me.tsbStop.Text = "Stop"
        Me.tsbStop.ToolTipText = "Stop"
        '
        'tss1
        '
        Me.tss1.Name = "tss1"
        Me.tss1.Size = New System.Drawing.Size(6, 24)
        '
        'tsbDelete
        '
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = My.Resources.Resources.Delete17
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(61, 21)
        Me.tsbDelete.Text = "Delete"
        Me.tsbDelete.ToolTipText = "Delete files of selected item [Del]"
        '
        'tsbDownload
        '
        Me.tsbDownload.Enabled = False
        Me.tsbDownload.Image = My.Resources.Resources.Repair17
        Me.tsbDownload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDownload.Name = "tsbDownload"
        Me.tsbDownload.Size = New System.Drawing.Size(82, 21)
        Me.tsbDownload.Text = "Download"
        Me.tsbDownload.ToolTipText = "Download repair files"
        '
        'tss2
        '
        Me.tss2.Name = "tss2"
        Me.tss2.Size = New System.Drawing.Size(6, 24)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = My.Resources.Resources.Refresh17
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 21)
        Me.tsbRefresh.Text = "Refresh"
        Me.tsbRefresh.ToolTipText = "Refresh [F5]"
        '
        'tss3
        '
        Me.tss3.Name = "tss3"
        Me.tss3.Size = New System.Drawing.Size(6, 24)
        '
        'tslPassword
        '
        Me.tslPassword.Name = "tslPassword"
        Me.tslPassword.Size = New System.Drawing.Size(57, 21)
        Me.tslPassword.Text = "Password"
        '
        'tstPassword
        '
        Me.tstPassword.TextBox.MinimumSize = New System.Drawing.Size(100, 0)
        Me.tstPassword.Name = "tstPassword"
        Me.tstPassword.Size = New System.Drawing.Size(100, 24)
        Me.tstPassword.ToolTipText = "Password required for extraction"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 24)
        '
        'tsbOptions
        '
        Me.tsbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIncludeSubfolders, Me.tsmFollowCurrentRow, Me.tsmDeleteSources})
        Me.tsbOptions.Image = CType(resources.GetObject("tsbOptions.Image"), System.Drawing.Image)
        Me.tsbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOptions.Name = "tsbOptions"
        Me.tsbOptions.Size = New System.Drawing.Size(62, 21)
        Me.tsbOptions.Text = "Options"
        '
        'tsmFollowCurrentRow
        '
        Me.tsmFollowCurrentRow.Name = "tsmFollowCurrentRow"
        Me.tsmFollowCurrentRow.Size = New System.Drawing.Size(210, 22)
        Me.tsmFollowCurrentRow.Text = "&Follow current row"
        '
        'tsmDeleteSources
        '
        Me.tsmDeleteSources.Name = "tsmDeleteSources"
        Me.tsmDeleteSources.Size = New System.Drawing.Size(210, 22)
        Me.tsmDeleteSources.Text = "&Delete sources on success"
        '
        'tsmIncludeSubfolders
        '
        Me.tsmIncludeSubfolders.Name = "tsmIncludeSubfolders"
        Me.tsmIncludeSubfolders.Size = New System.Drawing.Size(210, 22)
        Me.tsmIncludeSubfolders.Text = "&Including sub-folders"
        '
        'UnpackForm
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(692, 367)
        Me.Controls.Add(Me.tlpUnpack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "UnpackForm"
        Me.Text = "Unpack"
        Me.tlpUnpack.ResumeLayout(False)
        Me.tlpUnpack.PerformLayout()
        Me.Tst.ResumeLayout(False)
        Me.Tst.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpUnpack As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCount As System.Windows.Forms.Label
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents proSearch As System.Windows.Forms.ProgressBar
    Friend WithEvents Fgr As Garviza.Common.FastGrid
    Friend WithEvents Tst As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStartOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStartAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslPassword As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstPassword As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmDeleteSources As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFollowCurrentRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmIncludeSubfolders As System.Windows.Forms.ToolStripMenuItem
End Class
