''' <summary>
''' A settings dialog that shows the build date and a web page, edits the PDF width and height, and
''' chooses which installed R version and bit folder to use. Every choice is stored in fields of a0,
''' which other code reads. A version is kept as "R" plus its digits, and is accepted only when the
''' folder msdpath\R&lt;digits&gt;\bin\&lt;bit&gt; exists. Double-clicking the install box deletes
''' that version's folder, downloads its zip and closes a0.
''' </summary>
Public Class aboutme
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim p As String

        p = pdfwd.Text
        ' Text that is not numeric leaves the stored value unchanged.
        If IsNumeric(p) Then a0.pdfwd = p

        p = pdfht.Text
        If IsNumeric(p) Then a0.pdfht = p
        ' For example, version "3.6.1" and bit "x64" give msdpath\R361\bin\x64.
        Dim f = a0.msdpath & "\R" & Trim(txtRver.Text.Replace(".", "")) & "\bin\" & Trim(txtosbit.Text)
        If Not IO.Directory.Exists(f) Then
            MsgBox(f & " 不存在, 需要重新安装 R")
        Else
            a0.RdefaultVersion = "R" & Trim(txtRver.Text.Replace(".", ""))
            a0.osbitstr = txtosbit.Text

            ' The package list is downloaded only when its file for this version is absent.
            If Not IO.File.Exists(a0.msdpath & "\" & "xfidPackages" &
                a0.RdefaultVersion & ".txt") Then allsubs.downloadfiles(a0.RSourcePath &
                    a0.RdefaultVersion & "/" & "xfidPackages" & a0.RdefaultVersion & ".txt",
                        "", 0, 1, 1)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()
        End If
    End Sub
    Private Sub aboutme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        wb.Navigate(a0.wb3w & "?m=aboutRCH")
        lblversion.Text = "此版本生成于 " & a0.myVerDate
        pdfwd.Text = a0.pdfwd
        pdfht.Text = a0.pdfht

        ' This reverses the dot removal, so "R361" shows as "3.6.1". Only characters 2 to 4 are
        ' read.
        Dim r3 = Mid(a0.RdefaultVersion, 2, 1) & "." & Mid(a0.RdefaultVersion, 3, 1) & "." & Mid(a0.RdefaultVersion, 4, 1)
        txtRver.Text = r3
        txtosbit.Text = a0.osbitstr
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        MsgBox(a0.wb3w)
    End Sub

    Private Sub txtRinstall_Click(sender As Object, e As EventArgs) Handles txtRinstall.DoubleClick
        Dim msgbtn As Integer = MsgBox("确定要重新安装 R 吗?", 4, "重新安装　R")
        If msgbtn = vbYes Then
            a0.RdefaultVersion = "R" & Trim(txtRver.Text.Replace(".", ""))
            Dim fp = a0.msdpath & "\" & a0.RdefaultVersion
            Dim fzip = a0.RSourcePath & a0.RdefaultVersion & "/" & a0.RdefaultVersion & ".zip"
            ' The old install is deleted with all its subfolders before the zip is fetched.
            If IO.Directory.Exists(fp) Then IO.Directory.Delete(fp, True)
            downloadfiles(fzip, "", 1, 1, 1)
            MsgBox("请重新启动易侕统计软件！")
            a1_openproject.writemsd()
            a0.Close()
        End If
    End Sub

    Private Sub txtRver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRver.SelectedIndexChanged
        ' This checks the stored osbitstr, not the bit box, and changes the version only when the
        ' folder exists.
        Dim ff = a0.msdpath & "\R" & Trim(txtRver.Text.Replace(".", "")) & "\bin\" & a0.osbitstr
        If Not IO.Directory.Exists(ff) Then
            MsgBox(ff & " 不存在, 需要重新安装 R")
        Else
            a0.RdefaultVersion = "R" & Trim(txtRver.Text.Replace(".", ""))
        End If

    End Sub

    Private Sub txtosbit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtosbit.SelectedIndexChanged
        ' This checks against the current RdefaultVersion.
        Dim ff = a0.msdpath & "\" & a0.RdefaultVersion & "\bin\" & Trim(txtosbit.Text)
        If Not IO.Directory.Exists(ff) Then
            MsgBox(ff & " 不存在, 需要重新安装 R")
        Else
            a0.osbitstr = Trim(txtosbit.Text)
        End If
    End Sub
End Class
