<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderBrowser
    Inherits System.Windows.Forms.Form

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
        Me.Tlp = New System.Windows.Forms.TableLayoutPanel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Tvw = New System.Windows.Forms.TreeView
        Me.btnNewFolder = New System.Windows.Forms.Button
        Me.Tlp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tlp
        '
        Me.Tlp.ColumnCount = 3
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.Tlp.Controls.Add(Me.btnOK, 2, 1)
        Me.Tlp.Controls.Add(Me.btnCancel, 1, 1)
        Me.Tlp.Controls.Add(Me.Tvw, 0, 0)
        Me.Tlp.Controls.Add(Me.btnNewFolder, 0, 1)
        Me.Tlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tlp.Location = New System.Drawing.Point(4, 4)
        Me.Tlp.Name = "Tlp"
        Me.Tlp.RowCount = 2
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.Tlp.Size = New System.Drawing.Size(359, 384)
        Me.Tlp.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(276, 349)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(190, 349)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Tvw
        '
        Me.Tvw.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Tlp.SetColumnSpan(Me.Tvw, 3)
        Me.Tvw.Location = New System.Drawing.Point(3, 3)
        Me.Tvw.Name = "Tvw"
        Me.Tvw.Size = New System.Drawing.Size(353, 340)
        Me.Tvw.TabIndex = 1
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnNewFolder.AutoSize = True
        Me.btnNewFolder.Location = New System.Drawing.Point(78, 349)
        Me.btnNewFolder.Name = "btnNewFolder"
        Me.btnNewFolder.Size = New System.Drawing.Size(106, 32)
        Me.btnNewFolder.TabIndex = 4
        Me.btnNewFolder.Text = "Neuer Ordner"
        Me.btnNewFolder.UseVisualStyleBackColor = True
        '
        'FolderBrowser
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(367, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.Tlp)
        Me.KeyPreview = True
        Me.Name = "FolderBrowser"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ordner suchen"
        Me.Tlp.ResumeLayout(False)
        Me.Tlp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tlp As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Tvw As System.Windows.Forms.TreeView
    Friend WithEvents btnNewFolder As System.Windows.Forms.Button
End Class
