Partial Class SpeedBar
    Inherits ThemedControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'SpeedBar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Name = "SpeedBar"
        Me.Size = New System.Drawing.Size(338, 80)
        Me.ResumeLayout(False)

    End Sub
End Class
