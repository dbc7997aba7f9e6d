''' <summary>
''' When the user closes this form, it is only hidden, and dstvw is placed back into a main-window
''' panel.
''' </summary>
Public Class view_list

    '关闭时只隐藏, 数据分布列表回到主窗口
    Private Sub view_list_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
            MainFrame.SplitContainer2.Panel2.Controls.Add(MainFrame.dstvw)
        End If
    End Sub
End Class
