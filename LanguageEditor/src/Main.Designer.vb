<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
  Inherits System.Windows.Forms.Form

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
    Dim DataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.sstMain = New System.Windows.Forms.StatusStrip()
    Me.tslCount = New System.Windows.Forms.ToolStripStatusLabel()
    Me.tstMain = New System.Windows.Forms.ToolStrip()
    Me.tsbOpen = New System.Windows.Forms.ToolStripButton()
    Me.tsbSave = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbPendingOnly = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.tslFilter = New System.Windows.Forms.ToolStripLabel()
    Me.txtFilter = New System.Windows.Forms.ToolStripTextBox()
    Me.tsbClear = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
    Me.spcMain = New System.Windows.Forms.SplitContainer()
    Me.Dgv = New System.Windows.Forms.DataGridView()
    Me.colEnglish = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTranslation = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.txtRemark = New System.Windows.Forms.TextBox()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.sstMain.SuspendLayout()
    Me.tstMain.SuspendLayout()
    Me.spcMain.Panel1.SuspendLayout()
    Me.spcMain.Panel2.SuspendLayout()
    Me.spcMain.SuspendLayout()
    CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'sstMain
    '
    Me.sstMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslCount})
    Me.sstMain.Location = New System.Drawing.Point(0, 492)
    Me.sstMain.Name = "sstMain"
    Me.sstMain.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
    Me.sstMain.Size = New System.Drawing.Size(798, 23)
    Me.sstMain.TabIndex = 1
    Me.sstMain.Text = "StatusStrip1"
    '
    'tslCount
    '
    Me.tslCount.Name = "tslCount"
    Me.tslCount.Size = New System.Drawing.Size(56, 18)
    Me.tslCount.Text = "0 items"
    '
    'tstMain
    '
    Me.tstMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tstMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.tstMain.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.tstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.tsbSave, Me.ToolStripSeparator1, Me.tsbPendingOnly, Me.ToolStripSeparator2, Me.tslFilter, Me.txtFilter, Me.tsbClear, Me.ToolStripSeparator3, Me.tsbHelp})
    Me.tstMain.Location = New System.Drawing.Point(0, 0)
    Me.tstMain.Name = "tstMain"
    Me.tstMain.Padding = New System.Windows.Forms.Padding(5)
    Me.tstMain.Size = New System.Drawing.Size(798, 37)
    Me.tstMain.TabIndex = 3
    '
    'tsbOpen
    '
    Me.tsbOpen.Image = CType(resources.GetObject("tsbOpen.Image"), System.Drawing.Image)
    Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbOpen.Name = "tsbOpen"
    Me.tsbOpen.Size = New System.Drawing.Size(64, 24)
    Me.tsbOpen.Text = "Open"
    '
    'tsbSave
    '
    Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
    Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSave.Name = "tsbSave"
    Me.tsbSave.Size = New System.Drawing.Size(61, 24)
    Me.tsbSave.Text = "Save"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
    '
    'tsbPendingOnly
    '
    Me.tsbPendingOnly.Image = CType(resources.GetObject("tsbPendingOnly.Image"), System.Drawing.Image)
    Me.tsbPendingOnly.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbPendingOnly.Name = "tsbPendingOnly"
    Me.tsbPendingOnly.Size = New System.Drawing.Size(113, 24)
    Me.tsbPendingOnly.Text = "Pending Only"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
    '
    'tslFilter
    '
    Me.tslFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tslFilter.Name = "tslFilter"
    Me.tslFilter.Size = New System.Drawing.Size(38, 24)
    Me.tslFilter.Text = "&Filter"
    '
    'txtFilter
    '
    Me.txtFilter.TextBox.MinimumSize = New System.Drawing.Size(116, 0)
    Me.txtFilter.Name = "txtFilter"
    Me.txtFilter.Size = New System.Drawing.Size(116, 27)
    '
    'tsbClear
    '
    Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
    Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbClear.Name = "tsbClear"
    Me.tsbClear.Size = New System.Drawing.Size(23, 24)
    Me.tsbClear.ToolTipText = "Remove filter"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
    '
    'tsbHelp
    '
    Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
    Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbHelp.Name = "tsbHelp"
    Me.tsbHelp.Size = New System.Drawing.Size(57, 24)
    Me.tsbHelp.Text = "Help"
    '
    'spcMain
    '
    Me.spcMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.spcMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.spcMain.Location = New System.Drawing.Point(0, 37)
    Me.spcMain.Name = "spcMain"
    Me.spcMain.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'spcMain.Panel1
    '
    Me.spcMain.Panel1.Controls.Add(Me.Dgv)
    '
    'spcMain.Panel2
    '
    Me.spcMain.Panel2.Controls.Add(Me.txtRemark)
    Me.spcMain.Size = New System.Drawing.Size(798, 455)
    Me.spcMain.SplitterDistance = 344
    Me.spcMain.TabIndex = 4
    '
    'Dgv
    '
    Me.Dgv.AllowUserToAddRows = False
    Me.Dgv.AllowUserToDeleteRows = False
    Me.Dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.Dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    Me.Dgv.ColumnHeadersHeight = 28
    Me.Dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEnglish, Me.colTranslation})
    Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Dgv.GridColor = System.Drawing.Color.Gainsboro
    Me.Dgv.Location = New System.Drawing.Point(0, 0)
    Me.Dgv.MultiSelect = False
    Me.Dgv.Name = "Dgv"
    Me.Dgv.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
    Me.Dgv.RowHeadersWidth = 28
    Me.Dgv.RowTemplate.Height = 28
    Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.Dgv.Size = New System.Drawing.Size(798, 344)
    Me.Dgv.TabIndex = 0
    '
    'colEnglish
    '
    DataGridViewCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.colEnglish.DefaultCellStyle = DataGridViewCellStyle
    Me.colEnglish.HeaderText = "English"
    Me.colEnglish.Name = "colEnglish"
    Me.colEnglish.ReadOnly = True
    '
    'colTranslation
    '
    Me.colTranslation.HeaderText = "Translation"
    Me.colTranslation.Name = "colTranslation"
    '
    'txtRemark
    '
    Me.txtRemark.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtRemark.Location = New System.Drawing.Point(0, 0)
    Me.txtRemark.Multiline = True
    Me.txtRemark.Name = "txtRemark"
    Me.txtRemark.Size = New System.Drawing.Size(798, 107)
    Me.txtRemark.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtRemark, "Remarks")
    '
    'Main
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(798, 515)
    Me.Controls.Add(Me.spcMain)
    Me.Controls.Add(Me.tstMain)
    Me.Controls.Add(Me.sstMain)
    Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "Main"
    Me.Text = "Language Editor"
    Me.sstMain.ResumeLayout(False)
    Me.sstMain.PerformLayout()
    Me.tstMain.ResumeLayout(False)
    Me.tstMain.PerformLayout()
    Me.spcMain.Panel1.ResumeLayout(False)
    Me.spcMain.Panel2.ResumeLayout(False)
    Me.spcMain.Panel2.PerformLayout()
    Me.spcMain.ResumeLayout(False)
    CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents sstMain As System.Windows.Forms.StatusStrip
  Friend WithEvents tstMain As System.Windows.Forms.ToolStrip
  Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbPendingOnly As System.Windows.Forms.ToolStripButton
  Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
  Friend WithEvents Dgv As System.Windows.Forms.DataGridView
  Friend WithEvents txtRemark As System.Windows.Forms.TextBox
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tslFilter As System.Windows.Forms.ToolStripLabel
  Friend WithEvents txtFilter As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents tslCount As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents colEnglish As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents colTranslation As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton

End Class
