Imports System.IO.Compression
Imports System.Text

'项目: 新建, 打开, 保存/退出/导入/项目面板/清理, 项目输出
<Collection("ui")>
Public Class ProjectTests
    ''' <summary>
    ''' Code page 936 is used to read and write .ini, _tmp.inm, .msd and website files, so the
    ''' Chinese text in them round-trips.
    ''' </summary>
    Private Shared ReadOnly Gbk As Encoding = Encoding.GetEncoding(936)

    Private Shared Function Fn(d As String, name As String) As String
        Return Path.Combine(d, name)
    End Function

    '.dst 的取值行: 值与个数
    Private Shared Function Row(value As String, n As Integer) As String
        ' Builds a value line exactly as it appears in a .dst file: Row("3", 8) is a space, "3"
        ' padded to 14 characters, a space and 8. Lines are compared whole, so the widths must
        ' match the file.
        Return String.Format(" {0,-14} {1}", value, n)
    End Function

    '文件对话框 (Mono 的 FileDialog 窗体): 在文件名框中填入 fname, 按 "打开"
    Private Shared Function PickFile(fname As String) As Func(Of Form, Boolean)
        ' The whole control tree is collected because the name box is nested inside panels of the
        ' dialog form.
        Return Function(dlg)
                   Dim all As New List(Of Control)
                   Dim walk As Action(Of Control) = Sub(c)
                                                        all.Add(c)
                                                        For Each k As Control In c.Controls
                                                            walk(k)
                                                        Next
                                                    End Sub
                   walk(dlg)
                   Try
                       ' The exact type check skips ComboBox subclasses, and DropDown style
                       ' selects the editable name box.
                       Dim box = all.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                       box.Text = fname
                       dlg.AcceptButton.PerformClick()
                       ' A click that leaves the dialog open is turned into an exception, so the
                       ' catch can print every control and the text entered.
                       If dlg.DialogResult = DialogResult.None Then Throw New Exception("not closed: [" & box.Text & "] " & String.Join(" / ", Messages))
                   Catch ex As Exception
                       Console.WriteLine("PickFile: " & ex.ToString & vbLf & String.Join(vbLf, all.Select(Function(c) c.GetType().Name & " " & c.Name & " [" & c.Text & "]")))
                       ' Cancelling lets the modal dialog close, so a failed pick does not block
                       ' the UI thread.
                       dlg.DialogResult = DialogResult.Cancel
                   End Try
                   Return True
               End Function
    End Function

    '测试项目的副本 (另一个目录): 作为移动过的项目打开, 回答 "是" 用旁边的 .Rdata
    Private Shared Function OpenCopy(name As String) As String
        ' Restores the fixture first, so the three copied files match the saved project.
        Open()
        Dim d As String = NewDir(name)
        For Each f As String In {Project.Name & ".ini", "data.Rdata", "data.dst"}
            File.Copy(Fn(Project.Dir, f), Fn(d, f))
        Next
        ' Answers Yes to the question whether to analyse the .Rdata next to the copied .ini, which
        ' makes the copy's folder the data folder.
        Answers.Enqueue(DialogResult.Yes)
        Run(Sub()
                Forms.a1_openproject.txtprojectname.Text = Fn(d, Project.Name & ".ini")
                Forms.a1_openproject.openProject()
                Assert.Equal(d, Forms.a0.ssdpath)
                Assert.Equal(6, Forms.a0.nv)
            End Sub)
        Return d
    End Function

    '==== 新建项目 ====

    <Fact>
    Public Sub NewProjectFromCsvThroughTheMenuRunsRAndLoadsIt()
        Behind()
        Dim d As String = NewDir("newcsv")
        File.WriteAllText(Fn(d, "visits.csv"), "ID,WEIGHT,SEX" & vbCrLf & "1,60.5,1" & vbCrLf & "2,72,2" & vbCrLf & "3,55.25,2" & vbCrLf)
        Run(Sub()
                Dim n = Forms.a0.noldproject
                ' A recent project proj1.ini is registered only for this menu call; the dialog
                ' then proposes PROJ2. The count is put back right after, so later code sees the
                ' old list.
                Forms.a0.oldproject(n + 1) = Fn(d, "proj1.ini")
                Forms.a0.noldproject = n + 1
                Forms.MainFrame.formload(0)
                Forms.MainFrame.act2menuItemName("S_Me_newproject")
                Forms.a0.noldproject = n
                Dim f = Forms.a1_newproject
                Assert.True(f.Visible)
                Assert.Equal("PROJ2", f.txtprojname.Text)
                f.txtssdname.Text = Fn(d, "visits.csv")
                f.txtwkpath.Text = d
                f.txtprojname.Text = "VISITS"
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
            End Sub)
        Assert.True(File.Exists(Fn(d, "visits.Rdata")))
        ' After the R run the folder holds visits.Rdata, but no visits_dst.R remains.
        Assert.False(File.Exists(Fn(d, "visits_dst.R")))
        Dim dst = File.ReadAllLines(Fn(d, "visits.dst"))
        Assert.Contains(Row("55.25", 1), dst)
        ' One Total line for each of the three columns, formatted with "Total" padded to 12 and a
        ' bar.
        Assert.Equal(3, dst.Where(Function(l) l = String.Format(" {0,-12} | {1}", "Total", 3)).Count)
        Run(Sub()
                Assert.False(Forms.a1_newproject.Visible)
                Assert.Equal("VISITS", Forms.a0.projname)
                ' vname starts at index 1, so index 0 is skipped.
                Assert.Equal({"ID", "WEIGHT", "SEX"}, Forms.a0.vname.Skip(1).Take(Forms.a0.nv))
                Assert.Equal("VISITS", Forms.MainFrame.txtprojname.Text)
                Assert.Equal("visits", Forms.MainFrame.txtssdname.Text)
                ' Separators are normalized because the form may show backslashes.
                Assert.Equal(Fn(d, "visits.dst"), Forms.MainFrame.txtdstname.Text.Replace("\", "/"))
            End Sub)
    End Sub

    '新项目的变量来自其 .dst 的表头与变量行 (a0.Readdst): 数值列, 取值少的分类列, 文本列; 注解即变量名
    <Fact>
    Public Sub NewProjectFromTabTextTakesEachColumnAsAVariableFromItsDst()
        Behind()
        Dim d As String = NewDir("newvars")
        File.WriteAllText(Fn(d, "data.txt"), Project.DataText())
        NewProject(Fn(d, "data.txt"), d, "VARS")
        Run(Sub()
                With Forms.a0
                    Assert.Equal(6, .nv)
                    Assert.Equal(24, .nobs)
                    Assert.Equal(Project.Vars, Enumerable.Range(1, 6).Select(Function(i) .vname(i)))
                    ' A text file carries no labels, so each label equals the variable name. AGE
                    ' has no categories ("0"), SEX has the two codes 1 and 2, and CITY has the
                    ' text type with A, B, C.
                    Assert.Equal(Project.Vtxt("AGE", 0, "0", "(num)", "AGE", "0"), .vtxt(2))
                    Assert.Equal(Project.Vtxt("SEX", 2, "1" & vbTab & "2", "(num)", "SEX", "1" & vbTab & "2"), .vtxt(3))
                    Assert.Equal(Project.Vtxt("CITY", 3, "A" & vbTab & "B" & vbTab & "C", "$(char)", "CITY", "A" & vbTab & "B" & vbTab & "C"), .vtxt(6))
                End With
            End Sub)
    End Sub

    '制表符文件中带引号的值: 只有字段全带引号时才按引号读 (getDLM)
    <Fact>
    Public Sub NewProjectFromTabTextKeepsAQuoteInsideAValue()
        Behind()
        Dim d As String = NewDir("newquote")
        ' The double quote sits inside an unquoted value, so 12" pipe must be kept as it is.
        File.WriteAllText(Fn(d, "pipes.txt"), "ID" & vbTab & "SIZE" & vbCrLf & "1" & vbTab & "12"" pipe" & vbCrLf & "2" & vbTab & "3 cm" & vbCrLf & "3" & vbTab & "5 cm" & vbCrLf)
        NewProject(Fn(d, "pipes.txt"), d, "PIPES")
        Dim dst = File.ReadAllLines(Fn(d, "pipes.dst"))
        Assert.Contains(Row("12"" pipe", 1), dst)
        ' Two Total lines, one each for ID and SIZE, each counting all three records.
        Assert.Equal(2, dst.Where(Function(l) l = String.Format(" {0,-12} | {1}", "Total", 3)).Count)
    End Sub

    <Fact>
    Public Sub NewProjectFromExcelConvertsTheFirstSheetThroughExcel()
        Behind()
        Dim d As String = NewDir("newxls")
        ' The workbook comes from the repository's data folder, four levels above the test
        ' binaries.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "data", "small.xlsx"), Fn(d, "small.xlsx"))
        Messages.Clear()
        NewProject(Fn(d, "small.xlsx"), d, "XLSPROJ")
        ' The first message must mention the spreadsheet conversion step.
        Assert.Contains("Excel", Messages(0))
        ' The first sheet is converted to a tab-delimited small.txt next to the workbook, and R
        ' then reads that file.
        Assert.Equal({"ID" & vbTab & "WEIGHT" & vbTab & "SEX" & vbTab & "NAME", "1" & vbTab & "60.5" & vbTab & "1" & vbTab & "An"}, File.ReadAllLines(Fn(d, "small.txt")).Take(2))
        Assert.Contains(Row("Cy", 1), File.ReadAllLines(Fn(d, "small.dst")))
        Run(Sub()
                Assert.Equal("XLSPROJ", Forms.a0.projname)
                Assert.Equal("NAME", Forms.a0.vname(4))
            End Sub)
        '以 .xls 为名的制表符文本不经 Excel
        File.WriteAllText(Fn(d, "tabs.xls"), "A" & vbTab & "B" & vbCrLf & "1" & vbTab & "2" & vbCrLf)
        Messages.Clear()
        Run(Sub()
                Dim f = Forms.a1_newproject
                f.txtssdname.Text = Fn(d, "tabs.xls")
                ' getssdFormat looks at the content, so tab-separated text gives TAB and no
                ' conversion message.
                f.getssdFormat(Fn(d, "tabs.xls"))
                Assert.Equal("TAB", f.ssdformat)
            End Sub)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub NewProjectFromRdataReadsItsFirstObject()
        ' Open is needed because the fixture's data.Rdata is copied from Project.Dir.
        Open()
        Dim d As String = NewDir("newrdata")
        File.Copy(Fn(Project.Dir, "data.Rdata"), Fn(d, "old.Rdata"))
        NewProject(Fn(d, "old.Rdata"), d, "RDPROJ")
        Dim dst = File.ReadAllLines(Fn(d, "old.dst"))
        ' GROUP = 1 + i Mod 3 equals 3 for i = 2, 5, ..., 23, which is 8 of the 24 records.
        Assert.Contains(Row("3", 8), dst)
        Assert.False(File.Exists(Fn(d, "old_dst.R")))
        Run(Sub()
                ' ssdname is the data file name without its extension.
                Assert.Equal("old", Forms.a0.ssdname)
                Assert.Equal(Project.Vars, Forms.a0.vname.Skip(1).Take(Forms.a0.nv))
            End Sub)
    End Sub

    '找不到分隔符: 文本格式对话框 (dlm2Data) 打开; 选变量名行与第一行数据后存成新的制表符文件
    <Fact>
    Public Sub TextFormatDialogRewritesAFileWhoseDelimiterIsNotFound()
        Behind()
        Dim d As String = NewDir("newdlm")
        ' The first line has two fields while the others have three, and the quoted "Li<tab>Ming"
        ' spans a tab, so no consistent delimiter can be found.
        File.WriteAllText(Fn(d, "survey.txt"), "Survey export" & vbTab & "2024" & vbCrLf & "ID" & vbTab & "NAME" & vbTab & "W" & vbCrLf &
                          "1" & vbTab & """Li" & vbTab & "Ming""" & vbTab & "60" & vbCrLf & "2" & vbTab & "Bo" & vbTab & "72" & vbCrLf)
        NewProject(Fn(d, "survey.txt"), d, "SURVEY")
        File.WriteAllText(Fn(d, "survey_lf.txt"), File.ReadAllText(Fn(d, "survey.txt")).Replace(vbCrLf, vbLf))
        Run(Sub()
                Dim g = Forms.dlm2Data
                Assert.True(g.Visible)
                ' The LF-only copy must split into the same 4 lines as the CRLF original.
                g.loadTxtFile(Fn(d, "survey_lf.txt"), 0)
                Assert.Equal(4, g.lsttxtline.Items.Count)
                g.loadTxtFile(Fn(d, "survey.txt"), 0)
                Assert.Equal(4, g.lsttxtline.Items.Count)
                g.lsttxtline.SelectedIndex = 1
                g.setvarname()
                g.lsttxtline.SelectedIndex = 2
                g.setobs1()
                Assert.Equal(2, g.lvw.Items.Count)
                CallPriv(g, "btnRun_Click", Nothing, EventArgs.Empty)
            End Sub)
        ' The quoted value that spans a tab becomes "Li Ming", and the result is written as
        ' survey_new.xls next to the source.
        Assert.Equal({"ID" & vbTab & "NAME" & vbTab & "W", "1" & vbTab & "Li Ming" & vbTab & "60", "2" & vbTab & "Bo" & vbTab & "72"}, File.ReadAllLines(Fn(d, "survey_new.xls")))
        Assert.Contains(Row("Li Ming", 1), File.ReadAllLines(Fn(d, "survey_new.dst")))
        Run(Sub()
                Assert.False(Forms.dlm2Data.Visible)
                Assert.Equal("SURVEY", Forms.a0.projname)
            End Sub)
    End Sub

    '粘贴的数据 (新建项目的 "创建数据"): 写成 <项目名>_data.xls 并作为项目数据
    <Fact>
    Public Sub PastedDataBecomesTheProjectData()
        Behind()
        Dim d As String = NewDir("newpaste")
        Run(Sub()
                Dim f = Forms.a1_newproject
                f.Show()
                f.txtwkpath.Text = d
                f.txtprojname.Text = "PASTED"
                ' The create button opens dlm2Data empty, and the clipboard is filled afterwards
                ' for the paste below.
                CallPriv(f, "btncreate_Click", Nothing, EventArgs.Empty)
                Clipboard.SetText("X" & vbTab & "Y" & vbCrLf & "1" & vbTab & "a" & vbCrLf & "2" & vbTab & "b" & vbCrLf & "3" & vbTab & "b")
            End Sub)
        '指针在列表上时粘贴 (列表的右键菜单): 提示不在指针下, 列表不反复失去又得到指针 (Mono 下曾因此卡住)
        Dim enters As Integer = 0
        Run(Sub()
                Dim g = Forms.dlm2Data
                AddHandler g.lsttxtline.MouseEnter, Sub() enters += 1
                Cursor.Position = g.lsttxtline.PointToScreen(New Drawing.Point(20, 20))
                g.pasteText()
            End Sub)
        ' Waits for a second, so repeated enter events have time to show before the count is read.
        Threading.Thread.Sleep(1000)
        Assert.InRange([Get](Function() enters), 1, 2)
        Run(Sub()
                Dim g = Forms.dlm2Data
                ' The header plus three records.
                Assert.Equal(4, g.lsttxtline.Items.Count)
                g.lsttxtline.SelectedIndex = 0
                g.setvarname()
                g.lsttxtline.SelectedIndex = 1
                g.setobs1()
                CallPriv(g, "btnRun_Click", Nothing, EventArgs.Empty)
            End Sub)
        Assert.Equal("X" & vbTab & "Y", File.ReadAllLines(Fn(d, "PASTED_data.xls"))(0))
        Dim dst = File.ReadAllLines(Fn(d, "PASTED_data.dst"))
        ' Y holds "b" in two of the three records.
        Assert.Contains(Row("b", 2), dst)
        Run(Sub() Assert.Equal("PASTED", Forms.MainFrame.txtprojname.Text))
    End Sub

    '更新源数据: 项目名与说明不变, 新数据经 R 得新的 .dst
    <Fact>
    Public Sub UpdateDataReplacesTheDataOfTheOpenProject()
        Open()
        Dim u As String = NewDir("update")
        ' Appends a 25th record whose CITY is D, a value the old .dst does not have.
        File.WriteAllText(Fn(u, "data2.txt"), Project.DataText() & "25" & vbTab & "60" & vbTab & "1" & vbTab & "1" & vbTab & "70" & vbTab & "D" & vbCrLf)
        Messages.Clear()
        Run(Sub()
                Forms.MainFrame.updateData()
                Dim f = Forms.a1_newproject
                ' In update mode the dialog keeps the project name fixed and fills in the project
                ' folder.
                Assert.Equal("更新源数据文件", f.Text)
                Assert.False(f.txtprojname.Enabled)
                Assert.Equal(Project.Dir, f.txtwkpath.Text)
                f.txtssdname.Text = Fn(u, "data2.txt")
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
                Assert.False(Forms.a1_newproject.Visible)
                Assert.Equal(Project.Name, Forms.a0.projname)
                Assert.Equal("Project fixture", Forms.a0.projdesp)
                Assert.Equal("data2", Forms.MainFrame.txtssdname.Text)
                Assert.Equal(u, Forms.a0.ssdpath)
            End Sub)
        Assert.True(File.Exists(Fn(u, "data2.Rdata")))
        ' The new .dst is written to the project folder, while data2.Rdata stays next to the new
        ' data in u.
        Assert.Contains(Row("D", 1), File.ReadAllLines(Fn(Project.Dir, "data2.dst")))
        ' No question about overwriting and no variable-import report may appear during an update.
        Assert.DoesNotContain(Messages, Function(m) m.Contains("覆盖") OrElse m.Contains("变量被引入"))
    End Sub

    '新建项目的错误: 数据文件或工作目录不存在; R 读不了数据时显示其日志; .dst 已存在且不覆盖时不运行 R
    <Fact>
    Public Sub NewProjectStopsOnMissingFilesAndShowsTheRLogWhenRFails()
        Behind()
        Dim d As String = NewDir("newerrors")
        ' The file has a data extension but only holds text, so the R read fails.
        File.WriteAllText(Fn(d, "bad.sav"), "not a data file")
        Messages.Clear()
        Run(Sub()
                Dim f = Forms.a1_newproject
                f.Show()
                f.txtssdname.Text = Fn(d, "none.txt")
                f.txtwkpath.Text = d
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
                Assert.Equal("数据文件不存在！", Messages.Last)
                ' A missing data file also clears the data file box.
                Assert.Equal("", f.txtssdname.Text)
                f.txtssdname.Text = Fn(d, "bad.sav")
                f.txtwkpath.Text = Fn(d, "nofolder")
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
                Assert.Equal("工作目录不存在！", Messages.Last)
                ' A missing work folder also clears the folder box.
                Assert.Equal("", f.txtwkpath.Text)
                f.txtwkpath.Text = d
                f.txtprojname.Text = "BADPROJ"
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
                ' When R fails the dialog stays open and its log is shown in view_text.
                Assert.True(f.Visible)
                Assert.True(Forms.view_text.Visible)
                Assert.Contains("Error", Forms.view_text.txt.Text)
                Forms.view_text.Close()
            End Sub)
        Assert.False(File.Exists(Fn(d, "bad.dst")))
        '.dst 已存在, 回答 "否": 不运行 R, 用已有的 .dst 打开
        Dim d2 As String = NewDir("newreuse")
        File.WriteAllText(Fn(d2, "data.txt"), Project.DataText())
        File.WriteAllText(Fn(d2, "data.dst"), [Get](Function() Forms.a0.tstr(1)) & vbCrLf) '只有表头结束行的 .dst
        ' No answers the question whether to rerun R over the existing .dst.
        Answers.Enqueue(DialogResult.No)
        Run(Sub()
                Dim f = Forms.a1_newproject
                f.txtssdname.Text = Fn(d2, "data.txt")
                f.txtwkpath.Text = d2
                f.txtprojname.Text = "REUSE"
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
                Assert.Contains("数据分布文件存在", Messages.Last)
                Assert.False(Forms.a1_newproject.Visible)
                Assert.Equal("REUSE", Forms.MainFrame.txtprojname.Text)
            End Sub)
        ' No .Rdata was written, so R did not run.
        Assert.False(File.Exists(Fn(d2, "data.Rdata")))
    End Sub

    '==== 打开项目 ====

    <Fact>
    Public Sub OpenProjectFromTheRecentList()
        Open()
        Run(Sub()
                Forms.MainFrame.formload(0)
                ' Refreshing after formload fills the recent project list that the open dialog
                ' shows.
                Forms.a0.a0_refresh(False)
                Forms.MainFrame.act2menuItemName("S_Me_openproject")
                Dim f = Forms.a1_openproject
                Assert.True(f.Visible)
                Dim items = f.lstrecentprojects.Items.Cast(Of String).Select(Function(s) s.Replace("\", "/")).ToList()
                ' List entries are compared with forward slashes to find the fixture's .ini.
                f.lstrecentprojects.SelectedIndex = items.IndexOf(Project.Ini)
                Assert.Equal(Project.Ini, f.txtprojectname.Text.Replace("\", "/"))
                CallPriv(f, "OK_Button_Click", Nothing, EventArgs.Empty)
                Assert.False(f.Visible)
                With Forms.a0
                    Assert.Equal(Project.Name, .projname)
                    Assert.Equal(Project.Dir, .wkpath)
                    Assert.Equal(6, .nv)
                    ' The label Sex and the value labels Male and Female come from the attributes
                    ' set in the fixture's data.Rdata.
                    Assert.Equal("SEX" & ChrW(0) & "2" & ChrW(0) & "1" & vbTab & "2" & ChrW(0) & "(num)" & ChrW(0) & "Sex" & ChrW(0) & "Male" & vbTab & "Female", .vtxt(3))
                    Assert.Equal("$(char)", .vtype(6))
                End With
                Dim mf = Forms.MainFrame
                Assert.Equal("6", mf.txtnvar.Text)
                Assert.Equal("24", mf.txtnobs.Text)
                Assert.Equal(Project.Name, mf.trvw.Nodes(0).Text)
                Assert.Equal({"ID", "AGE", "SEX", "GROUP", "SCORE", "CITY"}, mf.varvw.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                Assert.Equal("Sex", mf.varvw.Items(2).SubItems(3).Text)
                Dim dst = mf.dstvw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToList()
                ' The SEX block starts at the "3-" row; four rows later comes value 2. SEX = 1 + i
                ' Mod 2 is 2 for every odd i, so 12 of 24.
                Assert.Equal("3|" & Row("2", 12), dst(dst.IndexOf("3-|SEX Sex") + 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenProjectBrowseFillsTheIniName()
        Open()
        Run(Sub()
                Dim f = Forms.a1_openproject
                f.Show()
                f.txtprojectname.Text = ""
                OnDialog = PickFile(Project.Ini)
                Try
                    CallPriv(f, "btnbrowse_Click", Nothing, EventArgs.Empty)
                Finally
                    ' Clearing OnDialog in Finally keeps a handler left by a failed pick from
                    ' answering a later dialog.
                    OnDialog = Nothing
                End Try
                Assert.Equal(Project.Ini, f.txtprojectname.Text)
                f.Hide()
            End Sub)
    End Sub

    '未保存的设置 (_tmp.inm 比 .ini 新且内容不同): 问是否恢复; 内容相同 (除最后的时间行) 或较旧时不问
    <Fact>
    Public Sub UnsavedSettingsInTmpInmAreOfferedForRecovery()
        Open()
        Dim ini = File.ReadAllText(Project.Ini, Gbk)
        Dim tmp = Fn(Project.Dir, "_tmp.inm")
        Const Ask As String = "发现未保存的项目设置文件，你要恢复它吗?"
        Dim openWith = Function(text As String, newer As Boolean, answer As DialogResult) As String
                           File.WriteAllText(tmp, text, Gbk)
                           ' The temp file is stamped 5 seconds after or before the .ini, which
                           ' decides whether it counts as newer.
                           File.SetLastWriteTime(tmp, File.GetLastWriteTime(Project.Ini).AddSeconds(If(newer, 5, -5)))
                           Messages.Clear()
                           Answers.Clear()
                           Answers.Enqueue(answer)
                           Run(Sub()
                                   Forms.a1_openproject.txtprojectname.Text = Project.Ini
                                   Forms.a1_openproject.openProject()
                               End Sub)
                           ' Clears any answer the open did not use, so it cannot reach a later
                           ' question.
                           Answers.Clear()
                           Return [Get](Function() Forms.a0.projdesp)
                       End Function
        Dim changed = ini.Replace("Project fixture", "Unsaved description")
        ' Newer and different with Yes: the unsaved description is recovered, after the single
        ' question.
        Assert.Equal("Unsaved description", openWith(changed, True, DialogResult.Yes))
        Assert.Equal({Ask}, Messages)
        Assert.Equal("Project fixture", openWith(changed, True, DialogResult.No))
        Assert.Equal({Ask}, Messages)
        ' An older temp file is ignored without a question, even though its content differs.
        Assert.Equal("Project fixture", openWith(changed, False, DialogResult.Yes))
        Assert.Empty(Messages)
        Dim lastLine = ini.TrimEnd().Split(ChrW(10)).Last()
        ' Only the last line differs, so no question is asked and the saved description stays.
        Assert.Equal("Project fixture", openWith(ini.Replace(lastLine, "1/1/2000 00:00:00"), True, DialogResult.Yes))
        Assert.Empty(Messages)
    End Sub

    '练习用的项目: 目录中没有 .ini 时从服务下载 (AlviVio_examples.zip) 并列出, 打开时数据从该目录读; 已有 .ini 时不下载; 再按回到最近的项目
    <Fact>
    Public Sub ExampleProjectsComeFromTheServiceAndOpenFromTheExamplesFolder()
        Open()
        Run(Sub()
                Dim f = Forms.a1_openproject
                f.Show()
                f.formload(0)
                Dim ex = Forms.a0.myPath0 & "\AlviVio_examples"
                ' Removing the examples folder makes the next click fetch the examples from the
                ' service.
                If Directory.Exists(ex) Then Directory.Delete(ex, True)
                CallPriv(f, "btnsampleproject_Click", Nothing, EventArgs.Empty)
                ' The button caption switches once the example list is shown.
                Assert.Equal("我的分析项目", f.btnsampleproject.Text)
                Assert.Equal({(ex & "\BPSTUDY.ini").Replace("\", "/")}, f.lstrecentprojects.Items.Cast(Of String).Select(Function(s) s.Replace("\", "/")))
                f.lstrecentprojects.SelectedIndex = 0
                CallPriv(f, "OK_Button_Click", Nothing, EventArgs.Empty)
                Assert.False(f.Visible)
                With Forms.a0
                    Assert.Equal("BPSTUDY", .projname)
                    Assert.Equal({"ID", "AGE", "SEX", "BMI", "SMOKE", "GROUP", "SBP"}, .vname.Skip(1).Take(.nv))
                    Assert.Equal(40, .nobs)
                    ' The example's data is read from the examples folder itself.
                    Assert.Equal(ex, .ssdpath)
                End With
                Assert.Equal("40", Forms.MainFrame.txtnobs.Text)
                f.Show()
                CallPriv(f, "btnsampleproject_Click", Nothing, EventArgs.Empty)
                ' A second click restores the caption and the recent-project list, which includes
                ' the fixture.
                Assert.Equal("练习用的分析项目", f.btnsampleproject.Text)
                Assert.Contains(Project.Ini, f.lstrecentprojects.Items.Cast(Of String).Select(Function(s) s.Replace("\", "/")))
                File.Delete(ex & "\BPSTUDY.ini")
                File.WriteAllText(ex & "\demo.ini", "")
                ' An .ini already in the folder means no download: only demo.ini is listed.
                CallPriv(f, "btnsampleproject_Click", Nothing, EventArgs.Empty)
                Assert.Equal(1, f.lstrecentprojects.Items.Count)
                Assert.EndsWith("demo.ini", f.lstrecentprojects.Items(0).ToString)
                Directory.Delete(ex, True)
                f.Hide()
            End Sub)
    End Sub

    '最近的项目 (.msd 第 6 行起): 当前项目在前, 重复的 (不分大小写) 去掉; 读回时不存在的文件被略去
    <Fact>
    Public Sub WritemsdPutsTheCurrentProjectFirstOnce()
        Open()
        Dim other = Fn(NewDir("msd"), "OTHER.ini")
        File.WriteAllText(other, "")
        Run(Sub()
                With Forms.a0
                    ' The current project path is built with a backslash, as the form stores it.
                    Dim cur = .wkpath & "\" & .projname & ".ini"
                    .noldproject = 3
                    .oldproject(1) = other
                    ' A lower-case copy of the current path, which must be dropped as a duplicate.
                    .oldproject(2) = cur.ToLower()
                    ' A path that does not exist; it is still written, but dropped on reading.
                    .oldproject(3) = other & ".gone"
                    Forms.a1_openproject.writemsd()
                    Dim lines = File.ReadAllLines(.msdFName, Gbk)
                    ' The second line must keep its fixed prefix.
                    Assert.StartsWith("x64@@R422@@", lines(1))
                    ' From the sixth line on: the current project first, then other, and .gone;
                    ' the lower-case duplicate is gone.
                    Assert.Equal({cur, other, other & ".gone"}, lines.Skip(5))
                    Forms.a1_openproject.readmsdProjects()
                    Assert.Equal(2, .noldproject)
                    ' On reading, the missing .gone entry is skipped, which leaves 2.
                    Assert.Equal({cur, other}, {.oldproject(1), .oldproject(2)})
                End With
            End Sub)
        '还没有 .msd (首次运行): 读出空表, 不卡住
        Dim msd As String = [Get](Function() Forms.a0.msdFName)
        File.Move(msd, msd & ".away")
        Try
            ' Runs on a pool thread with a 30-second limit, so a hang fails the test instead of
            ' blocking it.
            Assert.True(Threading.Tasks.Task.Run(Sub() Run(Sub() Forms.a1_openproject.readmsdProjects())).Wait(30000), "reading a missing .msd hangs")
            Run(Sub() Assert.Equal(0, Forms.a0.noldproject))
        Finally
            ' The .msd is put back even when the assertions fail.
            File.Move(msd & ".away", msd)
        End Try
    End Sub

    '打开的错误: .ini 不存在, .ini 坏了, .dst 不在, .Rdata 不在; 新变量有空行而选择行有多余的空格时照样打开
    <Fact>
    Public Sub OpenProjectReportsMissingOrBrokenFiles()
        Open()
        Dim d As String = NewDir("openerrors")
        ' A single line is too short to be a valid .ini.
        File.WriteAllText(Fn(d, "broken.ini"), "just one line")
        Dim nodst As String = NewDir("opennodst")
        ' The copy has the .ini and .Rdata but no .dst.
        File.Copy(Project.Ini, Fn(nodst, Project.Name & ".ini"))
        File.Copy(Fn(Project.Dir, "data.Rdata"), Fn(nodst, "data.Rdata"))
        Dim tryOpen = Function(ini As String) As String
                          Messages.Clear()
                          Run(Sub()
                                  Forms.a1_openproject.txtprojectname.Text = ini
                                  Forms.a1_openproject.openProject()
                              End Sub)
                          Return Messages.Last
                      End Function
        Assert.Equal("文件不存在！", tryOpen(Fn(d, "none.ini")))
        Assert.Equal("项目设置文件(.ini) 错误！", tryOpen(Fn(d, "broken.ini")))
        Assert.StartsWith("请将数据分布文件（.dst）", tryOpen(Fn(nodst, Project.Name & ".ini")))
        '.dst 的表头没有结束行: 打开不卡住
        File.WriteAllLines(Fn(nodst, "data.dst"), File.ReadAllLines(Fn(Project.Dir, "data.dst"), Gbk).Where(Function(l) l.Trim <> "END OF HEADER"), Gbk)
        ' A Yes is queued for the question this open may ask about the data next to the .ini.
        Answers.Enqueue(DialogResult.Yes)
        Assert.True(Threading.Tasks.Task.Run(Sub() tryOpen(Fn(nodst, Project.Name & ".ini"))).Wait(30000), "opening a .dst without its header end hangs")
        File.Move(Fn(Project.Dir, "data.Rdata"), Fn(Project.Dir, "data.Rdata.away"))
        Try
            ' With data.Rdata moved away, the open reports it missing, and nv stays 0 afterwards.
            Assert.EndsWith("data.Rdata 未找到！", tryOpen(Project.Ini))
        Finally
            File.Move(Fn(Project.Dir, "data.Rdata.away"), Fn(Project.Dir, "data.Rdata"))
        End Try
        Run(Sub() Assert.Equal(0, Forms.a0.nv))
        '新变量中有空行, 选择行有多余的空格: 照样打开
        Dim lines = File.ReadAllLines(Project.Ini, Gbk).ToList()
        Dim at = lines.IndexOf("6" & ChrW(0) & "6" & ChrW(0) & "TRUE")
        lines(at) = "6" & ChrW(0) & "7" & ChrW(0) & "TRUE"
        lines.Insert(at + 1, "")
        ' The count line grows from 6 to 7 to cover the inserted empty line, and the line after
        ' the blank is replaced with "2  5", which must load as "2 5".
        lines(at + 2) = "2  5"
        File.WriteAllLines(Project.Ini, lines, Gbk)
        Messages.Clear()
        Run(Sub()
                Forms.a1_openproject.txtprojectname.Text = Project.Ini
                Forms.a1_openproject.openProject()
                Assert.Equal("2 5", Forms.a0.sltvars)
            End Sub)
        Assert.Empty(Messages)
    End Sub

    '移动过的项目: .ini 旁边有 .Rdata 时问用哪个; 原数据目录不在时直接用旁边的; 原项目目录不在而数据在别处时, 复制数据后打开
    <Fact>
    Public Sub AMovedProjectAsksWhichDataToUse()
        Dim d As String = OpenCopy("moved")
        ' OpenCopy left the question about the .Rdata next to the copied .ini as the last message.
        Assert.Contains("你是要分析 " & d & "\data.Rdata 吗？", Messages.Last)
        Answers.Enqueue(DialogResult.No)
        Run(Sub()
                Forms.a1_openproject.openProject()
                Assert.Equal(d, Forms.a0.wkpath)
                ' Answering No keeps the copy as project folder but reads the data from the
                ' fixture folder.
                Assert.Equal(Project.Dir, Forms.a0.ssdpath)
            End Sub)
        '原项目目录已不在, 数据在别处: 数据复制到项目目录后打开
        Dim d2 As String = NewDir("moved2")
        File.Copy(Fn(d, "data.dst"), Fn(d2, "data.dst"))
        Dim lines = File.ReadAllLines(Fn(d, Project.Name & ".ini"), Gbk)
        ' The first field of the second line gets a folder that does not exist; everything from
        ' the first Chr(0) on is kept.
        lines(1) = Fn(d2, "old") & lines(1).Substring(lines(1).IndexOf(ChrW(0)))
        File.WriteAllLines(Fn(d2, Project.Name & ".ini"), lines, Gbk)
        Messages.Clear()
        Run(Sub()
                Forms.a1_openproject.txtprojectname.Text = Fn(d2, Project.Name & ".ini")
                Forms.a1_openproject.openProject()
                Assert.Equal(d2, Forms.a0.wkpath)
                Assert.Equal(6, Forms.a0.nv)
            End Sub)
        Assert.Empty(Messages)
        ' The open copies data.Rdata into the new project folder without any message.
        Assert.True(File.Exists(Fn(d2, "data.Rdata")))
    End Sub

    '==== 保存, 退出, 导入设置, 导入变量注解, 项目面板, 清理项目目录 ====

    <Fact>
    Public Sub SaveWritesTheChangedSettingsToTheIni()
        Open()
        Messages.Clear()
        Run(Sub()
                Forms.MainFrame.txtprojdesp.Text = "Changed description"
                Forms.MainFrame.act2menuItemName("S_Me_saveProject")
            End Sub)
        Assert.Equal(1, Messages.Count)
        Assert.EndsWith(Project.Name & ".ini 已保存！", Messages(0))
        ' The first .ini line is the name and the description joined by Chr(0).
        Assert.Equal(Project.Name & ChrW(0) & "Changed description", File.ReadAllLines(Project.Ini, Gbk)(0))
        ' Saving removes the unsaved-settings file.
        Assert.False(File.Exists(Fn(Project.Dir, "_tmp.inm")))
        Messages.Clear()
        Run(Sub() Forms.MainFrame.saveproject())
        ' A second save with no changes shows no message.
        Assert.Empty(Messages)
        Run(Sub()
                Forms.a1_openproject.openProject()
                Assert.Equal("Changed description", Forms.a0.projdesp)
                Assert.Equal(6, Forms.a0.nv)
            End Sub)
    End Sub

    '退出: 项目有改动时问是否保存; 取消则什么也不做; 否则保存后登出 (p=logout 之后 a0 关闭)
    <Fact>
    Public Sub ExitAsksToSaveAChangedProjectThenLogsOut()
        Open()
        Dim closing As Boolean = False
        ' Cancels a0's closing and records that closing started, so the test process survives the
        ' logout.
        Dim keep As FormClosingEventHandler = Sub(s, e)
                                                  closing = True
                                                  e.Cancel = True
                                              End Sub
        Dim before = File.ReadAllText(Project.Ini, Gbk)
        Messages.Clear()
        Answers.Enqueue(DialogResult.Cancel)
        Run(Sub()
                AddHandler Forms.a0.FormClosing, keep
                Forms.MainFrame.txtprojdesp.Text = "Exit description"
                Forms.MainFrame.exitproject()
            End Sub)
        Try
            Assert.Equal({"你要保存当前分析项目吗？"}, Messages)
            ' After Cancel, nothing closes within 3 seconds and the .ini is unchanged.
            Assert.False(Until(Function() closing, 3))
            Assert.Equal(before, File.ReadAllText(Project.Ini, Gbk))
            Answers.Enqueue(DialogResult.Yes)
            Run(Sub() Forms.MainFrame.exitproject())
            ' After Yes the project is saved and closing starts, which the handler then cancels.
            Assert.True(Until(Function() closing))
            Assert.Contains("p=logout", [Get](Function() Forms.a0.wblogin.Url.ToString))
            Assert.Equal(Project.Name & ChrW(0) & "Exit description", File.ReadAllLines(Project.Ini, Gbk)(0))
        Finally
            ' The handler is removed in Finally, so a0 can close normally later.
            Run(Sub() RemoveHandler Forms.a0.FormClosing, keep)
        End Try
    End Sub

    '导入设置: 从另一个 .ini 引入新变量 (已有的变量名不再引入)
    <Fact>
    Public Sub ImportSettingsTakesNewVariablesFromAnotherIni()
        Open()
        Dim d As String = NewDir("importini")
        Dim other = Fn(d, "OTHER.ini")
        Dim lines = File.ReadAllLines(Project.Ini, Gbk).ToList()
        Dim at = lines.IndexOf("6" & ChrW(0) & "6" & ChrW(0) & "TRUE")
        ' The new-variable count becomes 8 to cover the two inserted lines: AGE2 is new, and SEX
        ' already exists.
        lines(at) = "6" & ChrW(0) & "8" & ChrW(0) & "TRUE"
        lines.Insert(at + 1, Project.Vtxt("AGE2", 0, "", "AGE2<-AGE*2", "Age doubled", ""))
        lines.Insert(at + 2, Project.Vtxt("SEX", 0, "", "SEX<-1", "", ""))
        Dim importOther = Sub(check As Action)
                              File.WriteAllLines(other, lines, Gbk)
                              Run(Sub()
                                      OnDialog = PickFile(other)
                                      Try
                                          Forms.MainFrame.importini()
                                      Finally
                                          OnDialog = Nothing
                                      End Try
                                      check()
                                  End Sub)
                          End Sub
        Messages.Clear()
        importOther(Sub()
                        With Forms.a0
                            Assert.Equal(7, .nnv)
                            Assert.StartsWith("AGE2" & ChrW(0), .vtxt(7))
                        End With
                        ' The seventh row of the variable list shows AGE2's label.
                        Assert.Equal("Age doubled", Forms.MainFrame.varvw.Items(6).SubItems(3).Text)
                    End Sub)
        Assert.Equal("1 变量被引入!" & vbCrLf & "下列变量已存在，没有再被引入: SEX", Messages(0))
        '第三个字段为 FALSE: 新变量行不引入, 但被略过, 其后的分析表照样读入
        lines(at) = "6" & ChrW(0) & "8" & ChrW(0) & "FALSE"
        ' With FALSE the two variable lines are skipped by count. One table line and two empty
        ' lines are then inserted at the table's place, and they must still be read.
        lines(at + 14) = "1" & vbTab & "0"
        lines.InsertRange(at + 15, {String.Join(ChrW(0), {"Imported table", "OTHER_1", "575", "winput", "", ""}), "", ""})
        importOther(Sub()
                        With Forms.a0
                            Assert.Equal(7, .nnv)
                            ' nnv stays at 7, from the first import, and exactly one table is
                            ' read.
                            Assert.Equal(1, .ntable)
                            Assert.StartsWith("Imported table" & ChrW(0), .strtbtitle(1))
                        End With
                    End Sub)
    End Sub

    '导入变量注解: 计数格式与分块格式 (readvlbl, vlblstring2vtxt)
    <Fact>
    Public Sub ImportVariableLabelsSetsLabelsAndValueCodes()
        Open()
        Dim d As String = NewDir("importvlbl")
        ' The first line says 2, so only the sex and AGE lines are read and CITY keeps its label.
        ' sex matches SEX despite its case, and the double quotes in AGE's label become spaces.
        File.WriteAllText(Fn(d, "count.txt"), "2" & vbCrLf & "sex" & vbTab & "Gender" & vbTab & "1=Man|2=Woman" & vbCrLf & "AGE" & vbTab & "Age ""years""" & vbCrLf & "CITY" & vbTab & "never read" & vbCrLf, Gbk)
        ' Block format: after the header, a row with a name gives the label, and each following
        ' row that starts with a tab gives a code and its label; the = in Low=dose is kept.
        File.WriteAllText(Fn(d, "block.txt"), "Name" & vbTab & "Code" & vbTab & "Label" & vbCrLf & "GROUP" & vbTab & vbTab & "Study arm" & vbCrLf &
                          vbTab & "1" & vbTab & "Placebo" & vbCrLf & vbTab & "2" & vbTab & "Low=dose" & vbCrLf & vbTab & "3" & vbTab & "High" & vbCrLf, Gbk)
        Messages.Clear()
        For Each f As String In {"count.txt", "block.txt"}
            Run(Sub()
                    OnDialog = PickFile(Fn(d, f))
                    Try
                        Forms.MainFrame.importvlbl()
                    Finally
                        OnDialog = Nothing
                    End Try
                End Sub)
        Next
        Run(Sub()
                With Forms.a0
                    Assert.Equal(Project.Vtxt("SEX", 2, "1" & vbTab & "2", "(num)", "Gender", "Man" & vbTab & "Woman"), .vtxt(3))
                    Assert.Equal(Project.Vtxt("AGE", 0, "0", "(num)", "Age  years ", "0"), .vtxt(2))
                    Assert.Equal(Project.Vtxt("CITY", 3, "A" & vbTab & "B" & vbTab & "C", "$(char)", "CITY", "A" & vbTab & "B" & vbTab & "C"), .vtxt(6))
                    Assert.Equal(Project.Vtxt("GROUP", 3, "1" & vbTab & "2" & vbTab & "3", "(num)", "Study arm", "Placebo" & vbTab & "Low=dose" & vbTab & "High"), .vtxt(4))
                End With
                Assert.Equal("Gender", Forms.MainFrame.varvw.Items(2).SubItems(3).Text)
            End Sub)
        ' One success message for each imported file.
        Assert.Equal({"变量取值编码与注解更新成功", "变量取值编码与注解更新成功"}, Messages)
    End Sub

    '项目面板: 名称 (无效时还原), 说明, 数据目录 (须有 <ssdname>.Rdata)
    <Fact>
    Public Sub ProjectPanelEditsNameDescriptionAndDataFolder()
        Dim d As String = OpenCopy("panel")
        Dim elsewhere As String = NewDir("panel-data")
        Messages.Clear()
        Run(Sub()
                Dim mf = Forms.MainFrame
                mf.nodeProjectSelected()
                mf.txtprojname.Text = "bad name"
                CallPriv(mf, "btnSaveChange_Click", Nothing, EventArgs.Empty)
                Assert.Equal("项目名称无效！", Messages.Last)
                ' A name with a space is rejected and the field goes back to TESTPROJ.
                Assert.Equal(Project.Name, mf.txtprojname.Text)
                mf.txtprojname.Text = "RENAMED"
                mf.txtprojdesp.Text = "New description"
                mf.txtssdpath.Text = elsewhere
                CallPriv(mf, "btnSaveChange_Click", Nothing, EventArgs.Empty)
                Assert.StartsWith("data.Rdata 数据文件未找到！", Messages.Last)
                ' The folder has no data.Rdata, so it is rejected and the field is reset, while
                ' the new name and description are still applied.
                Assert.Equal(d, mf.txtssdpath.Text)
                Assert.Equal("RENAMED", Forms.a0.projname)
                Assert.Equal("RENAMED", mf.trvw.Nodes(0).Text)
                Assert.Equal("New description", Forms.a0.projdesp)
                Assert.False(mf.lblsaved.Visible)
            End Sub)
        File.Copy(Fn(d, "data.Rdata"), Fn(elsewhere, "data.Rdata"))
        Run(Sub()
                Dim mf = Forms.MainFrame
                mf.txtssdpath.Text = elsewhere
                CallPriv(mf, "btnSaveChange_Click", Nothing, EventArgs.Empty)
                Assert.Equal(elsewhere, Forms.a0.ssdpath)
                ' After the copy, the folder is accepted and lblsaved is shown.
                Assert.True(mf.lblsaved.Visible)
                mf.saveproject()
            End Sub)
        Dim ini = File.ReadAllLines(Fn(d, "RENAMED.ini"), Gbk)
        Assert.Equal("RENAMED" & ChrW(0) & "New description", ini(0))
        ' The second line holds the project folder, the data path without its extension and the
        ' .dst name, joined by Chr(0).
        Assert.Equal(d & ChrW(0) & elsewhere & "\data" & ChrW(0) & "data.dst", ini(1))
    End Sub

    '清理项目目录: 表格, 数据步骤, 网页目录与项目文件保留; 其余逐个问; 取消则停止
    <Fact>
    Public Sub CleanProjectFolderAsksForEachUnusedFile()
        Dim d As String = OpenCopy("clean")
        Directory.CreateDirectory(Fn(d, "T1"))
        Directory.CreateDirectory(Fn(d, "junk"))
        Directory.CreateDirectory(Fn(d, "TESTPROJ_website"))
        Directory.CreateDirectory(Fn(d, "datastep"))
        ' S1.R belongs to the step declared below, and old.R to no step.
        File.WriteAllText(Fn(d, "datastep/S1.R"), "")
        File.WriteAllText(Fn(d, "datastep/old.R"), "")
        File.WriteAllText(Fn(d, "notes.txt"), "")
        ' TESTPROJ_old.txt starts with the project name and is kept without a question.
        File.WriteAllText(Fn(d, "TESTPROJ_old.txt"), "")
        Messages.Clear()
        Answers.Enqueue(DialogResult.Yes)
        Answers.Enqueue(DialogResult.No)
        ' Three questions are expected and answered Yes, No, Yes: old.R and notes.txt are deleted,
        ' and junk is kept.
        Answers.Enqueue(DialogResult.Yes)
        Run(Sub()
                With Forms.a0
                    .ntable = 1
                    .strtbtitle(1) = "Table 1" & ChrW(0) & "T1" & ChrW(0) & "8"
                    .ndtmg = 1
                    ' Registers table T1 and step S1, so their folder and script count as in use.
                    .strtdtitle(1) = "Step 1" & ChrW(0) & "S1" & ChrW(0) & "31"
                End With
                CallPriv(Forms.MainFrame, "btncleanproject_Click", Nothing, EventArgs.Empty)
                Assert.Equal("清理项目文件目录已完成！", Forms.MainFrame.txtview.Text)
            End Sub)
        Assert.Equal(3, Messages.Count)
        Assert.False(File.Exists(Fn(d, "datastep/old.R")))
        Assert.True(Directory.Exists(Fn(d, "junk")))
        Assert.False(File.Exists(Fn(d, "notes.txt")))
        For Each kept In {"datastep/S1.R", "TESTPROJ_old.txt", "TESTPROJ.ini", "data.Rdata", "data.dst"}
            Assert.True(File.Exists(Fn(d, kept)), kept)
        Next
        Assert.True(Directory.Exists(Fn(d, "T1")) AndAlso Directory.Exists(Fn(d, "TESTPROJ_website")))
        '取消: 之后的文件不再问
        File.WriteAllText(Fn(d, "z.txt"), "")
        Messages.Clear()
        ' Cancel at the first question, which names junk, stops the pass: z.txt stays and no
        ' completion text is written.
        Answers.Enqueue(DialogResult.Cancel)
        Run(Sub()
                Forms.MainFrame.txtview.Text = ""
                CallPriv(Forms.MainFrame, "btncleanproject_Click", Nothing, EventArgs.Empty)
                Assert.Equal("", Forms.MainFrame.txtview.Text)
            End Sub)
        Assert.Equal(1, Messages.Count)
        Assert.Contains("junk", Messages(0))
        Assert.True(File.Exists(Fn(d, "z.txt")))
    End Sub

    '==== 项目输出 ====

    <Fact>
    Public Sub ProjectWebsiteIsWrittenFromTheServiceTemplates()
        Dim d As String = OpenCopy("website")
        Run(Sub() CallPriv(Forms.MainFrame, "btncreateProjHtml_Click", Nothing, EventArgs.Empty))
        Dim w = Fn(d, "TESTPROJ_website")
        Dim index = File.ReadAllText(Fn(w, "index.html"), Gbk)
        Assert.Contains("<title>TESTPROJ</title>", index)
        Assert.Contains("<b>TESTPROJ</b> &nbsp; Project fixture", index)
        ' The template placeholders must all be replaced.
        Assert.DoesNotContain("xxPROJ", index)
        Assert.Contains("<td>" & d & "\data.Rdata</td>", File.ReadAllText(Fn(w, "TESTPROJ.htm"), Gbk))
        Dim vars = File.ReadAllLines(Fn(w, "TESTPROJ_variables.xls"), Gbk)
        Assert.Equal({"SEX" & vbTab & vbTab & "Sex", vbTab & "1" & vbTab & "Male", vbTab & "2" & vbTab & "Female"}, vars.Skip(3).Take(3))
        Assert.True(File.Exists(Fn(w, "TESTPROJ_datadst.htm")))
        Dim menu = File.ReadAllText(Fn(w, "_MENU.htm"), Gbk)
        Assert.Contains("var projName=""TESTPROJ"";", menu)
        Assert.Contains("var menu=[[""数据"",""TESTPROJ_variables.xls"",""TESTPROJ_datadst.htm""]];", menu)
        ' The menu template's placeholder line must be replaced.
        Assert.DoesNotContain("//XXXXXX", menu)
    End Sub

    <Fact>
    Public Sub DataDistributionPageIsWrittenByR()
        Dim d As String = OpenCopy("datadst")
        Run(Sub() CallPriv(Forms.MainFrame, "btncreateDatadstHtml_Click", Nothing, EventArgs.Empty))
        Dim page = File.ReadAllText(Fn(d, "TESTPROJ_datadst.htm"), Gbk)
        Assert.Contains("<h2>Data for Project TESTPROJ</h2>", page)
        Assert.Contains("24 records, 6 variables", page)
        Assert.Contains("<h4>SEX &nbsp; Sex</h4>", page)
        ' Female is code 2 with 12 of 24 records, 50 percent.
        Assert.Contains("<tr><td>2</td><td>Female</td><td>12</td><td>50</td></tr>", page)
        ' Mean AGE: the mean of i over 1 to 24 is 12.5, so 20 + 12.5 * 1.5 = 38.75.
        Assert.Contains("<tr><td>Mean</td><td>38.75</td></tr>", page)
        ' Waits until webshow has navigated to the page R wrote.
        Assert.True(Until(Function() Forms.webshow.WebBrowser1.Url IsNot Nothing AndAlso Forms.webshow.WebBrowser1.Url.ToString.EndsWith("TESTPROJ_datadst.htm")))
        Run(Sub() Forms.webshow.Close())
    End Sub

    '新变量生成记录: 有新变量时 R 把生成过程写入 datastep\<项目名>_datastep.lst 并显示
    <Fact>
    Public Sub DatastepListRecordsHowNewVariablesAreMade()
        Dim d As String = OpenCopy("datasteplst")
        Run(Sub()
                With Forms.a0
                    .nnv = 7
                    ' Adds AGE2 in memory only, so R has a new variable to record.
                    .vtxt(7) = Project.Vtxt("AGE2", 0, "", "AGE2<-AGE*2", "Age doubled", "")
                End With
                CallPriv(Forms.MainFrame, "btnviewDatastepLst_Click", Nothing, EventArgs.Empty)
                Assert.True(Forms.view_text.Visible)
                Assert.Contains("Creating new variable: AGE2", Forms.view_text.txt.Text)
                Forms.view_text.Close()
            End Sub)
        Assert.Contains("Creating new variable: AGE2", File.ReadAllText(Fn(d, "datastep/TESTPROJ_datastep.lst")))
    End Sub

    '打包项目目录与项目网页 (zip.exe); 有网页空间时问是否上传
    <Fact>
    Public Sub ZipProjectAndWebsite()
        Dim d As String = OpenCopy("zip")
        Messages.Clear()
        Run(Sub()
                Forms.MainFrame.zipProject()
                ' The website folder is written first, so zipWebsite has files to pack.
                Forms.MainFrame.writeProjectHTML()
                Forms.MainFrame.zipWebsite()
                Forms.a0.nprojhost = 1
                Answers.Enqueue(DialogResult.No)
                Try
                    Forms.MainFrame.zipWebsite()
                Finally
                    ' Reset in Finally, so later tests see nprojhost back at 0.
                    Forms.a0.nprojhost = 0
                End Try
            End Sub)
        Using z = ZipFile.OpenRead(Fn(d, "TESTPROJ.zip"))
            ' The project zip must contain at least these three files.
            Assert.Superset(New HashSet(Of String) From {"TESTPROJ.ini", "data.Rdata", "data.dst"}, New HashSet(Of String)(z.Entries.Select(Function(e) e.FullName)))
        End Using
        Using z = ZipFile.OpenRead(Fn(d, "TESTPROJ_website.zip"))
            ' The website zip holds exactly these two pages; ordinal order makes the comparison
            ' independent of culture.
            Assert.Equal({"TESTPROJ.htm", "index.html"}, z.Entries.Select(Function(e) e.FullName).OrderBy(Function(s) s, StringComparer.Ordinal))
        End Using
        ' Two zip reports, then the upload question from the second zipWebsite call.
        Assert.Equal(3, Messages.Count)
        Assert.EndsWith("TESTPROJ.zip 成功生成!", Messages(0))
        Assert.EndsWith("TESTPROJ_website.zip 成功生成！", Messages(1))
        Assert.EndsWith("你要上传.zip文件并发布项目网页吗?", Messages(2))
    End Sub
End Class
