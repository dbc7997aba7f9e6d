''' <summary>
''' Checks the upper-cased name and the expression, then stores the new variable as one
''' NUL-separated record at the next a0.vtxt index and adds that row to the main variable view
''' before closing.
''' </summary>
Public Class var_derive

    '用 R 表达式产生新变量: 记录 vtxt, 加入变量列表
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim newVnm As String = txtname.Text.Trim.ToUpper
        ' Line breaks become spaces, so a multi-line expression is stored on one line.
        Dim expr As String = txtexpr.Text.Replace(vbCrLf, " ").Replace(vbLf, " ").Trim
        If Not IsValidPName(newVnm) Or IsVNameExist(newVnm) Then
            MsgBox("变量名无效或已存在，请重命名！")
            Exit Sub
        End If
        If expr = "" Then
            MsgBox("请输入 R 表达式！")
            Exit Sub
        End If
        Dim vlab As String = txtlabel.Text.Trim
        If vlab = "" Then vlab = newVnm
        a0.nnv = a0.nnv + 1
        ' The fourth field is the assignment: for example, "bmi" with "w/h^2" gives "BMI<- w/h^2".
        a0.vtxt(a0.nnv) = newVnm & vbNullChar & "0" & vbNullChar & "" & vbNullChar & newVnm & "<- " & expr
        a0.vtxt(a0.nnv) = a0.vtxt(a0.nnv) & vbNullChar & vlab & vbNullChar & ""
        MainFrame.varvw.addNewVariable(a0.nnv, True)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
