<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PositionBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tlp = New System.Windows.Forms.TableLayoutPanel
        Me.labPosition = New System.Windows.Forms.Label
        Me.labDuration = New System.Windows.Forms.Label
        Me.labBar = New System.Windows.Forms.Label
        Me.Tlp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tlp
        '
        Me.Tlp.ColumnCount = 3
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.Tlp.Controls.Add(Me.labPosition, 0, 0)
        Me.Tlp.Controls.Add(Me.labDuration, 2, 0)
        Me.Tlp.Controls.Add(Me.labBar, 1, 0)
        Me.Tlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tlp.Location = New System.Drawing.Point(0, 0)
        Me.Tlp.Name = "Tlp"
        Me.Tlp.RowCount = 1
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.Size = New System.Drawing.Size(256, 24)
        Me.Tlp.TabIndex = 0
        '
        'labPosition
        '
        Me.labPosition.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.labPosition.AutoSize = True
        Me.labPosition.Location = New System.Drawing.Point(3, 3)
        Me.labPosition.Name = "labPosition"
        Me.labPosition.Size = New System.Drawing.Size(36, 17)
        Me.labPosition.TabIndex = 0
        Me.labPosition.Text = "0:00"
        '
        'labDuration
        '
        Me.labDuration.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.labDuration.AutoSize = True
        Me.labDuration.Location = New System.Drawing.Point(217, 3)
        Me.labDuration.Name = "labDuration"
        Me.labDuration.Size = New System.Drawing.Size(36, 17)
        Me.labDuration.TabIndex = 0
        Me.labDuration.Text = "0:00"
        '
        'labBar
        '
        Me.labBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.labBar.BackColor = System.Drawing.Color.White
        Me.labBar.ForeColor = System.Drawing.Color.DimGray
        Me.labBar.Location = New System.Drawing.Point(45, 0)
        Me.labBar.Name = "labBar"
        Me.labBar.Size = New System.Drawing.Size(166, 24)
        Me.labBar.TabIndex = 0
        '
        'PositionBar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Tlp)
        Me.Name = "PositionBar"
        Me.Size = New System.Drawing.Size(256, 24)
        Me.Tlp.ResumeLayout(False)
        Me.Tlp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents labBar As System.Windows.Forms.Label
    Private WithEvents Tlp As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labPosition As System.Windows.Forms.Label
    Private WithEvents labDuration As System.Windows.Forms.Label
End Class
