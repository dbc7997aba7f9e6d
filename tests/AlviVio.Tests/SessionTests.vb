'许可之后: 开始运行, 菜单, R 的运行, 会话检查与退出
<Collection("ui")>
Public Class SessionTests

    <Fact>
    Public Sub StartButtonShowsMainFrameWithTheServiceMenusAndLibrary()
        Behind()
        Run(Sub()
                ' menuObj is read by name through GetField; its indexes follow the section order
                ' of Session.Menus.
                Dim menus = GetField(Forms.MainFrame, "menuObj")
                Assert.Equal("项目", menus(0).Text)
                Assert.Equal("S_Me_openproject", menus(0).DropDownItems(1).Name)
                Assert.Equal("工具", menus(3).Text)
                ' p=page0 is the start page MainFrame loads after the start.
                Assert.Contains("p=page0", Forms.MainFrame.wb.Url.ToString)
                Assert.Contains("recodevar", Forms.all_Rfunction.recodevar.Text)
                Assert.Contains("xxPROJNAMExx", Forms.all_Rfunction.projHTML.DocumentText)
                ' wrtRfunc is true once the session's R functions are written; the version test
                ' sets it False and waits for it to come back.
                Assert.True(Forms.a0.wrtRfunc)
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuItemSMeCallsThatMethodOfMainFrame()
        BehindSettled()
        Run(Sub()
                ' DropDownItems is indexed here by item Name, the name half of the
                ' "S_Me_newproject:新建项目" pair.
                Dim item = CType(GetField(Forms.MainFrame, "menuObj")(0).DropDownItems("S_Me_newproject"), ToolStripMenuItem)
                item.PerformClick()
                Assert.True(Forms.a1_newproject.Visible)
                ' Closed again so the dialog is not left open for later tests in the shared "ui"
                ' session.
                Forms.a1_newproject.Close()
            End Sub)
    End Sub

    '起始页 (p=page0) 的链接 "新建项目": 页面标题 createNew 打开新建项目
    <Fact>
    Public Sub StartPageLinkCreateNewOpensTheNewProjectDialog()
        BehindSettled()
        ' The test navigates straight to the URL the link uses; go=createNew is the part that
        ' opens the dialog.
        Run(Sub() Forms.MainFrame.wb.Navigate(Forms.a0.wb3w & "?p=page0&sr=CH&go=createNew"))
        Assert.True(Until(Function() Forms.a1_newproject.Visible), "a1_newproject did not open")
        Run(Sub() Forms.a1_newproject.Close())
    End Sub

    <Fact>
    Public Sub RunRprogramReturnsRsExitCodeWithTheLogBesideTheScript()
        BehindSettled()
        Dim d As String = NewDir("runr")
        File.WriteAllText(Path.Combine(d, "ok.R"), "x <- 6 * 7" & vbLf & "print(x)" & vbLf)
        File.WriteAllText(Path.Combine(d, "bad.R"), "stop(""broken on purpose"")" & vbLf)
        Run(Sub()
                Dim keep As String = Forms.a0.wkpath
                ' wkpath points at the scratch folder only for these two calls and is set back
                ' afterwards.
                Forms.a0.wkpath = d
                ' ok.R prints 6 * 7 and exits with 0; bad.R calls stop() and gives a non-zero
                ' code.
                Assert.Equal(0, Forms.MainFrame.runRprogram(Path.Combine(d, "ok.R"), False))
                Assert.NotEqual(0, Forms.MainFrame.runRprogram(Path.Combine(d, "bad.R"), False))
                Forms.a0.wkpath = keep
            End Sub)
        ' The log lands beside the script with the same name, ok.R giving ok.log, and holds R's
        ' printed "[1] 42".
        Assert.Contains("[1] 42", File.ReadAllText(Path.Combine(d, "ok.log")))
        Assert.Contains("broken on purpose", File.ReadAllText(Path.Combine(d, "bad.log")))
    End Sub

    '会话检查, 上次检查在 31 分钟前: 问服务 (p=chkss), 等到其回复 (lastChkTime 更新)
    Private Shared Sub CheckSessionNow()
        ' 31 minutes back puts the last check past the thirty-minute limit, so ChkSSID sends a
        ' request.
        Dim t0 As Date = Now.AddMinutes(-31)
        Run(Sub()
                Forms.a0.lastChkTime = t0
                Forms.a0.ChkSSID()
            End Sub)
        ' Compared with t0, not Now, because only the reply moves lastChkTime forward.
        Assert.True(Until(Function() Forms.a0.lastChkTime > t0))
    End Sub

    <Fact>
    Public Sub ChkSSIDAsksTheServiceOnlyAfterThirtyMinutesAndKeepsTheSession()
        BehindSettled()
        ' 10 minutes is inside the limit: ChkSSID must leave lastChkTime unchanged and send
        ' nothing.
        Dim t1 As Date = Now.AddMinutes(-10)
        Run(Sub()
                Forms.a0.lastChkTime = t1
                Forms.a0.ChkSSID()
            End Sub)
        ' One second gives a reply time to arrive had a request been sent; lastChkTime still equal
        ' to t1 shows none was.
        Threading.Thread.Sleep(1000)
        Run(Sub() Assert.Equal(t1, Forms.a0.lastChkTime))
        CheckSessionNow()
        Run(Sub()
                ' wbgetDTMG's last URL is the check request, and the reply leaves a0 and MainFrame
                ' in place.
                Assert.Contains("p=chkss", Forms.a0.wbgetDTMG.Url.ToString)
                Assert.False(Forms.a0.IsDisposed)
                Assert.True(Forms.MainFrame.Visible)
            End Sub)
    End Sub

    '开始运行时宣布了新版本: 更新对话框, 取消后照常开始 (条款页的文档在对话框之后仍可写)
    <Fact>
    Public Sub NewerVersionShowsTheUpdateDialogAndCancelGoesOnWithTheStart()
        BehindSettled()
        Dim shown As String = Nothing
        Run(Sub()
                Forms.a0.empowerDate = "2099-12-31"
                ' Only the update dialog is handled: for any other form the hook returns False;
                ' for a0_updateMe it records the text and presses Cancel.
                OnDialog = Function(f)
                               Dim u = TryCast(f, Global.AlviVio.a0_updateMe)
                               If u Is Nothing Then Return False
                               shown = u.txtversion.Text
                               u.Cancel_Button.PerformClick()
                               Return True
                           End Function
                ' Cleared so the wait at the end proves this start wrote the R library again.
                Forms.a0.wrtRfunc = False
                Try
                    CallPriv(Forms.a0, "Btnstart_Click", Forms.a0.btnstart, EventArgs.Empty)
                Finally
                    OnDialog = Nothing
                    Forms.a0.empowerDate = Forms.a0.myVerDate
                End Try
                Assert.False(Forms.a0.IsDisposed)
                Assert.Contains("下载统计分析模块", Forms.a0.wbterm.DocumentText)
            End Sub)
        Assert.Contains("新版本 (产生于 2099-12-31) 已发布", shown)
        Assert.Contains("你要更新到新版本吗？", shown)
        Assert.DoesNotContain("2000-00-00", shown)
        Assert.True(Until(Function() Forms.a0.wrtRfunc AndAlso Forms.MainFrame.Visible), "the session's R library did not come")
    End Sub

    <Fact>
    Public Sub StartWithoutTheRFolderStopsWithAMessageAndFetchesNothing()
        BehindSettled()
        Run(Sub()
                ' Kept so the unchanged URL afterwards proves no request went out, and sasexename
                ' can be restored.
                Dim url = Forms.a0.wbgetDTMG.Url, rterm = Forms.a0.sasexename
                ' R999 names an R folder that is not installed; RdefaultVersion is put back to
                ' R422 right after the click.
                Forms.a0.RdefaultVersion = "R999"
                Messages.Clear()
                CallPriv(Forms.a0, "Btnstart_Click", Forms.a0.btnstart, EventArgs.Empty)
                Forms.a0.RdefaultVersion = "R422"
                Forms.a0.sasexename = rterm
                ' Both messages, in this order, and nothing else.
                Assert.Equal({"R not installed correctly!", "R not installed successfully!"}, Messages.ToArray())
                Assert.Equal(url, Forms.a0.wbgetDTMG.Url)
            End Sub)
    End Sub

    <Fact>
    Public Sub FirstRunOffersRPackagesAndRunsTheInstallBatchThroughTheShell()
        BehindSettled()
        ' RecordShell gives the path of the record log; StopRecordShell in Finally ends recording
        ' even when the wait times out.
        Dim log As String = RecordShell("installpkgs")
        Try
            Run(Sub()
                    ' newinstall 1 is the first-run state in which getDTMG offers the R packages;
                    ' the queued OK accepts.
                    Forms.a0.newinstall = 1
                    Messages.Clear()
                    Answers.Enqueue(DialogResult.OK)
                    Global.AlviVio.allsubs.getDTMG()
                End Sub)
            ' Waits up to 60 for the record to show a "rc " line, the batch's finish.
            Assert.True(Until(Function() ReadLog(log).Contains("rc "), 60), "the install batch did not run: " & ReadLog(log))
        Finally
            StopRecordShell(log)
        End Try
        Assert.Equal({"Install all R packages now?"}, Messages.ToArray())
        '只问一次: 之后的会话检查 (p=chkss) 的回复不再问
        CheckSessionNow()
        ' Still a single question after another reply, so the offer is made once.
        Assert.Equal({"Install all R packages now?"}, Messages.ToArray())
        Dim msd As String = [Get](Function() Forms.a0.msdpath)
        Assert.Equal("source(""http://127.0.0.1:8631/alvivio/R/R422/installPackages.R"")", File.ReadAllText(Path.Combine(msd, "installPackage.R")).Trim())
        ' The batch runs Rscript from msdpath\R422\bin\x64, the version and bitness set in
        ' Session.Behind.
        Assert.Equal(msd & "\R422\bin\x64\Rscript " & msd & "\installPackage.R", File.ReadAllText(Path.Combine(msd, "installPackages.bat")).Trim())
        Dim rec As String = ReadLog(log)
        Assert.Contains("open " & msd & "\installPackages.bat", rec)
        ' The script name must appear after the "open" entry, that is in what the batch ran.
        Assert.Contains("installPackages.R", rec.Substring(rec.IndexOf("open ")))
        Assert.DoesNotContain("rc 0", rec)
    End Sub

    '关闭 MainFrame: 改过的项目问是否保存, No 不保存, 向服务注销 (p=logout), 其回复使 a0 关闭; 测试拦下这次关闭, 以便其余测试继续用这个会话
    <Fact>
    Public Sub ClosingMainFrameWithNoLogsOutAndA0Closes()
        Project.Open()
        ' The ini bytes are compared at the end to prove that answering No wrote nothing.
        Dim before = File.ReadAllBytes(Project.Ini)
        Dim closing As String = Nothing
        ' The handler records the login browser's URL at the moment a0 starts closing and cancels
        ' the close, so a0 stays for the other tests.
        Dim keep As FormClosingEventHandler = Sub(s, e)
                                                  closing = Forms.a0.wblogin.Url.ToString
                                                  e.Cancel = True
                                              End Sub
        Run(Sub()
                AddHandler Forms.a0.FormClosing, keep
                ' Changing the description marks the project as changed, which brings the save
                ' question.
                Forms.MainFrame.txtprojdesp.Text = "Changed"
                Messages.Clear()
                Answers.Enqueue(DialogResult.No)
                Forms.MainFrame.Close()
            End Sub)
        Try
            Assert.True(Until(Function() closing IsNot Nothing), "a0 did not close on the logout reply")
        Finally
            ' Removed in Finally, on the UI thread, even when the wait fails.
            Run(Sub() RemoveHandler Forms.a0.FormClosing, keep)
        End Try
        Assert.Equal({"你要保存项目吗？"}, Messages.ToArray())
        Assert.Contains("p=logout", closing)
        Assert.Equal(before, File.ReadAllBytes(Project.Ini))
    End Sub
End Class
