'网页与设置: 服务页 (webshow, W_ 菜单), 默认浏览器 (D_ 菜单, 帮助), 设置 (aboutme), 在 R 中写自己的代码 (openR)
<Collection("ui")>
Public Class WebPagesTests

    'MainFrame 按 a0.addMenu 建的菜单项
    Private Shared Function MenuItem(name As String) As ToolStripMenuItem
        ' Walks the top-level menus kept in MainFrame's private field menuObj and returns the
        ' first one whose drop-down holds a child keyed by name. A missing or renamed item throws
        ' here with its name, so the failure points at the menu rather than at a later null
        ' reference.
        For Each m As ToolStripMenuItem In GetField(Forms.MainFrame, "menuObj")
            If m.DropDownItems.ContainsKey(name) Then Return m.DropDownItems(name)
        Next
        Throw New Exception("no menu item " & name)
    End Function

    <Fact>
    Public Sub WMenuOpensTheServicePageInWebshow()
        BehindSettled()
        Run(Sub() MenuItem("W_page1").PerformClick())
        ' Navigation is asynchronous and Url is set before the document arrives, so the test polls
        ' until the page body also shows the page1 heading.
        Assert.True(Until(Function() Forms.webshow.WebBrowser1.Url IsNot Nothing AndAlso Forms.webshow.WebBrowser1.DocumentText.Contains("<h2>page1</h2>")))
        Run(Sub()
                Assert.True(Forms.webshow.Visible)
                ' The query carries p and sr=CH, then an ss parameter whose value is not checked,
                ' so only the prefix up to "ss=" is matched.
                Assert.Contains("?p=page1&sr=CH&ss=", Forms.webshow.WebBrowser1.Url.ToString)
                ' The address box shows the bare service address wb3w, not the full query URL.
                Assert.Equal(Forms.a0.wb3w, Forms.webshow.txtAddress.Text)
                Forms.webshow.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DMenuAndHelpGoToTheDefaultBrowser()
        BehindSettled()
        ' Shell launches are recorded into the returned log path from here until StopRecordShell
        ' in the Finally block, which runs even when an assertion fails.
        Dim log As String = RecordShell("dmenu")
        Try
            Run(Sub()
                    MenuItem("D_page2").PerformClick()
                    Forms.textTools.Show()
                    CallPriv(Forms.textTools, "lnkfollowme_LinkClicked", Nothing, Nothing)
                    Forms.textTools.Close()
                End Sub)
            ' Two "rc 0" entries are expected, one for the D_ menu and one for the help link.
            ' Counting them keeps the test from reading the log before both launches have
            ' finished.
            Assert.True(Until(Function() System.Text.RegularExpressions.Regex.Matches(ReadLog(log), "rc 0").Count = 2), ReadLog(log))
        Finally
            StopRecordShell(log)
        End Try
        Dim wb3w As String = [Get](Function() Forms.a0.wb3w)
        Dim rec As String = ReadLog(log)
        Assert.Contains("open " & wb3w & "?p=page2&sr=CH&ss=", rec)
        ' The help link orders the query differently from the menu (sr before p) and adds
        ' m=textTools for the form it came from.
        Assert.Contains("open " & wb3w & "?sr=CH&p=manuals&m=textTools&ss=", rec)
        Assert.Contains("xdg-open stand-in: not opened: " & wb3w & "?p=page2", rec)
    End Sub

    <Fact>
    Public Sub OMenuOpensSettingsAndOkSavesThemOnlyWhenTheRFolderExists()
        BehindSettled()
        Dim msd As String = [Get](Function() Forms.a0.msdpath)
        ' The file is deleted first, so its existence at the end can only come from the second OK.
        Dim xfid As String = Path.Combine(msd, "xfidPackagesR422.txt")
        If File.Exists(xfid) Then File.Delete(xfid)
        Dim shown As String() = Nothing
        Dim result As DialogResult
        Run(Sub()
                Messages.Clear()
                OnDialog = Function(f)
                               Dim a = TryCast(f, Global.AlviVio.aboutme)
                               If a Is Nothing Then Return False
                               shown = {a.pdfwd.Text, a.pdfht.Text, a.txtRver.Text, a.txtosbit.Text}
                               ' The first OK uses version 3.9.9, which maps to folder R399. That
                               ' folder has no bin\x64, so the message asserted below is produced.
                               ' The non-numeric height "five" leaves pdfht at its previous value
                               ' of 6, while the width 8 is taken.
                               a.pdfwd.Text = "8"
                               a.pdfht.Text = "five"
                               a.txtRver.Text = "3.9.9"
                               a.OK_Button.PerformClick()
                               ' The second OK uses 4.2.2, whose folder exists, so RdefaultVersion
                               ' becomes "R422" and xfidPackagesR422.txt is written.
                               a.txtRver.Text = "4.2.2"
                               a.OK_Button.PerformClick()
                               ' The result is captured inside the hook because the dialog is gone
                               ' once PerformClick returns.
                               result = a.DialogResult
                               Return True
                           End Function
                MenuItem("O_aboutme").PerformClick()
                OnDialog = Nothing
                Assert.Equal(8, Forms.a0.pdfwd)
                Assert.Equal(6, Forms.a0.pdfht)
                Assert.Equal("R422", Forms.a0.RdefaultVersion)
                ' pdfwd is shared state, so it is put back to 6 for later tests.
                Forms.a0.pdfwd = 6
            End Sub)
        Assert.Equal({"6", "6", "4.2.2", "x64"}, shown)
        Assert.Equal(DialogResult.OK, result)
        ' Messages.Last is the error from the first OK, built as msdpath plus "\R399\bin\x64".
        Assert.Equal(msd & "\R399\bin\x64 不存在, 需要重新安装 R", Messages.Last)
        Assert.True(File.Exists(xfid))
    End Sub

    <Fact>
    Public Sub OpenRWritesMyCodeAndRprofileThenRguiRunsIt()
        BehindSettled()
        Dim d As String = NewDir("openr")
        ' Saves a three-row data frame with column A = 1, 2, 3, which the generated mycode.R must
        ' load.
        Rscript("LanveRenR <- data.frame(A = 1:3); save(LanveRenR, file = '" & d & "/d.Rdata')")
        Dim msd As String = [Get](Function() Forms.a0.msdpath)
        ' These a0 fields are global and are overwritten below, so they are kept and restored in
        ' the Finally block.
        Dim keep As Object() = [Get](Function() New Object() {Forms.a0.wkpath, Forms.a0.ssdpath, Forms.a0.ssdname, Forms.a0.projname, Forms.a0.nv, Forms.a0.nnv, Forms.a0.vtxt(2)})
        Dim lst As String = Path.Combine(d, "datastep", "p_datastep.lst")
        Try
            Run(Sub()
                    With Forms.a0
                        .wkpath = d
                        .ssdpath = d
                        .ssdname = "d.txt"
                        .projname = "p"
                        .nv = 1
                        .nnv = 2
                        ' The vtxt(2) fields are separated by vbNullChar. The fourth field holds
                        ' the R statement B<-A*2 that must reach mycode.R.
                        .vtxt(2) = "B" & vbNullChar & "0" & vbNullChar & "" & vbNullChar & "B<-A*2" & vbNullChar & "B" & vbNullChar & ""
                    End With
                    Forms.MainFrame.openR()
                End Sub)
            ' The output path follows the project name p. The test waits up to 30 for Rgui to
            ' write the "Creating new variable: B" line.
            Assert.True(Until(Function() File.Exists(lst) AndAlso File.ReadAllText(lst).Contains("Creating new variable: B"), 30), "Rgui did not run mycode.R")
        Finally
            Run(Sub()
                    With Forms.a0
                        .wkpath = keep(0) : .ssdpath = keep(1) : .ssdname = keep(2) : .projname = keep(3)
                        .nv = keep(4) : .nnv = keep(5) : .vtxt(2) = keep(6)
                    End With
                End Sub)
        End Try
        Dim site As String = Path.Combine(msd, "R422", "etc", "Rprofile.site")
        ' Rprofile.site must be replaced by exactly these two lines. The second one opens the
        ' first trailing command argument in R's editor.
        Assert.Equal({"options(help_type=""html"")", "if ( length(z <- commandArgs(TRUE)) ) utils::file.edit(z[1])"}, File.ReadAllLines(site))
        Assert.True(File.Exists(site & "_backup"))
        Dim code As String = File.ReadAllText(Path.Combine(d, "mycode", "mycode.R"))
        ' Paths inside the R code use forward slashes after d.
        Assert.Contains("setwd(""" & d & "/mycode"")", code)
        Assert.Contains("load(""" & d & "/d.Rdata"")", code)
        Assert.Contains("B<-A*2", code)
    End Sub
End Class
