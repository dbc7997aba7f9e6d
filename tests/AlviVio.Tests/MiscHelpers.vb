Imports System.Diagnostics
'会话、网页、文本工具等测试的辅助: 记录经 xdg-open 打开的目标, 回答输入框与文件对话框, 用 R 造测试数据
Friend Module MiscHelpers

    '在 PATH 前放一个记录用的 xdg-open: 记下目标, 交给原来的 xdg-open 替身 (其 stderr 也记下), 再记下退出码
    Public Function RecordShell(name As String) As String
        ' The real xdg-open is looked up before PATH is changed, so the wrapper forwards to it and
        ' never to itself; First throws when none is on PATH.
        Dim real As String = Environment.GetEnvironmentVariable("PATH").Split(":"c).
            Select(Function(d) Path.Combine(d, "xdg-open")).First(Function(f) File.Exists(f))
        Dim d0 As String = NewDir(name & "-shell")
        Dim log As String = Path.Combine(d0, "shell.log")
        ' The script logs the first argument, runs the found xdg-open with all arguments, appends
        ' its stderr, then logs and returns the same exit code, so callers see the same result.
        File.WriteAllText(Path.Combine(d0, "xdg-open"), "#!/bin/sh" & vbLf &
            "printf 'open %s\n' ""$1"" >> '" & log & "'" & vbLf &
            "'" & real & "' ""$@"" 2>> '" & log & "'; rc=$?" & vbLf &
            "echo ""rc $rc"" >> '" & log & "'" & vbLf & "exit $rc" & vbLf)
        ' WriteAllText leaves the file non-executable, and a PATH lookup skips such files.
        Process.Start("chmod", "+x """ & Path.Combine(d0, "xdg-open") & """").WaitForExit()
        ' Prepending puts the wrapper ahead of the real one for any process started from now on.
        Environment.SetEnvironmentVariable("PATH", d0 & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return log
    End Function

    Public Sub StopRecordShell(log As String)
        Dim d0 As String = Path.GetDirectoryName(log) & ":"
        ' Removes exactly the "folder:" prefix that RecordShell added.
        Environment.SetEnvironmentVariable("PATH", Environment.GetEnvironmentVariable("PATH").Replace(d0, ""))
    End Sub

    Public Function ReadLog(log As String) As String
        ' Until the wrapper first runs, the log does not exist and the text is empty.
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    '下一个输入框 (InputBox) 填入 text 并按 OK
    Public Sub AnswerInput(text As String)
        OnDialog = Function(f)
                       f.Controls.OfType(Of TextBox)().First().Text = text
                       f.DialogResult = DialogResult.OK
                       ' Resetting OnDialog inside the handler limits it to one dialog, so a later
                       ' dialog is not answered with the same text.
                       OnDialog = Nothing
                       Return True
                   End Function
    End Sub

    '下一个文件对话框 (dlg) 填入文件名并按 "打开/保存"
    Public Sub AnswerFile(dlg As FileDialog, fname As String)
        OnDialog = Function(f)
                       ' Reads private fields of this FileDialog instance by reflection, so the
                       ' handler can fill in the name box and press its button.
                       Dim fd = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)
                       CType(fd("fileNameComboBox"), ComboBox).Text = fname
                       CType(fd("openSaveButton"), Button).PerformClick()
                       OnDialog = Nothing
                       Return True
                   End Function
    End Sub

    '许可之后 (Session.Behind), 再等首次运行的问题框 (是否安装 R 包) 答完, 以免它落在测试的消息与回答里
    Public Sub BehindSettled()
        Behind()
        ' Waits until no message box form is visible, so the first-run question box has been
        ' answered.
        Assert.True(Until(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")))
        '没有问题框时, Behind 为它留下的回答 (Cancel) 已无用
        Answers.Clear()
    End Sub

    '用 Rscript 执行一段 R 代码 (造测试数据)
    Public Sub Rscript(code As String)
        ' Inner double quotes are escaped with backslashes, so the R code reaches Rscript as a
        ' single -e argument; a non-zero exit fails the test.
        Dim p = Process.Start(New ProcessStartInfo("Rscript", "-e """ & code.Replace("""", "\""") & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub
End Module
