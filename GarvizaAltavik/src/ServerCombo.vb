' Fills the combo with one entry per server, in the order of DB.Server.Sorted. Servers where
' IsFailed is true get the failed-server icon, and disabled-priority servers are drawn in the
' configured disabled color.
Option Compare Text

Imports System.Windows.Forms
Imports Garviza.Common

Partial Public Class ServerCombo : Inherits Garviza.Common.ImageCombo

    Public Sub New()
        InitializeComponent()

        ' The ImageIndex values set below index into this shared list.
        Me.ImageList = Icons.ImageList

        Dim item As ImageComboItem
        For Each server As ServerItem In DB.Server.Sorted
            item = New ImageComboItem(server.Host)
            If server.IsFailed Then
                item.ImageIndex = Icons.Type.ServerFailed
            Else
                item.ImageIndex = Icons.Type.Server
            End If
            If server.Priority = Priorities.Disabled Then
                item.ForeColor = Setting.Options.Appearance.Colors.DisabledItems
            End If
            Items.Add(item)
        Next server
    End Sub

End Class
