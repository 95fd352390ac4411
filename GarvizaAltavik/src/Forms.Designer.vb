Imports Garviza.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RulesShowForm
  Inherits MyForm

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
    Me.btnClose = New System.Windows.Forms.Button
    Me.tlpIdentity = New System.Windows.Forms.TableLayoutPanel
    Me.Fgr = New Garviza.Common.FastGrid
    Me.tslCount = New System.Windows.Forms.Label
    Me.proProgress = New System.Windows.Forms.ProgressBar
    Me.tlpIdentity.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnClose.Location = New System.Drawing.Point(677, 371)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(96, 32)
    Me.btnClose.TabIndex = 4
    Me.btnClose.Text = "Close"
    Me.btnClose.UseCompatibleTextRendering = True
    '
    'tlpIdentity
    '
    Me.tlpIdentity.BackColor = System.Drawing.Color.Transparent
    Me.tlpIdentity.ColumnCount = 3
    Me.tlpIdentity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
    Me.tlpIdentity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tlpIdentity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
    Me.tlpIdentity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.tlpIdentity.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.tlpIdentity.Controls.Add(Me.Fgr, 0, 0)
    Me.tlpIdentity.Controls.Add(Me.btnClose, 2, 1)
    Me.tlpIdentity.Controls.Add(Me.tslCount, 0, 1)
    Me.tlpIdentity.Controls.Add(Me.proProgress, 1, 1)
    Me.tlpIdentity.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tlpIdentity.Location = New System.Drawing.Point(4, 4)
    Me.tlpIdentity.Name = "tlpIdentity"
    Me.tlpIdentity.RowCount = 2
    Me.tlpIdentity.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpIdentity.RowStyles.Add(New System.Windows.Forms.RowStyle)
    Me.tlpIdentity.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.tlpIdentity.Size = New System.Drawing.Size(776, 406)
    Me.tlpIdentity.TabIndex = 0
    '
    'Fgr
    '
    Me.Fgr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
          Or System.Windows.Forms.AnchorStyles.Left) _
          Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.tlpIdentity.SetColumnSpan(Me.Fgr, 3)
    Me.Fgr.CurrentRow = Nothing
    Me.Fgr.EmptyText = Nothing
    Me.Fgr.GridStyle = Garviza.Common.FastGrid.GridStyles.StyleLine
    Me.Fgr.Location = New System.Drawing.Point(2, 2)
    Me.Fgr.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.Fgr.Name = "Fgr"
    Me.Fgr.Size = New System.Drawing.Size(772, 364)
    Me.Fgr.TabIndex = 1
    Me.Fgr.TopIndex = 0
    '
    'tslCount
    '
    Me.tslCount.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.tslCount.AutoSize = True
    Me.tslCount.Location = New System.Drawing.Point(3, 380)
    Me.tslCount.Name = "tslCount"
    Me.tslCount.Size = New System.Drawing.Size(0, 13)
    Me.tslCount.TabIndex = 2
    '
    'proProgress
    '
    Me.proProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.proProgress.Location = New System.Drawing.Point(9, 376)
    Me.proProgress.Name = "proProgress"
    Me.proProgress.Size = New System.Drawing.Size(662, 22)
    Me.proProgress.TabIndex = 3
    '
    'RulesShowForm
    '
    Me.AcceptButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(784, 414)
    Me.Controls.Add(Me.tlpIdentity)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.Name = "RulesShowForm"
    Me.Padding = New System.Windows.Forms.Padding(4)
    Me.Text = "Matching Headers"
    Me.tlpIdentity.ResumeLayout(False)
    Me.tlpIdentity.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents tlpIdentity As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Fgr As Garviza.Common.FastGrid
  Friend WithEvents tslCount As System.Windows.Forms.Label
  Friend WithEvents proProgress As System.Windows.Forms.ProgressBar
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectByIconForm
  Inherits MyForm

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
    Me.Tst = New System.Windows.Forms.ToolStrip()
    Me.SuspendLayout()
    '
    'Tst
    '
    Me.Tst.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.Tst.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.Tst.Location = New System.Drawing.Point(0, 0)
    Me.Tst.Name = "Tst"
    Me.Tst.Padding = New System.Windows.Forms.Padding(4)
    Me.Tst.Size = New System.Drawing.Size(483, 25)
    Me.Tst.TabIndex = 2
    '
    'SelectByIconForm
    '
    Me.ClientSize = New System.Drawing.Size(483, 35)
    Me.Controls.Add(Me.Tst)
    Me.KeyPreview = True
    Me.Name = "SelectByIconForm"
    Me.Text = "Select By Icon"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Tst As System.Windows.Forms.ToolStrip

End Class
