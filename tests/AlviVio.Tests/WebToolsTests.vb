Imports System.Net
Imports System.Text.RegularExpressions

'网络工具: 服务页 p=webtools, 表单提交 p=webtpost 得到 R 代码, 写出并运行, 列出输出
<Collection("ui")>
Public Class WebToolsTests

    '登录时 LoginPost 置 markch (第 9 字段): 一个标记字符, 后接程序自己的密钥 skey(2) (读自 empower.ipi)
    Private Shared Sub SignedInMarkch()
        ' Mimics what sign-in leaves behind: one marker character followed by skey(2). Without it,
        ' replies cannot be read (see Error code 2 below).
        Forms.a0.markch = "x" & Global.AlviVio.allsubs.skey(2)
    End Sub

    '打开网络工具 (菜单 U_701_webtools), 等服务页载入, 返回表单里的 ss
    Private Shared Function OpenWebtools() As String
        Run(Sub() Forms.MainFrame.act2menuItemName("U_701_webtools"))
        ' The page counts as loaded only once its form, which posts p=webtpost, is present.
        Assert.True(Until(Function() Forms.webtools.wb.Url IsNot Nothing AndAlso Forms.webtools.wb.DocumentText.Contains("webtpost")))
        Dim page As String = [Get](Function() Forms.webtools.wb.DocumentText)
        ' The ss value is taken from the form's hidden field and HTML-decoded, because entities in
        ' the attribute would otherwise be sent literally. If no match is found, an empty string
        ' is returned.
        Return WebUtility.HtmlDecode(Regex.Match(page, "name=""ss"" value=""([^""]*)""").Groups(1).Value)
    End Function

    '如浏览器提交表单: GET wb3w?p=webtpost&ss=...&x=...
    Private Shared Sub Submit(ss As String, x As String)
        ' Both values are escaped so that characters such as spaces or '&' in ss or x survive in
        ' the query.
        Run(Sub() Forms.webtools.wb.Navigate(Forms.a0.wb3w & "?p=webtpost&ss=" & Uri.EscapeDataString(ss) & "&x=" & Uri.EscapeDataString(x)))
    End Sub

    '网络工具在目录 d 的项目 p 中 (登录之后) 运行 body, 之后还原 a0 并关闭网络工具
    Private Shared Sub InWebtools(d As String, body As Action)
        ' wkpath, projname and markch are saved before being replaced. The Finally block restores
        ' them and closes webtools even if body fails.
        Dim keep As String() = [Get](Function() {Forms.a0.wkpath, Forms.a0.projname, Forms.a0.markch})
        Run(Sub()
                SignedInMarkch()
                Forms.a0.wkpath = d
                Forms.a0.projname = "p"
            End Sub)
        Try
            body()
        Finally
            Run(Sub()
                    Forms.a0.wkpath = keep(0)
                    Forms.a0.projname = keep(1)
                    Forms.a0.markch = keep(2)
                    Forms.webtools.Close()
                End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub WebToolWritesItsRCodeRunsItAndListsTheOutputs()
        BehindSettled()
        Dim d As String = NewDir("webtools")
        InWebtools(d, Sub()
                Dim ss As String = OpenWebtools()
                Assert.Contains("p=webtools&ss=", [Get](Function() Forms.webtools.wb.Url.ToString))
                Submit(ss, "1 2 3 4 5")
                ' The R run can be slow, so up to 60 is allowed before any output file is listed.
                Assert.True(Until(Function() Forms.webtools.menuOutFiles.DropDownItems.Count > 0, 60), "no outputs listed")
                Dim outDir As String = Path.Combine(d, "p_wbtools", "webtool")
                Run(Sub()
                        Dim listed = Forms.webtools.menuOutFiles.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList()
                        Assert.Contains("webtool.R", listed)
                        Assert.Contains("webtool.log", listed)
                        Assert.Contains("webtool.txt", listed)
                        ' Running tool 701 records ":701" in a0.tabl.
                        Assert.Contains(":701", Forms.a0.tabl)
                    End Sub)
                Dim txt As String = File.ReadAllText(Path.Combine(outDir, "webtool.txt"))
                Assert.Contains("n = 5", txt)
                ' For the input 1 2 3 4 5 the mean is 3. The pattern finds a line containing
                ' "Mean" and a standalone 3 on the line after it.
                Assert.Matches("Mean[^\n]*\n[^\n]*\b3\b", txt)
                Assert.True(Until(Function() Forms.webtools.wb.Url.ToString.EndsWith("webtool_menu.htm")))
                ' The menu page is written in code page 936, so it must be read with that encoding
                ' for the Chinese heading to match.
                Assert.Contains("<h1>描述统计 (descriptive statistics)</h1>", File.ReadAllText(Path.Combine(outDir, "webtool_menu.htm"), System.Text.Encoding.GetEncoding(936)))
            End Sub)
    End Sub

    <Fact>
    Public Sub WebToolRefusesARepliedCodeOfAnotherSessionOrWithoutSignInAndAsksBeforeOverwriting()
        BehindSettled()
        Dim d As String = NewDir("webtools2")
        Dim outR As String = Path.Combine(d, "p_wbtools", "webtool", "webtool.R")
        InWebtools(d, Sub()
                Dim ss As String = OpenWebtools()
                '另一个会话 (ssid 2) 的回复
                Dim other As String = [Get](Function() Global.AlviVio.allsubs.transEmailPassword("1>>CH>>701>>>>2>>x", 31))
                Messages.Clear()
                Submit(other, "1 2")
                Assert.True(Until(Function() Messages.Count > 0))
                ' A reply from another session is refused with code 3, and nothing is written.
                Assert.Equal("Error code: 3", Messages(0))
                Assert.False(File.Exists(outR))
                '没有登录所置的 markch: 回复无法解读
                Run(Sub() Forms.a0.markch = "")
                Messages.Clear()
                Submit(ss, "1 2")
                Assert.True(Until(Function() Messages.Count > 0))
                ' With markch cleared the reply cannot be read, which gives code 2, and still
                ' nothing is written.
                Assert.Equal("Error code: 2", Messages(0))
                Assert.False(File.Exists(outR))
                '已有输出时问是否覆盖, 答 No 则不写不跑
                Run(Sub() SignedInMarkch())
                Directory.CreateDirectory(Path.GetDirectoryName(outR))
                ' An existing webtool.R triggers the overwrite question.
                File.WriteAllText(outR, "# mine")
                Messages.Clear()
                ' The queued No answers that question. Two messages are then expected: the
                ' question itself and Error code 6. The file keeps its content.
                Answers.Enqueue(DialogResult.No)
                Submit(ss, "1 2")
                Assert.True(Until(Function() Messages.Count > 1))
                Assert.Equal({"R程序文件与结果输出文件已存在，你要覆盖它们吗？", "Error code: 6"}, Messages.ToArray())
                Assert.Equal("# mine", File.ReadAllText(outR))
            End Sub)
    End Sub
End Class
