Imports System.Globalization

'变量列表, 新变量, 数据分布, 预测值与残差, 以及它们所用的条件与文件名规则
<Collection("ui")>
Public Class VariableTests

    '---------- 测试数据 (Project.DataText 的公式, i = 1..24)
    Private Shared Function Age(i As Integer) As Double
        ' Age rises by 1.5 per row: i = 1 gives 21.5 and i = 24 gives 56, so all 24 values are
        ' distinct.
        Return 20 + i * 1.5
    End Function
    Private Shared Function Score(i As Integer) As Double
        ' Mod binds tighter than +, so i = 4 gives 50 + (28 Mod 23) + 0.4 = 55.4.
        Return 50 + (i * 7) Mod 23 + i / 10
    End Function
    Private Shared ReadOnly Rows As Integer() = Enumerable.Range(1, 24).ToArray()

    '---------- 列表与分布块
    Private Shared Function Texts(lv As ListView, col As Integer) As String()
        ' Column 1 of the variable list holds the variable number, column 2 the name and column 3
        ' the label, as the assertions below use them.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(it) it.SubItems(col).Text).ToArray()
    End Function

    '在变量列表中选中这些变量 (如用户点选)
    Private Shared Sub Pick(ParamArray names As String())
        Dim v = Forms.MainFrame.varvw
        v.SelectedItems.Clear()
        For Each it As ListViewItem In v.Items
            ' Code rows shown under a categorical variable have an empty column 1, so they are
            ' never picked even when a code text matches a name.
            If it.SubItems(1).Text.Trim <> "" AndAlso names.Contains(it.SubItems(2).Text.Trim) Then it.Selected = True
        Next
    End Sub

    Private Shared Function Vid(name As String) As Integer
        Return CInt(Global.AlviVio.allsubs.varname2varid(name))
    End Function

    '新变量的分布块: a0.vt 中 bgn+1 .. edn 的非空行
    Private Shared Function Block(name As String) As String()
        Dim a = Forms.a0, k As Integer = Vid(name)
        Assert.True(a.bgn(k) > 0, "no distribution block for " & name)
        Return Enumerable.Range(a.bgn(k) + 1, a.edn(k) - a.bgn(k)).Select(Function(j) a.vt(j).Trim).Where(Function(s) s <> "").ToArray()
    End Function

    '分布块中 "取值 计数" 行
    Private Shared Function Counts(name As String) As Dictionary(Of String, Integer)
        Dim d As New Dictionary(Of String, Integer)
        ' The first non-empty line is skipped. Lines containing "|" are statistic rows read by
        ' Stat, and the rest are "value count" pairs.
        For Each l In Block(name).Skip(1).Where(Function(s) Not s.Contains("|"))
            Dim p = l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A repeated value overwrites its earlier count instead of adding to it.
            d(p(0)) = CInt(p(1))
        Next
        Return d
    End Function

    '分布块中 "统计量 | 值" 行的值
    Private Shared Function Stat(name As String, key As String) As Double
        ' First throws when no row has this key, so a missing statistic fails the test.
        Dim l = Block(name).First(Function(s) s.Split("|"c)(0).Trim = key)
        Return Double.Parse(l.Split("|"c)(1).Trim, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Inv(x As Double) As String
        ' The invariant culture gives a "." decimal point, matching how values are written in the
        ' records and the data files.
        Return x.ToString(CultureInfo.InvariantCulture)
    End Function

    '========== 变量列表

    <Fact>
    Public Sub VariableListHidesAVariableShowsItAgainAndShowsItsCodes()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                Pick("AGE")
                ' AGE is an original variable. After hiding, its record in vtxt(2) still starts
                ' with its name, so it is only hidden, not deleted.
                v.hideTheVar()
                Assert.DoesNotContain("AGE", Texts(v, 2))
                Assert.StartsWith("AGE" & ChrW(0), Forms.a0.vtxt(2))
                v.unHideAllVars()
                ' AGE returns at the end of the list, not at its former place.
                Assert.Equal({"ID", "SEX", "GROUP", "SCORE", "CITY", "AGE"}, Texts(v, 2))
                Pick("SEX")
                '一个分类变量的右键菜单: 显示/隐藏编码
                Click(RightClick(v, v, "lstvar_mouseRclick"), "显示/隐藏编码")
                ' The two codes of SEX appear as indented rows right below it, and the label of
                ' code 2 sits in column 3 of item 3.
                Assert.Equal({"ID", "SEX", "    1", "    2", "GROUP"}, Texts(v, 2).Take(5))
                Assert.Equal("    Female", v.Items(3).SubItems(3).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub MarkedVariablesAloneAreShownSortingFoldsCodesAndNamesAreCopied()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                '第 0 列的单击切换 "S"
                For Each nm In {"SCORE", "AGE"}
                    Pick(nm)
                    Dim r = v.SelectedItems(0).Bounds
                    ' x = 5 falls inside column 0, and y is the middle of the selected row, so the
                    ' click toggles that row's S mark.
                    CallPriv(v, "lstvar_mouseclick", v, New MouseEventArgs(MouseButtons.Left, 1, 5, r.Top + r.Height \ 2, 0))
                Next
                Assert.Equal(2, v.sltrows)
                v.showSltVars()
                Assert.Equal({"AGE", "SCORE"}, Texts(v, 2))
                v.unHideAllVars()
                Assert.Equal(6, v.Items.Count)
                CallPriv(v, "selectall")
                Assert.Equal(6, v.sltrows)
                Assert.All(Texts(v, 0), Sub(s) Assert.Equal("S", s))
                CallPriv(v, "selectnone")
                Assert.Equal(0, v.sltrows)

                '排序先收起编码行; 再排序一次方向相反; 数据分布随列表的顺序
                v.showHideAllCCode()
                ' The six variables plus their code rows, 2 + 3 + 3 for the three categorical
                ' variables shown.
                Assert.Equal(6 + 2 + 3 + 3, v.Items.Count)
                SetField(v, "sltcolumn", 2)
                CallPriv(v, "sortcolumn")
                Dim first = Texts(v, 2)
                Dim asc = {"AGE", "CITY", "GROUP", "ID", "SCORE", "SEX"}
                ' The first sort's direction is not fixed here, only that the second sort reverses
                ' it.
                Assert.True(first.SequenceEqual(asc) OrElse first.SequenceEqual(asc.Reverse()), String.Join(" ", first))
                ' Zero shows that sorting collapsed every expanded code row first.
                Assert.Equal(0, v.nVarCodeShow)
                CallPriv(v, "sortcolumn")
                Assert.Equal(first.Reverse(), Texts(v, 2))
                Dim titles = Texts(Forms.MainFrame.dstvw, 0).Where(Function(s) s.EndsWith("-")).ToArray()
                ' Distribution title rows end in "-" after the variable number, and their order
                ' must follow the numbers in the variable list.
                Assert.Equal(Texts(v, 1).Select(Function(s) s & "-"), titles)

                Pick("SCORE", "AGE")
                v.copySltLstItemVname1()
                ' Names are joined in list order, not in the order they were picked.
                Assert.Equal(String.Join(",", Texts(v, 2).Where(Function(s) s = "AGE" Or s = "SCORE")), Clipboard.GetText())

                '保存的选择 (多余的空格): 只列出选中的, 全部显示时其余的按序回来
                Forms.a0.sltvars = "2  5 "
                v.initialOpenVariables1()
                Assert.Equal({"AGE", "SCORE"}, Texts(v, 2))
                v.unHideAllVars()
                ' The other variables come back in descending variable number: CITY 6, GROUP 4,
                ' SEX 3, ID 1.
                Assert.Equal({"AGE", "SCORE", "CITY", "GROUP", "SEX", "ID"}, Texts(v, 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub LabelsAndCodeLabelsAreEnteredForTheSelectedVariable()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                Pick("SEX")
                v.labelvar()
                Dim f = Forms.view_inputlabel
                ' The two radio buttons offer the code mapping either way round, and choosing the
                ' second swaps the code labels.
                Assert.Equal({"1=男 2=女", "1=女 2=男"}, {f.rbn1.Text, f.rbn2.Text})
                f.rbn2.Checked = True
                f.txtinput.Text = "Gender"
                CallPriv(f, "cmdexit_Click", Nothing, EventArgs.Empty)
                ' Records are Chr(0)-separated fields. Field 4 holds the label and field 5 the
                ' tab-separated code labels, while field 1, checked further down, holds the number
                ' of categories.
                Dim r = Forms.a0.vtxt(3).Split(ChrW(0))
                Assert.Equal("Gender", r(4))
                Assert.Equal({"女", "男"}, r(5).Split(ControlChars.Tab).Select(Function(s) s.Trim))
                Assert.Contains("Gender", Texts(v, 3))

                '编码行: 为第二个编码输入注解
                Pick("SEX")
                ' Six items means only variable rows are listed, so the codes are shown first.
                If v.Items.Count = 6 Then v.showVarCCode()
                Dim i = Array.IndexOf(Texts(v, 2), "SEX")
                v.SelectedItems.Clear()
                ' i + 1 is the first code row of SEX and i + 2 the second, so this edits the label
                ' of code 2.
                v.Items(i + 2).Selected = True
                v.labelvar()
                f = Forms.view_inputlabel
                Assert.Equal("男", f.txtinput.Text.Trim)
                f.txtinput.Text = "M"
                CallPriv(f, "cmdexit_Click", Nothing, EventArgs.Empty)
                ' Only the second code label changes; the first keeps its value.
                Assert.Equal("M", Forms.a0.vtxt(3).Split(ChrW(0))(5).Split(ControlChars.Tab)(1))

                '按连续性变量处理: 分类数变为 0
                Pick("GROUP")
                v.labelvar()
                f = Forms.view_inputlabel
                ' For GROUP the second option treats it as continuous, and saving that sets its
                ' category count to 0.
                Assert.Equal("按连续性变量处理", f.rbn2.Text)
                f.rbn2.Checked = True
                CallPriv(f, "cmdexit_Click", Nothing, EventArgs.Empty)
                Assert.Equal("0", Forms.a0.vtxt(4).Split(ChrW(0))(1))
                Assert.Equal("0", v.Items(Array.IndexOf(Texts(v, 2), "GROUP")).SubItems(4).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousAndCategoricalCopiesTakeTheirCodesFromR()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                Pick("GROUP")
                v.set2cont()
                ' The copy is appended as record 7 with 0 categories and a formula that copies
                ' GROUP.
                Assert.Equal({"GROUP.CONT", "0", "0", "GROUP.CONT<-GROUP"}, Forms.a0.vtxt(7).Split(ChrW(0)).Take(4))
                Pick("AGE")
                v.set2catg()
                Dim r = Forms.a0.vtxt(8).Split(ChrW(0))
                ' AGE has 24 distinct values, so the categorical copy has 24 categories. Field 2
                ' lists those values tab separated in invariant format.
                Assert.Equal({"AGE.CATG", "24"}, r.Take(2))
                Assert.Equal(Rows.Select(Function(i) Inv(Age(i))), r(2).Split(ControlChars.Tab))
                ' GROUP's values 1, 2 and 3 each occur 8 times in the 24 rows.
                Assert.Equal(New Dictionary(Of String, Integer) From {{"1", 8}, {"2", 8}, {"3", 8}}, Counts("GROUP.CONT"))
                Assert.Equal({"7", "8"}, Texts(v, 1).Skip(6))
            End Sub)
        ' Messages is read on the test thread after Run returns, when the message box has already
        ' been answered.
        Assert.Contains(Messages, Function(m) m.StartsWith("GROUP 有如下编码: 1 2 3"))
        '超过 100 个取值: 分类型的复本不留下
        Dim d As String = NewDir("manyvalues")
        ' 110 rows with distinct values, more than the 100 that set2catg accepts.
        File.WriteAllText(Path.Combine(d, "many.txt"), "ID" & vbTab & "X" & vbCrLf & String.Join(vbCrLf, Enumerable.Range(1, 110).Select(Function(i) i & vbTab & i * 1.5)) & vbCrLf)
        NewProject(Path.Combine(d, "many.txt"), d, "MANY")
        Messages.Clear()
        Run(Sub()
                Pick("X")
                Forms.MainFrame.varvw.set2catg()
                ' X is variable 2, so its copy would take record 3, and that slot is left empty.
                Assert.Equal("", Forms.a0.vtxt(3))
                Assert.Equal({"ID", "X"}, Texts(Forms.MainFrame.varvw, 2))
            End Sub)
        Assert.Equal("超过100个分类, 不宜按分类变量处理", Messages.Last())
    End Sub

    <Fact>
    Public Sub DerivedVariablesAreDeletedUnlessALaterOneUsesThem()
        Project.Open()
        Dim vsfile As String = Path.Combine(Project.Dir, "vs.txt")
        File.WriteAllText(vsfile, "x")
        Run(Sub()
                Dim a = Forms.a0, v = Forms.MainFrame.varvw
                ' Records 7 to 11 are X1, X2, X3, S1 and S2. X2 uses X1, X3 names both X12 and X1,
                ' and S1 and S2 share one #varstat group and file.
                Dim recs = {Project.Vtxt("X1", 0, "0", "X1<- AGE*2", "x1", " "),
                            Project.Vtxt("X2", 0, "0", "X2<- log(X1)", "x2", " "),
                            Project.Vtxt("X3", 0, "0", "X3<- X12+log(X1)", "x3", " "),
                            Project.Vtxt("S1", 0, "0", "#varstat;g;vs.txt;a;b;c", "s1", " "),
                            Project.Vtxt("S2", 0, "0", "#varstat;g;vs.txt;d;e;f", "s2", " ")}
                For Each rc In recs
                    a.nnv += 1
                    a.vtxt(a.nnv) = rc
                    v.addNewVariable(a.nnv, False)
                Next
                Pick("X1")
                v.hideTheVar()
                ' X1 cannot be removed while X2's formula uses it.
                Assert.Equal("你不能删除 X1 因为它被用来创建另一个新变量 X2", Messages.Last())
                Pick("X2")
                v.hideTheVar()
                ' Removing a derived variable blanks its slot (X2 is record 8) rather than moving
                ' the later records down.
                Assert.Equal("", a.vtxt(8))
                Assert.DoesNotContain("X2", Texts(v, 2))
                '名称须是整个词: X12 不是 X1, log(X1) 是
                Pick("X1")
                v.hideTheVar()
                ' With X2 gone, X3 still blocks the removal, through log(X1) and not through X12.
                Assert.Equal("你不能删除 X1 因为它被用来创建另一个新变量 X3", Messages.Last())
                Assert.True(v.chkvarinformula("Y<- AGE+1", "AGE"))
                Assert.False(v.chkvarinformula("Y<- AGE2+1", "AGE"))
                '同组的 #varstat 变量一起删除, 连同其文件
                Pick("S1")
                ' S1 and S2 are removed together, blanking records 10 and 11, and vs.txt is
                ' deleted (checked after Run).
                v.hideTheVar()
                Assert.Equal({"", ""}, {a.vtxt(10), a.vtxt(11)})
                Assert.Equal({"ID", "AGE", "SEX", "GROUP", "SCORE", "CITY", "X1", "X3"}, Texts(v, 2))
                '原变量只隐藏
                Pick("AGE")
                v.hideTheVar()
                Assert.StartsWith("AGE" & ChrW(0), a.vtxt(2))
                '删除之后再加新变量
                Assert.Equal(12, v.chkaddnewvariable("AGE", 0, "Age"))
            End Sub)
        Assert.False(File.Exists(vsfile))
    End Sub

    <Fact>
    Public Sub DerivedVariablesAreImportedFromAnotherProjectOnce()
        Project.Open()
        Dim other As String = Path.Combine(NewDir("vars-import"), "OTHER.ini")
        Run(Sub()
                Dim a = Forms.a0
                ' AGE gets a different label and AGE2 is added. Saved to _tmp.inm, this becomes
                ' the other project's file.
                a.vtxt(2) = Project.Vtxt("AGE", 0, "", "(num)", "Age (other)", "")
                a.nnv = 7
                a.vtxt(7) = Project.Vtxt("AGE2", 0, "0", "AGE2<- AGE*2", "double age", " ")
                Assert.True(Forms.MainFrame.savetmpini())
            End Sub)
        File.Copy(Path.Combine(Project.Dir, "_tmp.inm"), other)
        ' Reopening returns to the base project, which has no AGE2.
        Project.Open()
        Messages.Clear()
        Run(Sub() Forms.MainFrame.varvw.importNewVariables(other))
        Run(Sub()
                Dim a = Forms.a0
                ' The import adds AGE2 as record 7 and also takes AGE's label from the other file.
                Assert.Equal(7, a.nnv)
                Assert.Equal(Project.Vtxt("AGE2", 0, "0", "AGE2<- AGE*2", "double age", " "), a.vtxt(7))
                Assert.Equal("Age (other)", a.vtxt(2).Split(ChrW(0))(4))
                Assert.Contains("AGE2", Texts(Forms.MainFrame.varvw, 2))
            End Sub)
        Run(Sub() Forms.MainFrame.varvw.importNewVariables(other))
        ' The second import adds nothing and reports AGE2 as already present, so nnv stays 7.
        Assert.Equal({"1 变量被引入!", "无新变量/分析图表被引入" & vbCrLf & "下列变量已存在，没有再被引入: AGE2"}, Messages)
        Assert.Equal(7, [Get](Function() Forms.a0.nnv))
    End Sub

    <Fact>
    Public Sub AllDataAreViewedWithTheDerivedVariables()
        Project.Open()
        Dim xls As String = Path.Combine(Project.Dir, "datastep", "_fullview.xls")
        ' Deleting the old output ensures the file read below comes from this run.
        If File.Exists(xls) Then File.Delete(xls)
        Run(Sub()
                Forms.a0.nnv = 7
                Forms.a0.vtxt(7) = Project.Vtxt("AGE2", 0, "0", "AGE2<- AGE*2", "double age", " ")
                Forms.MainFrame.varvw.viewAllData()
            End Sub)
        Dim lines = File.ReadAllLines(xls)
        Assert.Equal({"ID", "AGE", "SEX", "GROUP", "SCORE", "CITY", "AGE2"}, lines(0).Split(ControlChars.Tab))
        ' Column 6 is AGE2 = 2 × AGE; for example, row 1 gives 43.
        Assert.Equal(Rows.Select(Function(i) Inv(Age(i) * 2)), lines.Skip(1).Select(Function(l) l.Split(ControlChars.Tab)(6)))
        Run(Sub()
                Assert.True(Forms.dataview.Visible)
                Assert.Equal(xls, Forms.dataview.ToolStripStatusLabel3.Text.Replace("\", "/"))
            End Sub)
        '已有的输出: 数据未更新则不再运行 R
        Dim t0 = File.GetLastWriteTime(xls)
        ' Answering No to the "data updated" question skips the R run, which the unchanged write
        ' time confirms.
        Answers.Enqueue(DialogResult.No)
        Run(Sub() Forms.MainFrame.varvw.viewAllData())
        Assert.Equal("数据更新过吗？", Messages.Last())
        Assert.Equal(t0, File.GetLastWriteTime(xls))
    End Sub

    '========== 新变量

    <Fact>
    Public Sub RecodeAndGroupingAreComputedByRAndReadBack()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                '重编码: SEX 1,2 -> 0,1
                Pick("SEX")
                ' SEX reports 2 here and AGE reports 0 below, and the matching dialog is then
                ' opened for each.
                Assert.Equal(2, v.getVtypeShown())
                v.recode()
                Dim rc = Forms.var_recode
                For Each k In {0, 1}
                    rc.lstnewcode.ClearSelected()
                    rc.lstnewcode.SetSelected(k, True)
                    ' Code row k is selected and given the new code k, so codes 1 and 2 become 0
                    ' and 1.
                    CallPriv(rc, "setNewcode", CStr(k))
                Next
                CallPriv(rc, "btnsave_Click", Nothing, EventArgs.Empty)
                '分组: AGE 四分位
                Pick("AGE")
                Assert.Equal(0, v.getVtypeShown())
                v.categorize()
                Dim cg = Forms.var_categorize
                cg.chkq4.Checked = True
                CallPriv(cg, "btnsave_Click", Nothing, EventArgs.Empty)
                ' The two new variables follow the six originals in creation order.
                Assert.Equal({"SEX.NEW", "AGE.Q4"}, Texts(v, 2).Skip(6))
                Assert.Equal("SEX.NEW<- recodevar(SEX,c(1,2),c(0,1))", Forms.a0.vtxt(7).Split(ChrW(0))(3))
                '数据分布的 "刷新": R 计算, ReadNewVarDst 读回
                CallPriv(Forms.MainFrame.dstvw, "refreshVasDist")
                ' SEX alternates by row, so each new code has 12 rows.
                Assert.Equal(New Dictionary(Of String, Integer) From {{"0", 12}, {"1", 12}}, Counts("SEX.NEW"))
                ' With 24 distinct ages, each quartile group holds 6 rows.
                Assert.Equal(New Dictionary(Of String, Integer) From {{"0", 6}, {"1", 6}, {"2", 6}, {"3", 6}}, Counts("AGE.Q4"))
                ' Value rows are a space, the value padded to 14 characters, a space and the
                ' count.
                Assert.Contains(" " & "3".PadRight(14) & " 6", Texts(Forms.MainFrame.dstvw, 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub TransformedAndCorrectedValuesAreComputedByR()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                '两个变量一起取对数: *.NEW
                Pick("AGE", "SCORE")
                v.getVtypeShown()
                v.ftransform()
                Dim ft = Forms.var_ftransform
                ft.chklog.Checked = True
                CallPriv(ft, "btnsave_Click", Nothing, EventArgs.Empty)
                '更正取值: <25 为缺失, >50 为 100
                Pick("AGE")
                v.getVtypeShown()
                v.valedit()
                Dim ed = Forms.var_edit
                ' Ages 21.5, 23 and 24.5 are below 25, giving 3 NA values. Ages 51.5, 53, 54.5 and
                ' 56 are above 50, giving 4 values of 100.
                ed.txtcond1.Text = "<25" : ed.txtnv1.Text = "NA"
                ed.txtcond2.Text = ">50" : ed.txtnv2.Text = "100"
                CallPriv(ed, "btnsave_Click", Nothing, EventArgs.Empty)
                ' AGE.NEW already exists from the log step, so the edited copy is named AGE.NEW1.
                Assert.Equal({"AGE.NEW", "SCORE.NEW", "AGE.NEW1"}, Texts(v, 2).Skip(6))
                Forms.a0.GetNewVarDist()
            End Sub)
        Run(Sub()
                ' The means of the logs are compared to 4 decimal places.
                Assert.Equal(Rows.Average(Function(i) Math.Log(Age(i))), Stat("AGE.NEW", "Mean"), 4)
                Assert.Equal(Rows.Average(Function(i) Math.Log(Score(i))), Stat("SCORE.NEW", "Mean"), 4)
                '取值少于 20 个: 分布块列出各取值的计数
                Dim c = Counts("AGE.NEW1")
                Assert.Equal({3, 4}, {c("NA"), c("100")})
                ' Ages from 25 to 50 are kept unchanged, each as its own value key.
                Assert.Equal(Rows.Where(Function(i) Age(i) >= 25 And Age(i) <= 50).Select(Function(i) Inv(Age(i))), c.Keys.Except({"NA", "100"}))
            End Sub)
    End Sub

    <Fact>
    Public Sub NewVariableFromAnExpressionIsComputedByR()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                v.derivenew()
                Dim f = Forms.var_derive
                ' A leading digit, an existing name and a dot are each rejected with the same
                ' message.
                For Each bad In {"1X", "AGE", "A.B"}
                    f.txtname.Text = bad
                    f.txtexpr.Text = "AGE/10"
                    CallPriv(f, "OK_Button_Click", Nothing, EventArgs.Empty)
                    Assert.Equal("变量名无效或已存在，请重命名！", Messages.Last())
                Next
                f.txtname.Text = "bmi2"
                ' A blank expression is rejected, and nnv stays 6, so nothing was added.
                f.txtexpr.Text = " "
                CallPriv(f, "OK_Button_Click", Nothing, EventArgs.Empty)
                Assert.Equal("请输入 R 表达式！", Messages.Last())
                Assert.Equal(6, Forms.a0.nnv)
                f.txtexpr.Text = "AGE/10 +" & vbCrLf & "SEX"
                f.txtlabel.Text = "an index"
                CallPriv(f, "OK_Button_Click", Nothing, EventArgs.Empty)
                ' The name is stored upper case, and the line break in the expression becomes a
                ' single space after the "<- ".
                Assert.Equal(Project.Vtxt("BMI2", 0, "", "BMI2<- AGE/10 + SEX", "an index", ""), Forms.a0.vtxt(7))
                Assert.Equal("BMI2", Texts(v, 2).Last())
                Forms.a0.GetNewVarDist()
                ' The test treats SEX as 1 + i Mod 2 (2 for odd rows), so the mean is that of
                ' AGE/10 + SEX over all 24 rows.
                Assert.Equal(Rows.Average(Function(i) Age(i) / 10 + 1 + i Mod 2), Stat("BMI2", "Mean"), 4)
            End Sub)
    End Sub

    <Fact>
    Public Sub GroupsByPercentileOfAReferencePopulationAndByCutPoints()
        Project.Open()
        Run(Sub()
                Dim v = Forms.MainFrame.varvw
                Pick("AGE")
                v.getVtypeShown()
                v.categorize()
                Dim cg = Forms.var_categorize
                cg.chkpctl.Checked = True
                cg.txtpctl.Text = "90"
                cg.txtrefpopulation.Text = "SEX=1"
                ' Two groupings are requested in one save: the 90th percentile of a reference
                ' group, and cut points.
                cg.chkcutpoints.Checked = True
                cg.cbxcutpoints.Text = ">="
                cg.txtcutpoints.Text = "40,30"
                CallPriv(cg, "btnsave_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"AGE.P90", "AGE.CS"}, Texts(v, 2).Skip(6))
                Dim cs = Forms.a0.vtxt(8).Split(ChrW(0))
                Assert.Equal("3", cs(1))
                ' The cut points were typed as "40,30" but are sorted ascending, giving three
                ' groups with these labels.
                Assert.Equal({"<30", ">=30, <40", ">=40"}, cs(5).Split(ControlChars.Tab))
                Forms.a0.GetNewVarDist()
                '参照人群 (SEX 为 1) 的第 90 百分位数
                Dim ref = Rows.Where(Function(i) i Mod 2 = 0).Select(Function(i) Age(i)).OrderBy(Function(x) x).ToArray()
                Dim q = ref(9) + 0.9 * (ref(10) - ref(9))
                Dim above = Rows.Count(Function(i) Age(i) > q)
                ' AGE.P90 is 1 for ages above that percentile, counted over all 24 rows.
                Assert.Equal(New Dictionary(Of String, Integer) From {{"0", 24 - above}, {"1", above}}, Counts("AGE.P90"))
                Assert.Equal(New Dictionary(Of String, Integer) From {{"0", Rows.Count(Function(i) Age(i) < 30)},
                             {"1", Rows.Count(Function(i) Age(i) >= 30 And Age(i) < 40)}, {"2", Rows.Count(Function(i) Age(i) >= 40)}}, Counts("AGE.CS"))
            End Sub)
    End Sub

    '========== 数据分布

    <Fact>
    Public Sub DistributionsOpenInTheirOwnWindowAndGoBackOnClose()
        Project.Open()
        Run(Sub()
                Dim m = Forms.MainFrame
                Pick("GROUP")
                ' vidx 4 is GROUP, so its title row "4-" is highlighted.
                Forms.a0.vidx = 4
                m.varvw.viewdatadistribution()
                Assert.True(Forms.view_list.Visible)
                ' The distribution list is moved into view_list and returned to
                ' SplitContainer2.Panel2 when that window closes.
                Assert.Same(Forms.view_list, m.dstvw.Parent)
                Dim t = m.dstvw.Items.Cast(Of ListViewItem).First(Function(it) it.Text = "4-")
                Assert.Equal(Drawing.Color.LightPink, t.BackColor)
                Forms.view_list.Close()
                Assert.False(Forms.view_list.Visible)
                Assert.Same(m.SplitContainer2.Panel2, m.dstvw.Parent)
            End Sub)
    End Sub

    <Fact>
    Public Sub DistributionBlocksCollapseExpandAndSplitLongFormulas()
        Project.Open()
        Run(Sub()
                Dim m = Forms.MainFrame, d = m.dstvw
                Forms.a0.nnv = 7
                ' The formula is long enough to be split over several rows of item text "7", whose
                ' pieces concatenate back to it.
                Dim fml = "LONGVAR<- AGE*2+SCORE/3-GROUP*4+SEX*5+AGE*6+SCORE*7+GROUP*8+SEX*9+AGE*10+SCORE*11"
                Forms.a0.vtxt(7) = Project.Vtxt("LONGVAR", 0, "0", fml, "a long one", " ")
                m.varvw.addNewVariable(7, True)
                Dim rows7 = d.Items.Cast(Of ListViewItem).Where(Function(it) it.Text = "7").Select(Function(it) it.SubItems(1).Text.Trim).Where(Function(s) s <> "").ToArray()
                Assert.True(rows7.Length > 1)
                Assert.Equal(fml, String.Concat(rows7))
                ' Every piece except the last is longer than 70 characters and ends at an operator
                ' or separator.
                Assert.All(rows7.Take(rows7.Length - 1), Sub(s) Assert.True(s.Length > 70 AndAlso "+-*/;,".Contains(s.Last())))

                '双击标题行: 收起, 再双击: 展开
                d.showAllVarDist()
                Dim before = Texts(d, 1)
                Dim dbl = Sub(id As String)
                              Dim it = d.Items.Cast(Of ListViewItem).First(Function(x) x.Text = id)
                              d.EnsureVisible(it.Index)
                              Dim r = it.Bounds
                              ' r.Left + 5 falls in column 0 of the title row, in the middle of
                              ' its height.
                              CallPriv(d, "dst_mouseDclick", d, New MouseEventArgs(MouseButtons.Left, 2, r.Left + 5, r.Top + r.Height \ 2, 0))
                          End Sub
                dbl("3-")
                ' Once collapsed, block 3 has no rows left, so "3-" is followed directly by "4-".
                Assert.Equal({"3-", "4-"}, Texts(d, 0).SkipWhile(Function(s) s <> "3-").Take(2))
                dbl("3-")
                Assert.Equal(before, Texts(d, 1))
                '新变量展开时, 公式的每个 ";" 部分一行
                dbl("7-")
                Assert.Equal("7-", Texts(d, 0).Last())
                dbl("7-")
                ' The formula has no ";", so it expands into one row.
                Assert.Equal({fml}, d.Items.Cast(Of ListViewItem).Where(Function(it) it.Text = "7").Select(Function(it) it.SubItems(1).Text).Where(Function(x) x.Trim <> ""))
                '移动与去除一个变量的块
                d.moveItems("1", "3")
                ' moveItems places block 1 after block 3.
                Assert.Equal({"2-", "3-", "1-", "4-"}, Texts(d, 0).Where(Function(s) s.EndsWith("-")).Take(4))
                d.dropSltVarDist("1")
                Assert.DoesNotContain("1", Texts(d, 0).Select(Function(s) s.TrimEnd("-"c)))
            End Sub)
    End Sub

    '========== 预测值与残差

    '表 575 的设置, X 列表是普通的 (没有平滑项一列: sxf 空, 同 winput)
    Private Shared Function Vset575(y As String, dist As String, x As String, byvar As String, bc As String, lambda As String) As String
        ' The record has 34 fields joined by Chr(0). Only the positions assigned below are set,
        ' and every other field is an empty string.
        Dim f(33) As String
        For k = 0 To 33 : f(k) = "" : Next
        f(0) = y : f(1) = dist : f(3) = x : f(5) = byvar : f(6) = lambda : f(15) = bc : f(25) = "" : f(33) = "0"
        Return String.Join(ChrW(0), f)
    End Function

    <Fact>
    Public Sub PredictedAndResidualVariablesAreComputedThroughGetpred()
        Project.Open()
        Run(Sub()
                Forms.all_Rfunction.winput575("", Vset575("SCORE", "gaussian", "AGE", "", "", ""))
                ' A fit without a lambda adds a predicted and a residual variable.
                Assert.Equal({"SCORE.PRED", "SCORE.RESD"}, Texts(Forms.MainFrame.varvw, 2).Skip(6))
                Forms.a0.GetNewVarDist()
                Assert.Equal(Rows.Average(Function(i) Score(i)), Stat("SCORE.PRED", "Mean"), 3)
                ' With a least-squares fit, the mean prediction equals the mean of SCORE and the
                ' residuals average 0.
                Assert.Equal(0, Stat("SCORE.RESD", "Mean"), 6)
                '预测值是 SCORE 对 AGE 的直线回归
                Dim mx = Rows.Average(Function(i) Age(i)), my = Rows.Average(Function(i) Score(i))
                ' The slope b is Sxy / Sxx, and each prediction is my + b × (AGE - mx). The
                ' smallest prediction over the rows is compared with the Min statistic.
                Dim b = Rows.Sum(Function(i) (Age(i) - mx) * (Score(i) - my)) / Rows.Sum(Function(i) (Age(i) - mx) ^ 2)
                Assert.Equal(Rows.Min(Function(i) my + b * (Age(i) - mx)), Stat("SCORE.PRED", "Min"), 3)
            End Sub)
    End Sub

    <Fact>
    Public Sub PredictionWithALambdaIsOnThatScaleAndOverwritesItsVariable()
        Project.Open()
        Run(Sub()
                Dim a = Forms.a0
                Forms.all_Rfunction.winput575("", Vset575("SCORE", "gaussian", "AGE", "", "", ""))
                Assert.Equal(8, a.nnv)
                '再算一次, 有 lambda: 预测值写回同一变量, 不再有残差
                Forms.all_Rfunction.winput575("", Vset575("SCORE", "gaussian", "AGE", "SEX", "BC", "0.5"))
                Assert.Equal(8, a.nnv)
                Assert.Equal({"SCORE.PRED", "SCORE.RESD"}, Texts(Forms.MainFrame.varvw, 2).Skip(6))
                Dim fml = a.vtxt(7).Split(ChrW(0))(3)
                Assert.StartsWith("#adjusting#SCORE#GAUSSIAN#AGE###SEX#BC#0.5;", fml)
                Assert.Contains("pr.btx<-c(""SEX"",""BC"",""0.5"");", fml)
                ' Record 8 now only takes the second element of the prediction list.
                Assert.Equal("SCORE.RESD <- pr.list[[2]];", a.vtxt(8).Split(ChrW(0))(3))
                a.GetNewVarDist()
                ' The Box-Cox transform with lambda 0.5 is (SCORE^0.5 - 1) / 0.5, and the
                ' prediction mean is on that scale.
                Assert.Equal(Rows.Average(Function(i) (Math.Sqrt(Score(i)) - 1) / 0.5), Stat("SCORE.PRED", "Mean"), 3)
            End Sub)
    End Sub

    '========== 条件与文件名

    '条件对话框 (经 sltcond_*): 所得条件原样放回调用它的文本框
    <Fact>
    Public Sub ConditionDialogsGiveRConditionsThatTxt2RformulaKeeps()
        Project.Open()
        ' The text box is created on the UI thread, which owns it.
        Dim box As TextBox = [Get](Function() New TextBox)
        Dim got As New List(Of String), listed As New List(Of Integer)
        Try
            OnDialog = Function(dlg)
                           Select Case dlg.Name
                               Case "cond_missing"
                                   Dim c = CType(dlg, Global.AlviVio.cond_missing)
                                   c.txtvar1.Text = "age" : c.chkmiss1.Checked = True : c.chkor1.Checked = True
                                   c.txtvar2.Text = "sex" : c.chknmiss2.Checked = True
                               Case "cond_range"
                                   Dim c = CType(dlg, Global.AlviVio.cond_range)
                                   c.txtvar1.Text = "age" : c.cbxc11.Text = ">=" : c.txtc11.Text = "30"
                                   c.cbxc12.Text = "and" : c.cbxc13.Text = "<" : c.txtc12.Text = "40"
                                   c.chkexcludena.Checked = True
                               Case "cond_compare"
                                   Dim c = CType(dlg, Global.AlviVio.cond_compare)
                                   c.txtvar1.Text = "score" : c.cbxc1.Text = ">" : c.txtvar1s.Text = "age"
                               Case Else
                                   Return False
                           End Select
                           '变量清单列出所有变量 (尚未打开过分析表时也是)
                           listed.Add(CType(dlg.Controls.Find("lstvars", True)(0), ListView).Items.Count)
                           CallPriv(dlg, "OK_Button_Click", Nothing, EventArgs.Empty)
                           Return True
                       End Function
            For Each sc As Action In New Action() {AddressOf Global.AlviVio.allsubs.sltcond_missing, AddressOf Global.AlviVio.allsubs.sltcond_range, AddressOf Global.AlviVio.allsubs.sltcond_compare}
                Run(Sub()
                        ' Clearing the default instances forces each dialog to be built anew. The
                        ' result is written into box because it is set as the current popup
                        ' target.
                        Forms.cond_missing = Nothing : Forms.cond_range = Nothing : Forms.cond_compare = Nothing
                        Forms.MainFrame.curPopSltObj = box
                        sc()
                        got.Add(box.Text)
                    End Sub)
            Next
        Finally
            ' OnDialog is cleared even when an assertion fails, so later tests are not answered by
            ' this handler.
            OnDialog = Nothing
        End Try
        Assert.Equal({6, 6, 6}, listed)
        ' Variable names typed in lower case come back upper case in the R conditions.
        Assert.Equal({"is.na(AGE) | !is.na(SEX)", "(!is.na(AGE) & (AGE>=30 & AGE<40))", "SCORE>AGE"}, got)
        ' Passed through txt2Rformula with True, each condition comes back unchanged.
        Assert.All(got, Sub(c) Assert.Equal(c, Global.AlviVio.allsubs.txt2Rformula(c, True)))
    End Sub
End Class
