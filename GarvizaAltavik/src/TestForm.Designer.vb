<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestForm
    Inherits Garviza.Altavik.MyForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.labServer = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.icoAccount = New Garviza.Common.ImageCombo
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.labStatus = New System.Windows.Forms.Label
        Me.typState = New Garviza.Common.TypeBox
        Me.Fgr = New Garviza.Common.FastGrid
        Me.icoServer = New Garviza.Altavik.ServerCombo
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(394, 4)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(96, 32)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "&Start"
        Me.btnStart.UseCompatibleTextRendering = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClose.Location = New System.Drawing.Point(292, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseCompatibleTextRendering = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.labServer, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.icoAccount, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.labStatus, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.typState, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Fgr, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.icoServer, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(493, 448)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'labServer
        '
        Me.labServer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labServer.AutoSize = True
        Me.labServer.Location = New System.Drawing.Point(3, 5)
        Me.labServer.Name = "labServer"
        Me.labServer.Size = New System.Drawing.Size(44, 20)
        Me.labServer.TabIndex = 1
        Me.labServer.TabStop = True
        Me.labServer.Text = "&Server"
        Me.labServer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labServer.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(283, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 20)
        Me.Label1.TabIndex = 33
        Me.Label1.TabStop = True
        Me.Label1.Text = "&Account"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseCompatibleTextRendering = True
        '
        'icoAccount
        '
        Me.icoAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.icoAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icoAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoAccount.FormattingEnabled = True
        Me.icoAccount.ImageList = Nothing
        Me.icoAccount.ItemHeight = 19
        Me.icoAccount.Location = New System.Drawing.Point(342, 3)
        Me.icoAccount.Name = "icoAccount"
        Me.icoAccount.Size = New System.Drawing.Size(148, 25)
        Me.icoAccount.Sorted = True
        Me.icoAccount.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.icoAccount, "Select the account you want to test")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 4)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.btnStart, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnClose, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 408)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(493, 40)
        Me.TableLayoutPanel2.TabIndex = 8
        '
        'labStatus
        '
        Me.labStatus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labStatus.AutoSize = True
        Me.labStatus.Location = New System.Drawing.Point(3, 384)
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(36, 20)
        Me.labStatus.TabIndex = 6
        Me.labStatus.TabStop = True
        Me.labStatus.Text = "State"
        Me.labStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labStatus.UseCompatibleTextRendering = True
        '
        'typState
        '
        Me.typState.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typState.AutoSelect = True
        Me.typState.AutoTrim = True
        Me.typState.BackColor = System.Drawing.SystemColors.Info
        Me.TableLayoutPanel1.SetColumnSpan(Me.typState, 3)
        Me.typState.Enabled = False
        Me.typState.Location = New System.Drawing.Point(53, 383)
        Me.typState.Name = "typState"
        Me.typState.Required = False
        Me.typState.Size = New System.Drawing.Size(437, 22)
        Me.typState.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.typState, "Current status of the test")
        Me.typState.Type = Garviza.Common.TypeBox.Types.String
        Me.typState.Value = Nothing
        '
        'Fgr
        '
        Me.Fgr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fgr.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.TableLayoutPanel1.SetColumnSpan(Me.Fgr, 4)
        Me.Fgr.CurrentRow = Nothing
        Me.Fgr.EmptyText = Nothing
        Me.Fgr.Location = New System.Drawing.Point(4, 35)
        Me.Fgr.Margin = New System.Windows.Forms.Padding(4)
        Me.Fgr.Name = "Fgr"
        Me.Fgr.Size = New System.Drawing.Size(485, 341)
        Me.Fgr.TabIndex = 5
        Me.Fgr.TopIndex = 0
        '
        'icoServer
        '
        Me.icoServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.icoServer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icoServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoServer.ItemHeight = 19
        Me.icoServer.Location = New System.Drawing.Point(53, 3)
        Me.icoServer.Name = "icoServer"
        Me.icoServer.Size = New System.Drawing.Size(224, 25)
        Me.icoServer.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.icoServer, "Select the server you want to test")
        '
        'TestForm
        '
        Me.AcceptButton = Me.btnStart
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(499, 454)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "TestForm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Test"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnStart As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labServer As System.Windows.Forms.Label
    Private WithEvents typState As Garviza.Common.TypeBox
    Private WithEvents labStatus As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Fgr As Garviza.Common.FastGrid
    Friend WithEvents icoAccount As Garviza.Common.ImageCombo
    Friend WithEvents icoServer As Garviza.Altavik.ServerCombo
End Class
