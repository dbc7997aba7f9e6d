''' <summary>
''' A launcher form: on load it fills two text boxes with Chinese lists of text-processing tasks,
''' and its two buttons open the textTrim and textMatch forms. The help link passes this form's name
''' to showHelp.
''' </summary>
Public Class textTools


    Private Sub textTools_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each item is appended with a leading vbCrLf, so every entry sits on its own line under
        ' the heading.
        Dim xdesc As String = "用于："
        xdesc += vbCrLf & "  (1) 剔除文件头部说明与脚注；"
        xdesc += vbCrLf & "  (2) 删除行或列；"
        xdesc += vbCrLf & "  (3) 修改/添加列标题；"
        xdesc += vbCrLf & "  (4) 更换分隔符；"
        xdesc += vbCrLf & "  (5) 除出单双引号；"
        xdesc += vbCrLf & "  (6) 检查文件行列错位；"
        xdesc += vbCrLf & "  (7) 通过复制粘贴创建文件"
        xdesc += vbCrLf & "  (8) 链接文本文件"
        Me.TextBox1.Text = xdesc

        ' Assigning rather than appending resets the same string before the second list is built.
        xdesc = "用于："
        xdesc += vbCrLf & "  (1) 复制粘贴文本文件"
        xdesc += vbCrLf & "  (2) 删除行或列；"
        xdesc += vbCrLf & "  (3) 修改/添加列标题；"
        xdesc += vbCrLf & "  (4) 按行编号匹配两文件，输出:"
        xdesc += vbCrLf & "     (a) 能匹配的行；或 "
        xdesc += vbCrLf & "     (b) 不能匹配的行；或"
        xdesc += vbCrLf & "     (c) 合并后的列"
        Me.TextBox2.Text = xdesc

    End Sub

    Private Sub btntrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntrim.Click
        textTrim.Show()
        ' Focus after Show moves input to the opened form.
        textTrim.Focus()
    End Sub

    Private Sub btnmatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmatch.Click
        textMatch.Show()
        textMatch.Focus()
    End Sub

    Private Sub lnkfollowme_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkfollowme.LinkClicked
        showHelp(Me.Name.ToString.Trim)
    End Sub


End Class
