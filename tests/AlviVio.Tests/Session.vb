'程序的启动与 "许可之后": 测试从许可检查之后开始, 只置成功登录 (LoginPost) 时设的 a0 字段, 许可检查本身不变
Friend Module Session
    ''' <summary>
    ''' Menu layout as the login reply delivers it: sections split by "#####:#####", items in a
    ''' section split by ";", each item a name:text pair. SessionTests expects section 0 to be 项目
    ''' with S_Me_openproject as its second item and section 3 to be 工具, so reordering this string
    ''' breaks those asserts.
    ''' </summary>
    Public Const Menus As String = "x:项目;S_Me_newproject:新建项目;S_Me_openproject:打开项目;S_Me_saveProject:保存项目;~:~" &
        "#####:#####x:变量;S_varvw_showAllVars:所有变量" &
        "#####:#####x:分析;U_1_winput:表1" &
        "#####:#####x:工具;U_textTools:文本工具;W_page1:网页;D_page2:浏览器" &
        "#####:#####x:帮助;O_aboutme:设置"

    '启动: a0 载入, 条款页之后出现登录窗口
    Public Sub Started()
        Run(Sub() If Not Forms.a0.Created Then Forms.a0.Show())
        ' Either condition ends the wait: the Login dialog on a fresh start, or loginstatus 1 when
        ' an earlier test already ran Behind, so Started also holds inside a running session.
        Assert.True(Until(Function() Forms.Login.Visible OrElse Forms.a0.loginstatus = 1), "the Login dialog did not come")
    End Sub

    '许可之后: 置登录回复所设的字段, 然后按 "开始运行", 直到 MainFrame 显示
    Public Sub Behind()
        Started()
        ' A session left running by an earlier test is reused, so the login fields below are set
        ' only when MainFrame is not yet shown.
        If [Get](Function() Forms.MainFrame.Visible) Then Return
        ' The fields are set only after the terms page in wbterm has a document.
        Assert.True(Until(Function() Forms.a0.wbterm.Document IsNot Nothing), "the terms page did not load")
        Answers.Enqueue(DialogResult.Cancel) '首次运行时问是否安装所有 R 包
        Run(Sub()
                With Forms.a0
                    .userCatg = 1
                    .expireDate = Format(Now.AddYears(1), "yyyy-MM-dd")
                    .tdate = Format(Now, "yyyy-MM-dd")
                    .empowerDate = .myVerDate
                    Global.AlviVio.allsubs.rencode = 936
                    .addMenu = Menus
                    .addForm = ""
                    .headline = {"AlviVio"}
                    .RdefaultVersion = "R422"
                    .osbitstr = "x64"
                    Global.AlviVio.allsubs.ssid = "1"
                    .RnvformulaStr = "recodevar rankvar rankbygroup groupvarbypctl zscorevname strMultiReplace date2ymdhns countTotal countRepeats matchStr bcTransform getpred varstat varprofile"
                    .RSourcePath = Global.AlviVio.allsubs.fname2path(.wb3w) & "/R/"
                    .basePkgs = {"422:survival stats"}
                    .wbpackage = ""
                    .popmsg = "AlviVio"
                    ' Reads dstkeys.txt from the test output directory; without that file
                    ' ReadAllText throws and Behind fails before the start.
                    .tstrp1(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dstkeys.txt")).Trim())
                    .useremail = "USER@EXAMPLE.COM"
                    .userpwd = "pass1"
                    ' loginstatus 1 is also what Started accepts as logged in on later calls.
                    .loginstatus = 1
                    .StartEmpower()
                    .btnstart.PerformClick()
                End With
            End Sub)
        ' Waits for the page as well as the window, so callers can read MainFrame.wb.Url right
        ' away, as the p=page0 check does.
        Assert.True(Until(Function() Forms.MainFrame.Visible AndAlso Forms.MainFrame.wb.Url IsNot Nothing), "MainFrame did not come")
    End Sub
End Module
