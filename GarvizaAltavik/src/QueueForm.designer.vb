Imports System.Windows.Forms
Imports Garviza.Common

Partial Class QueueForm
    Inherits MyForm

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
        Me.typEnded = New Garviza.Common.TypeBox
        Me.labEnded = New System.Windows.Forms.Label
        Me.typResult = New Garviza.Common.TypeBox
        Me.comPriority = New System.Windows.Forms.ComboBox
        Me.labPriority = New System.Windows.Forms.Label
        Me.labResult = New System.Windows.Forms.Label
        Me.typStarted = New Garviza.Common.TypeBox
        Me.tabSources = New System.Windows.Forms.TabPage
        Me.Fgr = New Garviza.Common.FastGrid
        Me.typId = New Garviza.Common.TypeBox
        Me.typIssue = New Garviza.Common.TypeBox
        Me.typSize = New Garviza.Common.TypeBox
        Me.typDescription = New Garviza.Common.TypeBox
        Me.typReceived = New Garviza.Common.TypeBox
        Me.labStarted = New System.Windows.Forms.Label
        Me.labId = New System.Windows.Forms.Label
        Me.labDescription = New System.Windows.Forms.Label
        Me.labExpires = New System.Windows.Forms.Label
        Me.labIssue = New System.Windows.Forms.Label
        Me.labSize = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.labPath = New System.Windows.Forms.Label
        Me.tcoQueue = New System.Windows.Forms.TabControl
        Me.tabMain = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.typPath = New Garviza.Common.TypeBox
        Me.labReceived = New System.Windows.Forms.Label
        Me.labKB1 = New System.Windows.Forms.Label
        Me.btnPath = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.tlpQueue = New System.Windows.Forms.TableLayoutPanel
        Me.tabSources.SuspendLayout()
        Me.tcoQueue.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tlpQueue.SuspendLayout()
        Me.SuspendLayout()
        '
        'typEnded
        '
        Me.typEnded.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typEnded.AutoSelect = True
        Me.typEnded.AutoTrim = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.typEnded, 2)
        Me.typEnded.Enabled = False
        Me.typEnded.Location = New System.Drawing.Point(285, 224)
        Me.typEnded.Name = "typEnded"
        Me.typEnded.ReadOnly = True
        Me.typEnded.Required = False
        Me.typEnded.Size = New System.Drawing.Size(102, 22)
        Me.typEnded.TabIndex = 14
        Me.typEnded.TabStop = False
        Me.ToolTip.SetToolTip(Me.typEnded, "Time the job has ended")
        Me.typEnded.Type = Garviza.Common.TypeBox.Types.DateTime
        Me.typEnded.Value = New Date(CType(0, Long))
        '
        'labEnded
        '
        Me.labEnded.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labEnded.AutoSize = True
        Me.labEnded.Location = New System.Drawing.Point(218, 225)
        Me.labEnded.Name = "labEnded"
        Me.labEnded.Size = New System.Drawing.Size(44, 20)
        Me.labEnded.TabIndex = 13
        Me.labEnded.TabStop = True
        Me.labEnded.Text = "Ended"
        Me.labEnded.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labEnded.UseCompatibleTextRendering = True
        '
        'typResult
        '
        Me.typResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typResult.AutoSelect = True
        Me.typResult.AutoTrim = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.typResult, 6)
        Me.typResult.Enabled = False
        Me.typResult.Location = New System.Drawing.Point(81, 252)
        Me.typResult.Name = "typResult"
        Me.typResult.ReadOnly = True
        Me.typResult.Required = False
        Me.typResult.Size = New System.Drawing.Size(344, 22)
        Me.typResult.TabIndex = 16
        Me.typResult.TabStop = False
        Me.ToolTip.SetToolTip(Me.typResult, "Result of the completed job")
        Me.typResult.Type = Garviza.Common.TypeBox.Types.Text
        Me.typResult.Value = Nothing
        '
        'comPriority
        '
        Me.comPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.comPriority, 2)
        Me.comPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comPriority.Location = New System.Drawing.Point(81, 310)
        Me.comPriority.Name = "comPriority"
        Me.comPriority.Size = New System.Drawing.Size(131, 24)
        Me.comPriority.TabIndex = 21
        Me.ToolTip.SetToolTip(Me.comPriority, "Priority of the job (higher priorities will be favored)")
        '
        'labPriority
        '
        Me.labPriority.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPriority.AutoSize = True
        Me.labPriority.Location = New System.Drawing.Point(3, 312)
        Me.labPriority.Name = "labPriority"
        Me.labPriority.Size = New System.Drawing.Size(47, 20)
        Me.labPriority.TabIndex = 20
        Me.labPriority.TabStop = True
        Me.labPriority.Text = "&Priority"
        Me.labPriority.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labPriority.UseCompatibleTextRendering = True
        '
        'labResult
        '
        Me.labResult.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labResult.AutoSize = True
        Me.labResult.Location = New System.Drawing.Point(3, 253)
        Me.labResult.Name = "labResult"
        Me.labResult.Size = New System.Drawing.Size(43, 20)
        Me.labResult.TabIndex = 15
        Me.labResult.TabStop = True
        Me.labResult.Text = "Result"
        Me.labResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labResult.UseCompatibleTextRendering = True
        '
        'typStarted
        '
        Me.typStarted.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typStarted.AutoSelect = True
        Me.typStarted.AutoTrim = True
        Me.typStarted.Enabled = False
        Me.typStarted.Location = New System.Drawing.Point(81, 224)
        Me.typStarted.Name = "typStarted"
        Me.typStarted.ReadOnly = True
        Me.typStarted.Required = False
        Me.typStarted.Size = New System.Drawing.Size(102, 22)
        Me.typStarted.TabIndex = 12
        Me.typStarted.TabStop = False
        Me.ToolTip.SetToolTip(Me.typStarted, "Time the job has started")
        Me.typStarted.Type = Garviza.Common.TypeBox.Types.DateTime
        Me.typStarted.Value = New Date(CType(0, Long))
        '
        'tabSources
        '
        Me.tabSources.Controls.Add(Me.Fgr)
        Me.tabSources.Location = New System.Drawing.Point(4, 26)
        Me.tabSources.Name = "tabSources"
        Me.tabSources.Padding = New System.Windows.Forms.Padding(6)
        Me.tabSources.Size = New System.Drawing.Size(440, 349)
        Me.tabSources.TabIndex = 1
        Me.tabSources.Text = "Sources"
        Me.tabSources.UseVisualStyleBackColor = True
        '
        'Fgr
        '
        Me.Fgr.CurrentRow = Nothing
        Me.Fgr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Fgr.EmptyText = Nothing
        Me.Fgr.Location = New System.Drawing.Point(6, 6)
        Me.Fgr.Margin = New System.Windows.Forms.Padding(4)
        Me.Fgr.Name = "Fgr"
        Me.Fgr.Size = New System.Drawing.Size(428, 337)
        Me.Fgr.Sortable = False
        Me.Fgr.TabIndex = 1
        Me.Fgr.TopIndex = 0
        '
        'typId
        '
        Me.typId.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typId.AutoSelect = True
        Me.typId.AutoTrim = True
        Me.typId.Enabled = False
        Me.typId.Location = New System.Drawing.Point(81, 3)
        Me.typId.Name = "typId"
        Me.typId.ReadOnly = True
        Me.typId.Required = False
        Me.typId.Size = New System.Drawing.Size(102, 22)
        Me.typId.TabIndex = 2
        Me.typId.TabStop = False
        Me.typId.Text = "0"
        Me.ToolTip.SetToolTip(Me.typId, "Identifier of the job")
        Me.typId.Type = Garviza.Common.TypeBox.Types.Integer
        Me.typId.Value = 0
        '
        'typIssue
        '
        Me.typIssue.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typIssue.AutoSelect = True
        Me.typIssue.AutoTrim = True
        Me.typIssue.Enabled = False
        Me.typIssue.Location = New System.Drawing.Point(81, 168)
        Me.typIssue.Name = "typIssue"
        Me.typIssue.ReadOnly = True
        Me.typIssue.Required = False
        Me.typIssue.Size = New System.Drawing.Size(102, 22)
        Me.typIssue.TabIndex = 6
        Me.typIssue.TabStop = False
        Me.ToolTip.SetToolTip(Me.typIssue, "Issue date when the message was released")
        Me.typIssue.Type = Garviza.Common.TypeBox.Types.Date
        Me.typIssue.Value = New Date(CType(0, Long))
        '
        'typSize
        '
        Me.typSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typSize.AutoSelect = True
        Me.typSize.AutoTrim = True
        Me.typSize.Enabled = False
        Me.typSize.Location = New System.Drawing.Point(81, 196)
        Me.typSize.Name = "typSize"
        Me.typSize.ReadOnly = True
        Me.typSize.Required = False
        Me.typSize.Size = New System.Drawing.Size(102, 22)
        Me.typSize.TabIndex = 8
        Me.typSize.TabStop = False
        Me.typSize.Text = "0"
        Me.ToolTip.SetToolTip(Me.typSize, "Size of the article, if any")
        Me.typSize.Type = Garviza.Common.TypeBox.Types.Integer
        Me.typSize.Value = 0
        '
        'typDescription
        '
        Me.typDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typDescription.AutoSelect = True
        Me.typDescription.AutoTrim = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.typDescription, 6)
        Me.typDescription.Enabled = False
        Me.typDescription.Location = New System.Drawing.Point(81, 31)
        Me.typDescription.Multiline = True
        Me.typDescription.Name = "typDescription"
        Me.typDescription.ReadOnly = True
        Me.typDescription.Required = False
        Me.typDescription.Size = New System.Drawing.Size(344, 131)
        Me.typDescription.TabIndex = 4
        Me.typDescription.TabStop = False
        Me.ToolTip.SetToolTip(Me.typDescription, "Description of the job")
        Me.typDescription.Type = Garviza.Common.TypeBox.Types.Text
        Me.typDescription.Value = Nothing
        '
        'typReceived
        '
        Me.typReceived.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typReceived.AutoSelect = True
        Me.typReceived.AutoTrim = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.typReceived, 2)
        Me.typReceived.Enabled = False
        Me.typReceived.Location = New System.Drawing.Point(285, 196)
        Me.typReceived.Name = "typReceived"
        Me.typReceived.ReadOnly = True
        Me.typReceived.Required = False
        Me.typReceived.Size = New System.Drawing.Size(102, 22)
        Me.typReceived.TabIndex = 10
        Me.typReceived.TabStop = False
        Me.typReceived.Text = "0"
        Me.ToolTip.SetToolTip(Me.typReceived, "Amount of data received by the job")
        Me.typReceived.Type = Garviza.Common.TypeBox.Types.Integer
        Me.typReceived.Value = 0
        '
        'labStarted
        '
        Me.labStarted.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labStarted.AutoSize = True
        Me.labStarted.Location = New System.Drawing.Point(3, 225)
        Me.labStarted.Name = "labStarted"
        Me.labStarted.Size = New System.Drawing.Size(48, 20)
        Me.labStarted.TabIndex = 11
        Me.labStarted.TabStop = True
        Me.labStarted.Text = "Started"
        Me.labStarted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labStarted.UseCompatibleTextRendering = True
        '
        'labId
        '
        Me.labId.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labId.AutoSize = True
        Me.labId.Location = New System.Drawing.Point(3, 4)
        Me.labId.Name = "labId"
        Me.labId.Size = New System.Drawing.Size(16, 20)
        Me.labId.TabIndex = 1
        Me.labId.TabStop = True
        Me.labId.Text = "Id"
        Me.labId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labId.UseCompatibleTextRendering = True
        '
        'labDescription
        '
        Me.labDescription.AutoSize = True
        Me.labDescription.Location = New System.Drawing.Point(3, 28)
        Me.labDescription.Name = "labDescription"
        Me.labDescription.Size = New System.Drawing.Size(72, 20)
        Me.labDescription.TabIndex = 3
        Me.labDescription.TabStop = True
        Me.labDescription.Text = "Description"
        Me.labDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labDescription.UseCompatibleTextRendering = True
        '
        'labExpires
        '
        Me.labExpires.BackColor = System.Drawing.Color.Transparent
        Me.labExpires.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.labExpires.Location = New System.Drawing.Point(264, 144)
        Me.labExpires.Name = "labExpires"
        Me.labExpires.Size = New System.Drawing.Size(160, 21)
        Me.labExpires.TabIndex = 7
        Me.labExpires.TabStop = True
        Me.labExpires.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labIssue
        '
        Me.labIssue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labIssue.AutoSize = True
        Me.labIssue.Location = New System.Drawing.Point(3, 169)
        Me.labIssue.Name = "labIssue"
        Me.labIssue.Size = New System.Drawing.Size(37, 20)
        Me.labIssue.TabIndex = 5
        Me.labIssue.TabStop = True
        Me.labIssue.Text = "Issue"
        Me.labIssue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labIssue.UseCompatibleTextRendering = True
        '
        'labSize
        '
        Me.labSize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labSize.AutoSize = True
        Me.labSize.Location = New System.Drawing.Point(3, 197)
        Me.labSize.Name = "labSize"
        Me.labSize.Size = New System.Drawing.Size(31, 20)
        Me.labSize.TabIndex = 7
        Me.labSize.TabStop = True
        Me.labSize.Text = "Size"
        Me.labSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labSize.UseCompatibleTextRendering = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(253, 388)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.AutoSize = True
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(355, 388)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 98
        Me.btnOk.Text = "OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'labPath
        '
        Me.labPath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPath.AutoSize = True
        Me.labPath.Location = New System.Drawing.Point(3, 282)
        Me.labPath.Name = "labPath"
        Me.labPath.Size = New System.Drawing.Size(32, 20)
        Me.labPath.TabIndex = 17
        Me.labPath.TabStop = True
        Me.labPath.Text = "&Path"
        Me.labPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labPath.UseCompatibleTextRendering = True
        '
        'tcoQueue
        '
        Me.tcoQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpQueue.SetColumnSpan(Me.tcoQueue, 2)
        Me.tcoQueue.Controls.Add(Me.tabMain)
        Me.tcoQueue.Controls.Add(Me.tabSources)
        Me.tcoQueue.HotTrack = True
        Me.tcoQueue.ItemSize = New System.Drawing.Size(42, 22)
        Me.tcoQueue.Location = New System.Drawing.Point(3, 3)
        Me.tcoQueue.Name = "tcoQueue"
        Me.tcoQueue.SelectedIndex = 0
        Me.tcoQueue.Size = New System.Drawing.Size(448, 379)
        Me.tcoQueue.TabIndex = 0
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TableLayoutPanel1)
        Me.tabMain.Controls.Add(Me.labExpires)
        Me.tabMain.Location = New System.Drawing.Point(4, 26)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Windows.Forms.Padding(6)
        Me.tabMain.Size = New System.Drawing.Size(440, 349)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "Main"
        Me.tabMain.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.labId, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.typPath, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.typId, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comPriority, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.labPriority, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.labDescription, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.typDescription, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.labPath, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.labIssue, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.typResult, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.typEnded, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.typReceived, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.labEnded, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.labResult, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.typIssue, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.labReceived, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.labSize, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.typSize, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.labStarted, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.typStarted, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.labKB1, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPath, 6, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 6, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(428, 337)
        Me.TableLayoutPanel1.TabIndex = 22
        '
        'typPath
        '
        Me.typPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typPath.AutoSelect = True
        Me.typPath.AutoTrim = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.typPath, 5)
        Me.typPath.Location = New System.Drawing.Point(81, 281)
        Me.typPath.Name = "typPath"
        Me.typPath.Required = False
        Me.typPath.Size = New System.Drawing.Size(306, 22)
        Me.typPath.TabIndex = 25
        Me.ToolTip.SetToolTip(Me.typPath, "Location where downloaded articles will be saved")
        Me.typPath.Type = Garviza.Common.TypeBox.Types.Text
        Me.typPath.Value = Nothing
        '
        'labReceived
        '
        Me.labReceived.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labReceived.AutoSize = True
        Me.labReceived.Location = New System.Drawing.Point(218, 197)
        Me.labReceived.Name = "labReceived"
        Me.labReceived.Size = New System.Drawing.Size(61, 20)
        Me.labReceived.TabIndex = 9
        Me.labReceived.TabStop = True
        Me.labReceived.Text = "Received"
        Me.labReceived.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labReceived.UseCompatibleTextRendering = True
        '
        'labKB1
        '
        Me.labKB1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labKB1.AutoSize = True
        Me.labKB1.Location = New System.Drawing.Point(189, 197)
        Me.labKB1.Name = "labKB1"
        Me.labKB1.Size = New System.Drawing.Size(23, 20)
        Me.labKB1.TabIndex = 7
        Me.labKB1.TabStop = True
        Me.labKB1.Text = "KB"
        Me.labKB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labKB1.UseCompatibleTextRendering = True
        '
        'btnPath
        '
        Me.btnPath.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnPath.Location = New System.Drawing.Point(393, 280)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(32, 24)
        Me.btnPath.TabIndex = 26
        Me.btnPath.Text = "..."
        Me.ToolTip.SetToolTip(Me.btnPath, "Select a new download location")
        Me.btnPath.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(393, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.TabStop = True
        Me.Label1.Text = "KB"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseCompatibleTextRendering = True
        '
        'tlpQueue
        '
        Me.tlpQueue.BackColor = System.Drawing.Color.Transparent
        Me.tlpQueue.ColumnCount = 2
        Me.tlpQueue.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpQueue.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpQueue.Controls.Add(Me.tcoQueue, 0, 0)
        Me.tlpQueue.Controls.Add(Me.btnOk, 1, 1)
        Me.tlpQueue.Controls.Add(Me.btnCancel, 0, 1)
        Me.tlpQueue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpQueue.Location = New System.Drawing.Point(4, 4)
        Me.tlpQueue.Name = "tlpQueue"
        Me.tlpQueue.RowCount = 2
        Me.tlpQueue.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpQueue.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpQueue.Size = New System.Drawing.Size(454, 423)
        Me.tlpQueue.TabIndex = 0
        '
        'QueueForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(462, 431)
        Me.Controls.Add(Me.tlpQueue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "QueueForm"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Queue"
        Me.tabSources.ResumeLayout(False)
        Me.tcoQueue.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tlpQueue.ResumeLayout(False)
        Me.tlpQueue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents typEnded As Common.TypeBox
    Private WithEvents labEnded As System.Windows.Forms.Label
    Private WithEvents typResult As Common.TypeBox
    Friend WithEvents comPriority As System.Windows.Forms.ComboBox
    Private WithEvents labPriority As System.Windows.Forms.Label
    Private WithEvents labResult As System.Windows.Forms.Label
    Private WithEvents typStarted As Common.TypeBox
    Friend WithEvents tabSources As System.Windows.Forms.TabPage
    Private WithEvents typId As Common.TypeBox
    Friend WithEvents typIssue As Common.TypeBox
    Friend WithEvents typSize As Common.TypeBox
    Private WithEvents typDescription As Common.TypeBox
    Private WithEvents typReceived As Common.TypeBox
    Private WithEvents labStarted As System.Windows.Forms.Label
    Private WithEvents labId As System.Windows.Forms.Label
    Private WithEvents labDescription As System.Windows.Forms.Label
    Friend WithEvents labExpires As System.Windows.Forms.Label
    Friend WithEvents labIssue As System.Windows.Forms.Label
    Friend WithEvents labSize As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents labPath As System.Windows.Forms.Label
    Private WithEvents tcoQueue As System.Windows.Forms.TabControl
    Private WithEvents tabMain As System.Windows.Forms.TabPage
    Private WithEvents labReceived As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents typPath As Common.TypeBox
    Private WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents labKB1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tlpQueue As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Fgr As Common.FastGrid

End Class
