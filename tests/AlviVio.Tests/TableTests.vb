Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports AlviVio

'分析图表 (winput): 由 a0.addForm 布局, 从 U_<idx>_winput 菜单打开, 填列表, 条件, 保存, 写 R 代码, 运行, 输出
<Collection("ui")>
Public Class TableTests
    '布局: 标题与人群选择 (模式 2), 结局变量列表, 自变量列表, 分层变量 (所有变量), 按钮 (结局变量必填)
    Const Layout As String = "描述统计@2,1@10*100*100@结局变量,3@10*230*100@自变量,5@10*360*2@分层变量,13@10*420*0@1"

    ''' <summary>
    ''' Path of table n's files, folder and file named after the project and number:
    ''' TableFile(".htm") gives Project.Dir\TESTPROJ_1_tbl\TESTPROJ_1_tbl.htm.
    ''' </summary>
    Private Shared Function TableFile(ext As String, Optional n As Integer = 1) As String
        Return Path.Combine(Project.Dir, "TESTPROJ_" & n & "_tbl", "TESTPROJ_" & n & "_tbl" & ext)
    End Function

    ''' <summary>
    ''' Texts of the nodes in tree order.
    ''' </summary>
    Private Shared Function Texts(nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    <Fact>
    Public Sub TableFromItsMenuRunGivesItsHtmWithRsSummaryOfTheVariables()
        Project.Open()
        ' Deleted first so the read below sees only this run's output.
        File.Delete(TableFile(".htm"))
        Run(Sub()
                Dim f = OpenTable(Layout)
                ' Rows of the variable view as the asserts show them: 1 AGE, 2 SEX, 3 GROUP, 4
                ' SCORE, 5 CITY.
                Drop(f, f.lstyvar, 4)
                Drop(f, f.lstxvar, 1, 2)
                Drop(f, f.cbxbyvar, 3)
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
            End Sub)
        ' Nodes 0 and 1 exist before any table, so node 2 is the first table; its two children are
        ' the .R and .htm; waits up to 60.
        Assert.True(Until(Function() Forms.MainFrame.trvw.Nodes.Count > 2 AndAlso Forms.MainFrame.trvw.Nodes(2).Nodes.Count = 2, 60), "the run gave no output node")
        Dim h = File.ReadAllText(TableFile(".htm"))
        Assert.Contains("<li>SCORE</li>", h)
        Assert.Contains("<li>AGE SEX</li>", h)
        ' GROUP is compared ignoring case.
        Assert.Contains("<li>GROUP</li>", h, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("<p>24 records.", h)
        ' The mean here, 62.08, is also the single group mean of the graph test, from the same 24
        ' records.
        Assert.Contains("52.00   56.75   61.80   62.08   67.97   73.30", h) 'R 对 SCORE 的 summary
        Run(Sub()
                Dim mf = Forms.MainFrame
                Assert.Equal("描述统计", mf.trvw.Nodes(2).Text)
                Assert.Equal({"TESTPROJ_1_tbl.R", "TESTPROJ_1_tbl.htm"}, Texts(mf.trvw.Nodes(2).Nodes))
                Assert.Equal(1, Forms.a0.ntable)
                ' tabl holds ":501", the index of the U_501_winput menu that opened the form.
                Assert.Contains(":501", Forms.a0.tabl)
                Assert.Equal(TableFile(".htm"), mf.wb.Url.LocalPath)
            End Sub)
    End Sub

    <Fact>
    Public Sub LayoutStringPlacesLabelsAndFillsTheControlsItNames()
        Project.Open()
        Run(Sub()
                ' Comma-split sections: title and mode 1 (title box, no population box); section
                ' 1, outcome list at 20,90 height 120 of kind 2; section 3, predictors with an
                ' extra 自由度 column; section 5, choices 全部/男/女; section 10, four choices of which 2
                ' are kept; section 13, button settings with R version 422 and button texts.
                Dim f = OpenTable("Linear regression (adjusted)@1,1@20*90*120@应变量@2,3@20*240*100@自变量@自由度,5@20*370*全部*男*女@人群,10@20*420*A*B*C*D@列@2,13@20*480*0@1@422@;保存;运行")
                Assert.Equal("Linear regression (adjusted)", f.lbltable.Text)
                Assert.True(f.txttitle.Visible)
                Assert.False(f.cbxpopslt.Visible)
                Assert.Equal("Linear regression ", f.txttitle.Text) '15 个字符以上的标题只取 "(" 之前
                Assert.Equal("应变量", f.lblyvar.Text)
                Assert.Equal(New Point(20, 90), f.lblyvar.Location)
                ' The list sits 5 right of and 20 below its label: (20,90) gives (25,110).
                Assert.Equal(New Point(25, 110), f.lstyvar.Location)
                Assert.Equal(120, f.lstyvar.Height)
                Assert.Equal(2, f.ylstidx)
                Assert.Equal(5, f.lstxvar.Columns.Count)
                Assert.Equal("自由度", f.lstxvar.Columns(4).Text)
                Assert.Equal({"全部", "男", "女"}, f.cbxbyvar.Items.Cast(Of String).ToArray())
                Assert.Equal("全部", f.cbxbyvar.Text)
                Assert.Equal({"A", "B"}, f.cbxcolprn.Items.Cast(Of String).ToArray())
                Assert.False(f.btnrefresh.Visible)
                Assert.Equal("保存", f.btnsave.Text)
                Assert.Equal("运行", f.btnrun.Text)
                Assert.False(f.lstcovf.Visible)
                Assert.False(f.chkcox.Visible)
                Assert.Equal("422", f.thisTableRversion)
                Drop(f, f.lstyvar, 4)
                Assert.True(f.getStrTbVset())
                ' strtbvset is one string of fields split by ChrW(0): index 0 the outcome, 5 the
                ' subgroup choice, 13 the title.
                Dim v = Split(f.strtbvset, ChrW(0))
                Assert.Equal({"SCORE", "全部", "1", "Linear regression "}, {v(0), v(5), v(8), v(13)})
            End Sub)
    End Sub

    <Fact>
    Public Sub RunRefusesMissingFieldsAndVariablesUsedTwice()
        Project.Open()
        Messages.Clear()
        Run(Sub()
                ' "1-5" in the button section makes section 5, the subgroup, required along with
                ' the outcome.
                Dim f = OpenTable(Layout.Replace("13@10*420*0@1", "13@10*420*0@1-5"))
                ' Each run below fails on one rule: no outcome, then no subgroup, then SCORE in
                ' two lists, then GROUP in two lists.
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
                Drop(f, f.lstyvar, 4)
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
                ' A continuous variable is refused as subgroup without a message, as the count of
                ' 4 shows.
                Drop(f, f.cbxbyvar, 4) '连续变量不能分层
                Assert.Equal("", f.cbxbyvar.Text)
                Drop(f, f.cbxbyvar, 3)
                Drop(f, f.lstxvar, 4)
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
                f.lstxvar.Items.Clear()
                Drop(f, f.lstxvar, 3)
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"Missing: 结局变量", "Missing: 分层变量", "*SCORE* 变量重复使用！"}, Messages.Take(3).ToArray())
                Assert.Equal("*GROUP* 变量重复使用！", Messages(3), ignoreCase:=True)
                Assert.Equal(4, Messages.Count)
                ' Refused runs save no table and add no tree node.
                Assert.Equal(0, Forms.a0.ntable)
                Assert.Equal(2, Forms.MainFrame.trvw.Nodes.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub DropsGiveEachOutcomeItsFamilyAndKeepTextAndRepeatsOut()
        Project.Open()
        Messages.Clear()
        Run(Sub()
                ' Section 2 here brings the Cox checkbox; in the layout of the test above it stays
                ' hidden.
                Dim f = OpenTable("表@2,1@10*100*100@结局变量@2,2@300*100@Cox,3@10*230*100@自变量,13@10*420*0@1")
                ' SEX, GROUP, SCORE, SEX again, CITY: the repeat and the text variable are kept
                ' out; the others get a family by their values.
                Drop(f, f.lstyvar, 2)
                Drop(f, f.lstyvar, 3)
                Drop(f, f.lstyvar, 4)
                Drop(f, f.lstyvar, 2)
                Drop(f, f.lstyvar, 5)
                ' Columns 1, 4 and 5 are name, family and link; empty cells leave trailing spaces.
                Assert.Equal({"SEX Binomial Logit", "GROUP Ordinal  ", "SCORE Gaussian Identity"}, Rows(f.lstyvar, 1, 4, 5))
                Answers.Enqueue(DialogResult.No)
                ' A text predictor asks first: No leaves the list empty, Yes adds CITY; the first
                ' message came from the outcome drop.
                Drop(f, f.lstxvar, 5)
                Assert.Equal(0, f.lstxvar.Items.Count)
                Answers.Enqueue(DialogResult.Yes)
                Drop(f, f.lstxvar, 5)
                Assert.Equal({"CITY"}, Rows(f.lstxvar, 1))
                Assert.Equal({"CITY 是字符型，需要转换成数字型才能分析！", "CITY 是字符型, 确定要使用它吗?", "CITY 是字符型, 确定要使用它吗?"}, Messages.ToArray())
                '列表内拖动: SCORE 移到最前
                SelectOnly(f.lstyvar, 2)
                ' The drop point is over item 0, so the selected SCORE moves there.
                Dim pt = f.lstyvar.PointToScreen(f.lstyvar.Items(0).Bounds.Location + New Size(2, 2))
                CallPriv(f, "lstyvar_DragDrop", f.lstyvar, New DragEventArgs(Nothing, 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move))
                Assert.Equal({"SCORE", "SEX", "GROUP"}, Rows(f.lstyvar, 1))
                'Cox 模型: 只留二分类与单值的结局, 其处理方法为 Breslow
                f.chkcox.Checked = True
                ' Under Cox only SEX is left, AGE is not added, and column 4 becomes the
                ' repeated-event handling; unchecking brings back Binomial Logit.
                Drop(f, f.lstyvar, 1)
                Assert.Equal({"SEX Breslow  "}, Rows(f.lstyvar, 1, 4, 5))
                Assert.Equal("重复事件处理", f.lstyvar.Columns(4).Text)
                f.chkcox.Checked = False
                Assert.Equal({"SEX Binomial Logit"}, Rows(f.lstyvar, 1, 4, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub ListMenusCopyPasteDeleteAndChangeTheOutcomeFamily()
        Project.Open()
        Messages.Clear()
        Run(Sub()
                Dim f = OpenTable(Layout)
                Drop(f, f.lstxvar, 1, 2)
                f.lstxvar.Items(0).Selected = True
                f.lstxvar.Items(1).Selected = True
                Click(RightClick(f, f.lstxvar), "复制变量清单")
                ' The copy puts the selected names on the clipboard joined by commas.
                Assert.Equal("AGE,SEX", Clipboard.GetText())
                Click(RightClick(f, f.lstyvar), "粘贴变量")
                ' Pasting into the outcome list gives each variable its family, as a drop does.
                Assert.Equal({"AGE Gaussian Identity", "SEX Binomial Logit"}, Rows(f.lstyvar, 1, 4, 5))
                '更改联系函数 (vchg_yvar): poisson 的联系函数总是 log
                SelectOnly(f.lstyvar, 0)
                Click(RightClick(f, f.lstyvar), "更改联系函数")
                Dim v = Forms.vchg_yvar
                ' The family dialog's title is the variable's label.
                Assert.Equal("Age in years", v.Text)
                v.cbxdist.Text = "poisson"
                ' identity is asked for, but poisson is saved with log and the message names log
                ' as its link.
                v.cbxlink.Text = "identity"
                v.btnsave.PerformClick()
                Assert.Equal({"AGE poisson log", "SEX Binomial Logit"}, Rows(f.lstyvar, 1, 4, 5))
                '所有结局变量: Gamma 用非默认联系函数 (不用默认值)
                SelectOnly(f.lstyvar, 1)
                Click(RightClick(f, f.lstyvar), "更改联系函数")
                v = Forms.vchg_yvar
                ' chkforall applies the change to every outcome; Gamma's default is inverse, and
                ' No keeps log.
                v.chkforall.Checked = True
                v.cbxdist.Text = "Gamma"
                v.cbxlink.Text = "log"
                Answers.Enqueue(DialogResult.No)
                v.btnsave.PerformClick()
                Assert.Equal({"AGE Gamma log", "SEX Gamma log"}, Rows(f.lstyvar, 1, 4, 5))
                '删除: 答否则不删
                SelectOnly(f.lstyvar, 0)
                Answers.Enqueue(DialogResult.No)
                ' No keeps both rows; the second delete, with no answer queued, removes the
                ' selected AGE.
                Click(RightClick(f, f.lstyvar), "删除")
                Assert.Equal(2, f.lstyvar.Items.Count)
                Click(RightClick(f, f.lstyvar), "删除")
                Assert.Equal({"SEX"}, Rows(f.lstyvar, 1))
                Assert.Equal({"AGE SEX", "默认联系函数是：log", "默认联系函数是：inverse, 你要用默认值吗？", "你要删除所选条目吗？", "你要删除所选条目吗？"}, Messages.ToArray())
                '分布选择 (第 3 种结局列表)
                Dim g = OpenTable(Layout.Replace("结局变量,3@", "结局变量@3,3@"))
                Drop(g, g.lstyvar, 4)
                SelectOnly(g.lstyvar, 0)
                Click(RightClick(g, g.lstyvar), "negbin")
                Assert.Equal({"SCORE negbin log"}, Rows(g.lstyvar, 1, 4, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub ConditionsFromTheSelectionMenuBecomeTheTablesWhere()
        Project.Open()
        Messages.Clear()
        File.Delete(TableFile(".htm"))
        Run(Sub()
                Dim f = OpenTable(Layout)
                ' The population box's right-click handler does not follow the target.Name &
                ' "_mouseup" pattern, so it is named.
                Dim m = RightClick(f, f.cbxpopslt, "cbxpopslt_mouseRclick")
                'AGE >= 30, 前面是 bracket 框的文字
                Dim ageFrom30 = Sub(bracket As String) OnNextDialog(Sub(d As cond_range)
                                                                        PickVar(d.lstvars, "AGE")
                                                                        d.btnvar1.PerformClick()
                                                                        d.txtc11.Text = "30"
                                                                        d.cbxvar1.Text = bracket
                                                                        d.OK_Button.PerformClick()
                                                                        '括号不配对时对话框不关闭, 只能取消
                                                                        If d.Visible Then d.Cancel_Button.PerformClick()
                                                                    End Sub)
                Assert.Equal({"输入条件：", "变量是否缺失", "变量取值范围", "两变量比较"}, m.Items.Cast(Of ToolStripItem).Select(Function(x) x.Text.Trim).ToArray())
                '括号不配对: 提示, 对话框留着, 取消后条件为空
                ageFrom30("(")
                Click(m, "变量取值范围")
                ' After the cancel the dialog result is Cancel and the box stays empty.
                Assert.Equal(DialogResult.Cancel, Forms.cond_range.DialogResult)
                Assert.Equal("", f.cbxpopslt.Text)
                Assert.Equal({"左刮号与右刮号不相称！"}, Messages.ToArray())
                '取值范围: AGE >= 30, 缺失值除外
                ageFrom30(" ")
                Click(RightClick(f, f.cbxpopslt, "cbxpopslt_mouseRclick"), "变量取值范围")
                ' The range condition also excludes missing values: AGE with " " before it gives
                ' "(!is.na(AGE) & (AGE>=30))".
                Assert.Equal("(!is.na(AGE) & (AGE>=30))", f.cbxpopslt.Text)
                '是否缺失: AGE 不缺失 或 SCORE 缺失
                OnNextDialog(Sub(d As cond_missing)
                                 PickVar(d.lstvars, "AGE")
                                 d.btnvar1.PerformClick()
                                 d.chkor1.Checked = True
                                 PickVar(d.lstvars, "SCORE")
                                 d.btnvar2.PerformClick()
                                 d.chkmiss2.Checked = True
                                 d.OK_Button.PerformClick()
                             End Sub)
                Click(RightClick(f, f.cbxpopslt, "cbxpopslt_mouseRclick"), "变量是否缺失")
                ' chkor1 joins the first condition to the next with |, and chkmiss2 tests the
                ' second variable for missing.
                Assert.Equal("!is.na(AGE) | is.na(SCORE)", f.cbxpopslt.Text)
                '两变量比较: 第一次选变量, 第二次选比较的变量
                OnNextDialog(Sub(d As cond_compare)
                                 PickVar(d.lstvars, "AGE")
                                 d.btnvar1.PerformClick()
                                 PickVar(d.lstvars, "SCORE")
                                 d.btnvar1.PerformClick()
                                 d.OK_Button.PerformClick()
                             End Sub)
                Click(RightClick(f, f.cbxpopslt, "cbxpopslt_mouseRclick"), "两变量比较")
                ' Picking twice with btnvar1 gives both sides: AGE first, SCORE as the compared
                ' variable, with >= between.
                Assert.Equal("AGE>=SCORE", f.cbxpopslt.Text)
                '键入的条件: = 与 and 换成 R 的 == 与 &
                f.cbxpopslt.Text = "AGE=30 and SEX!=1"
                Drop(f, f.lstyvar, 4)
                Assert.True(f.getStrTbVset())
                ' Field 12 of strtbvset is the selection; the typed text is stored in R form.
                Assert.Equal("AGE==30 & SEX!=1", Split(f.strtbvset, ChrW(0))(12))
                f.cbxpopslt.Text = "(!is.na(AGE) & (AGE>=30))"
                CallPriv(f, "btnrun_Click", Nothing, EventArgs.Empty)
            End Sub)
        Assert.True(Until(Function() File.Exists(TableFile(".htm")), 60), "the run wrote no .htm")
        ' The selection shows in the .htm HTML-escaped, & as &amp; and > as &gt;.
        Assert.Contains("<li>(!is.na(AGE) &amp; (AGE&gt;=30))</li>", File.ReadAllText(TableFile(".htm")))
    End Sub

    <Fact>
    Public Sub SurveyDesignIsSavedWithTheTableAndComesBackWithIt()
        Project.Open()
        Run(Sub()
                ' Sections 21 and 25 add the survey design checkbox and the weight box.
                Dim f = OpenTable(Layout & ",21@10*470@复杂抽样设计,25@10*500@权重")
                f.chksvydesign.Checked = True
                f.cbxweight.Text = "score"
                ' Choosing a weight unchecks the design.
                Assert.False(f.chksvydesign.Checked) '权重与抽样设计只用其一
                f.chksvydesign.Checked = True
                OnNextDialog(Sub(d As svydesign)
                                 d.cbxid.Text = "id"
                                 d.cbxstrata.Text = "group"
                                 d.cbxweight.Text = "score: Test score"
                                 d.chknest.Checked = True
                                 d.OK_Button.PerformClick()
                             End Sub)
                ' chksvy_Click opens the design dialog; its answers are stored in a0.svydesign in
                ' upper case, the weight cut at ":", and the weight box is cleared.
                CallPriv(f, "chksvy_Click", f.chksvydesign, EventArgs.Empty)
                Assert.Equal("ID GROUP SCORE 1 0", Forms.a0.svydesign)
                Assert.Equal("", f.cbxweight.Text)
                Forms.svydesign.Dispose() '下次打开的设计窗口从 a0.svydesign 读入
                Drop(f, f.lstyvar, 4)
                CallPriv(f, "btnsave_Click", Nothing, EventArgs.Empty)
                ' Field 27 of saved table 1 carries the design.
                Assert.Equal("ID GROUP SCORE 1 0", Split(Forms.a0.strtbvset(1), ChrW(0))(27))
                '从目录树重新打开: 抽样设计恢复
                Forms.a0.svydesign = ""
                ' Selecting another node and then node 2 reopens table 1 as a new form built from
                ' the saved settings.
                Forms.MainFrame.trvw.SelectedNode = Forms.MainFrame.trvw.Nodes(1)
                Forms.MainFrame.trvw.SelectedNode = Forms.MainFrame.trvw.Nodes(2)
                Dim g As winput = Forms.MainFrame.curFormObj
                Assert.NotSame(f, g)
                Assert.Equal({"SCORE"}, Rows(g.lstyvar, 1))
                Assert.True(g.chksvydesign.Checked)
                Assert.Equal("ID GROUP SCORE 1 0", Forms.a0.svydesign)
                '再开设计窗口: 各项按已存的设计填好; 取消则清除设计
                OnNextDialog(Sub(d As svydesign)
                                 Assert.Equal("id", d.cbxid.Text.ToLower)
                                 Assert.Equal("group", d.cbxstrata.Text)
                                 Assert.Equal("score: Test score", d.cbxweight.Text)
                                 Assert.True(d.chknest.Checked)
                                 d.Cancel_Button.PerformClick()
                             End Sub)
                ' Cancelling the design dialog clears a0.svydesign.
                CallPriv(g, "chksvy_Click", g.chksvydesign, EventArgs.Empty)
                Assert.Equal("", Forms.a0.svydesign)
            End Sub)
    End Sub

    <Fact>
    Public Sub SavingAChangedTableAsksWhetherItIsANewOne()
        Project.Open()
        Messages.Clear()
        Run(Sub()
                Dim mf = Forms.MainFrame
                Dim f = OpenTable(Layout)
                Drop(f, f.lstyvar, 4)
                ' The first save of a new form creates table 1.
                CallPriv(f, "btnsave_Click", Nothing, EventArgs.Empty)
                Assert.Equal(1, Forms.a0.ntable)
                Dim first = Forms.a0.strtbvset(1)
                mf.trvw.SelectedNode = mf.trvw.Nodes(1)
                mf.trvw.SelectedNode = mf.trvw.Nodes(2)
                Dim g As winput = mf.curFormObj
                Assert.Equal(1, g.thisTableNumber)
                Drop(g, g.lstxvar, 1)
                ' The form has changed since the save, so saving asks whether it is a new table;
                ' Cancel leaves table 1 as it was.
                Answers.Enqueue(DialogResult.Cancel)
                CallPriv(g, "btnsave_Click", Nothing, EventArgs.Empty)
                Assert.Equal(1, Forms.a0.ntable)
                Assert.Equal(first, Forms.a0.strtbvset(1))
                ' Yes saves as table 2, named TESTPROJ_2_tbl; field 3 holds the predictors.
                Answers.Enqueue(DialogResult.Yes)
                CallPriv(g, "btnsave_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, Forms.a0.ntable)
                Assert.Equal("TESTPROJ_2_tbl", Split(Forms.a0.strtbtitle(2), ChrW(0))(1))
                Assert.Equal("AGE", Split(Forms.a0.strtbvset(2), ChrW(0))(3))
                Drop(g, g.lstxvar, 2)
                ' g is now table 2: No overwrites it with AGE SEX, table 1 untouched.
                Answers.Enqueue(DialogResult.No)
                CallPriv(g, "btnsave_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, Forms.a0.ntable)
                Assert.Equal("AGE SEX", Split(Forms.a0.strtbvset(2), ChrW(0))(3))
                Assert.Equal("TESTPROJ_2_tbl", Split(Forms.a0.strtbtitle(2), ChrW(0))(1))
                Assert.Equal(first, Forms.a0.strtbvset(1))
                Assert.Equal({"保存为一个新图表", "保存为一个新图表", "保存为一个新图表"}, Messages.ToArray())
                CallPriv(g, "btnsave_Click", Nothing, EventArgs.Empty) '未改: 不问
                Assert.Equal(3, Messages.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub TablesReorderByDragAndDeleteAndNewNamesStayUnique()
        Project.Open()
        Run(Sub()
                Dim mf = Forms.MainFrame
                ' Tables A and B are saved in order, becoming tree nodes 2 and 3.
                For Each t In {"A", "B"}
                    Dim f = OpenTable(Layout)
                    Drop(f, f.lstyvar, 4)
                    f.txttitle.Text = t
                    CallPriv(f, "btnsave_Click", Nothing, EventArgs.Empty)
                Next
                ' Writes B's R code; it comes asynchronously, hence the wait below.
                Click(NodeMenu(mf.trvw.Nodes(3)), "编写R程序作此表/图")
            End Sub)
        Assert.True(Until(Function() Forms.MainFrame.trvw.Nodes(3).Nodes.Count = 1), "no R code for table B")
        Run(Sub()
                Dim mf = Forms.MainFrame
                '把 B 拖到 A 上
                Dim b = mf.trvw.Nodes(3)
                mf.trvw.SelectedNode = b
                Dim pt = mf.trvw.PointToScreen(mf.trvw.Nodes(2).Bounds.Location + New Size(2, 2))
                ' Dropping B on A's node swaps them in the tree and in strtbtitle; B keeps its
                ' TESTPROJ_2_tbl files.
                mf.trvw_DragDrop(mf.trvw, New DragEventArgs(New DataObject(b), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move))
                Assert.Equal({"B", "A"}, {mf.trvw.Nodes(2).Text, mf.trvw.Nodes(3).Text})
                Assert.Equal({"TESTPROJ_2_tbl.R"}, Texts(mf.trvw.Nodes(2).Nodes))
                Assert.Equal({"B", "A"}, {Split(Forms.a0.strtbtitle(1), ChrW(0))(0), Split(Forms.a0.strtbtitle(2), ChrW(0))(0)})
                '删除 A (现为第 2 张): 其目录删去
                mf.trvw.SelectedNode = mf.trvw.Nodes(3)
                ' A is now node 3 but its files are TESTPROJ_1_tbl, and that folder is removed.
                Click(NodeMenu(mf.trvw.Nodes(3)), "删除此表/图")
                Assert.Equal(1, Forms.a0.ntable)
                Assert.Equal({"B"}, Texts(mf.trvw.Nodes).Skip(2).ToArray())
                Assert.False(Directory.Exists(Path.GetDirectoryName(TableFile(".R", 1))))
                '新表取第 2 号, 其名已被 B 占用: 加后缀
                Dim f = OpenTable(Layout)
                Drop(f, f.lstyvar, 4)
                f.txttitle.Text = "C"
                CallPriv(f, "btnsave_Click", Nothing, EventArgs.Empty)
                ' Number 2 gives TESTPROJ_2_tbl, already used by B, so the name gets "1" appended.
                Assert.Equal("TESTPROJ_2_tbl1", Split(Forms.a0.strtbtitle(2), ChrW(0))(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub TreeMenusWriteRunLogEditShowAndDeleteTheTablesCode()
        Project.Open()
        Messages.Clear()
        Run(Sub()
                Dim f = OpenTable(Layout)
                Drop(f, f.lstyvar, 4)
                CallPriv(f, "btnsave_Click", Nothing, EventArgs.Empty)
                ' Writes the R code without running it, so no .htm exists yet.
                Click(NodeMenu(Forms.MainFrame.trvw.Nodes(2)), "编写R程序作此表/图")
            End Sub)
        Assert.True(Until(Function() Forms.MainFrame.trvw.Nodes(2).Nodes.Count = 1), "no R code node")
        Assert.False(File.Exists(TableFile(".htm"))) '只写代码, 不运行
        Assert.Contains("pm <- ""SCORE$", File.ReadAllText(TableFile(".R")))
        Run(Sub()
                Dim mf = Forms.MainFrame
                Dim code = mf.trvw.Nodes(2).Nodes(0)
                Dim m = NodeMenu(code)
                ' Before a run the code node has these three items; after the run its menu also
                ' has 查看运行记录.
                Assert.Equal({"运行R程序", "删除", "调用R编改程序"}, m.Items.Cast(Of ToolStripItem).Select(Function(x) x.Text).ToArray())
                Click(m, "运行R程序")
                ' This run is synchronous: the .htm exists right after the click.
                Assert.True(File.Exists(TableFile(".htm")))
                Assert.Equal({"TESTPROJ_1_tbl.R", "TESTPROJ_1_tbl.htm"}, Texts(mf.trvw.Nodes(2).Nodes))
                Click(NodeMenu(code), "查看运行记录")
                Assert.Contains("> proc.time()", mf.txtview.Text)
                '输出文件: .htm 在网页窗口, .log 在文本窗口
                Dim outs = NodeMenu(mf.trvw.Nodes(2).Nodes(1))
                ' Sorted because the menu order is not asserted.
                Assert.Equal({"TESTPROJ_1_tbl.htm", "TESTPROJ_1_tbl.log"}, outs.Items.Cast(Of ToolStripItem).Select(Function(x) x.Text).OrderBy(Function(x) x).ToArray())
                Click(outs, "TESTPROJ_1_tbl.htm")
                Assert.True(Forms.view_webshow.Visible)
                Click(NodeMenu(mf.trvw.Nodes(2).Nodes(1)), "TESTPROJ_1_tbl.log")
                Assert.Contains("> proc.time()", Forms.view_text.txt.Text)
                '编改程序: Rgui (替身) 执行代码
                File.Delete(TableFile(".htm"))
                ' Rgui runs the code asynchronously; the waits below see the new .htm and the page
                ' window showing it.
                Click(NodeMenu(code), "调用R编改程序")
            End Sub)
        Assert.True(Until(Function() File.Exists(TableFile(".htm"))), "Rgui did not run the code")
        Assert.True(Until(Function() Forms.view_webshow.WebBrowser1.Url IsNot Nothing AndAlso Forms.view_webshow.WebBrowser1.Url.LocalPath = TableFile(".htm")))
        Run(Sub()
                Dim mf = Forms.MainFrame
                Answers.Enqueue(DialogResult.No)
                ' No keeps the .R; the second delete removes every file in the table's folder and
                ' the node's children.
                Click(NodeMenu(mf.trvw.Nodes(2).Nodes(0)), "删除")
                Assert.True(File.Exists(TableFile(".R")))
                Click(NodeMenu(mf.trvw.Nodes(2).Nodes(0)), "删除")
                Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(TableFile(".R"))))
                Assert.Equal(0, mf.trvw.Nodes(2).Nodes.Count)
                Assert.Equal({"你要删除它吗？", "你要删除它吗？"}, Messages.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub GraphGroupsRewriteThePointSelectionRunRAndSwitchThePlot()
        Project.Open()
        '图形表的程序与页面 (服务为作图的表给出的形式): 点选部分在 SELECT.POINTS 之间, 页面的曲线选择在 //SWITCH 之间
        Dim d = Path.Combine(Project.Dir, "GRAPH1")
        Directory.CreateDirectory(d)
        Dim html = Path.Combine(d, "GRAPH1.html")
        ' page builds the graph page: the selected point ids in div "selected" and the plot switch
        ' between the two //SWITCH lines.
        Dim page = Function(sel As String) "<html><body><div id=""selected"">" & sel & "</div><div id=""group1""></div><div id=""group2""></div>" & vbLf &
                                   "<script>" & vbLf & "//SWITCH" & vbLf & "var y = v; var psmooth = 1;" & vbLf & "//SWITCH" & vbLf & "</script></body></html>"
        File.WriteAllText(html, page("3,5"))
        ' The R program reads the data, computes SCORE means by the slt.0 groups and writes them
        ' into the page's first line as a means block.
        File.WriteAllText(Path.Combine(d, "GRAPH1.R"), String.Join(vbLf, {
            "setwd(""" & d & """)",
            "e <- new.env(); load(""" & Path.Combine(Project.Dir, "data.Rdata") & """, e); d <- get(ls(e)[1], e); names(d) <- toupper(names(d))",
            "tmp.id <- d$ID",
            "######SELECT.POINTS######",
            "slt.0<-rep(0,length(tmp.id))",
            "######SELECT.POINTS######",
            "m <- tapply(d$SCORE, slt.0, mean)",
            "writeLines(c(sub('<pre.*', '', readLines('GRAPH1.html')[1]), paste0('<pre id=""means"">', paste(names(m), format(m), collapse = ' '), '</pre>'),",
            "  readLines('GRAPH1.html')[-1]), 'GRAPH1.html')", ""}))
        '目录树中表的输出 GRAPH1.html: 页面显示在 MainFrame.wb
        Run(Sub()
                ' The nodes are added by hand; selecting the .html child shows the page in
                ' MainFrame.wb.
                Dim t = Forms.MainFrame.trvw.Nodes.Add("GRAPH1")
                t.Nodes.Add("GRAPH1.R")
                Forms.MainFrame.trvw.SelectedNode = t.Nodes.Add("GRAPH1.html")
            End Sub)
        Assert.True(Until(Function() Forms.MainFrame.wb.Url IsNot Nothing AndAlso Forms.MainFrame.wb.Url.LocalPath = html AndAlso Forms.MainFrame.wb.Document IsNot Nothing))
        Dim rcode = Path.Combine(d, "GRAPH1.R")
        '存为第一组 (页面上所选的点), 先不更新图形; 再存一次 (对话框之后页面仍可读), 更新图形: 程序的点选部分改写, R 重算
        Run(Sub()
                ' First save, No: the group is stored but the plot is not updated; second save,
                ' Yes: the .R's selection block is rewritten and R is run.
                Answers.Enqueue(DialogResult.No)
                CallPriv(Forms.MainFrame, "save2group1_Click", Nothing, EventArgs.Empty)
                Answers.Enqueue(DialogResult.Yes)
                CallPriv(Forms.MainFrame, "save2group1_Click", Nothing, EventArgs.Empty)
            End Sub)
        ' The page's "3,5" becomes tmp.grp1, and the ids found in tmp.id are marked 1 in slt.0.
        Assert.Contains("tmp.grp1<-c(3,5)", File.ReadAllText(rcode))
        Assert.Contains("slt.0[match(tmp.grp1,tmp.id)]<-1", File.ReadAllText(rcode))
        ' Group 0 holds the 22 other records: 22 × 61.64545 + 2 × 66.9 = 1490, and 1490 / 24 =
        ' 62.08333, the single mean once the group is cleared.
        Assert.Contains("<pre id=""means"">0 61.64545 1 66.90000</pre>", File.ReadAllText(html)) 'R: SCORE 的均数, 其余与所选 (ID 3, 5)
        Assert.Contains("var y = v; var psmooth = 1;", File.ReadAllText(html))
        '残差图与预测图: 页面的 //SWITCH 一段
        Run(Sub() CallPriv(Forms.MainFrame, "plotresd_Click", Nothing, EventArgs.Empty))
        ' The residual plot puts "var y = r; var psmooth = 0;" between the //SWITCH lines; CRLF is
        ' turned into LF before comparing.
        Assert.Contains("//SWITCH" & vbLf & "var y = r; var psmooth = 0;" & vbLf & "//SWITCH", File.ReadAllText(html).Replace(vbCrLf, vbLf))
        '清除第一组并更新: 第二组取自页面 (空), R 重算, 图形保持残差图
        Run(Sub()
                Answers.Enqueue(DialogResult.Yes)
                ' Clearing group 1 leaves tmp.grp1 empty, every record in group 0, and the
                ' residual plot in place.
                CallPriv(Forms.MainFrame, "cleargroup1_Click", Nothing, EventArgs.Empty)
            End Sub)
        Assert.Contains("tmp.grp1<-c()", File.ReadAllText(rcode))
        Assert.Contains("<pre id=""means"">0 62.08333</pre>", File.ReadAllText(html))
        Assert.Contains("var y = r; var psmooth = 0;", File.ReadAllText(html))
        Run(Sub() CallPriv(Forms.MainFrame, "plotpred_Click", Nothing, EventArgs.Empty))
        Assert.Contains("var y = v; var psmooth = 1;", File.ReadAllText(html))
    End Sub
End Class

'表格测试的手段 (都在界面线程上调用)
Friend Module TableUi
    '按布局 (a0.addForm 的一节, 如登录回复所给) 从菜单 U_501_winput 打开表格
    Public Function OpenTable(layout As String) As winput
        ' Forms are created by name through the entry assembly, which must exist before the menu
        ' opens the form.
        EntryAssembly.Ensure()
        ' The leading "x" section puts the layout at index 1 after the split.
        Forms.a0.addForm = "x#####:#####" & layout
        Forms.MainFrame.frmSet = Split(Forms.a0.addForm, "#####:#####") '同 MainFrame_Load
        ' Acts as the menu click; the form it opens is MainFrame.curFormObj.
        Forms.MainFrame.act2menuItemName("U_501_winput")
        Return Forms.MainFrame.curFormObj
    End Function

    '把变量表中的变量 (行号) 拖到窗体的一个控件上
    Public Sub Drop(form As Object, target As Control, ParamArray rows() As Integer)
        Dim vv = Forms.MainFrame.varvw
        ' The rows become the variable view's selection, which the drop handler reads, with
        ' dragVarToTable set to the first row during the drop and -1 after.
        vv.SelectedItems.Clear()
        For Each r In rows
            vv.Items(r).Selected = True
        Next
        Forms.MainFrame.dragVarToTable = rows(0)
        ' A point inside the target near its lower-left corner, in screen coordinates as
        ' DragEventArgs carries them.
        Dim pt = target.PointToScreen(New Point(3, target.Height - 3))
        ' The target's "<name>_DragDrop" handler is called directly with no drag data.
        CallPriv(form, target.Name & "_DragDrop", target, New DragEventArgs(Nothing, 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move))
        Forms.MainFrame.dragVarToTable = -1
    End Sub

    '列表各行的几列, 以空格连接
    Public Function Rows(lst As ListView, ParamArray cols() As Integer) As String()
        ' Each row's chosen columns joined by single spaces, e.g. columns 1, 4, 5 giving "SEX
        ' Binomial Logit".
        Return lst.Items.Cast(Of ListViewItem).Select(Function(it) String.Join(" ", cols.Select(Function(c) it.SubItems(c).Text))).ToArray()
    End Function

    '右键点击控件 (其 MouseUp 处理程序), 返回出现的菜单
    Public Function RightClick(form As Object, target As Control, Optional handler As String = Nothing) As ContextMenuStrip
        ' A right button MouseEventArgs at 5,5; the default handler is target.Name & "_mouseup".
        CallPriv(form, If(handler, target.Name & "_mouseup"), target, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Return ShownMenu()
    End Function

    '右键点击目录树的节点
    Public Function NodeMenu(node As TreeNode) As ContextMenuStrip
        ' MainFrame's tree right-click handler, with the node and right button.
        CallPriv(Forms.MainFrame, "Trvw_rClick", node.TreeView, New TreeNodeMouseClickEventArgs(node, MouseButtons.Right, 1, 0, 0))
        Return ShownMenu()
    End Function

    '点菜单项 (文字去掉首尾空格比较), 菜单随之关闭
    Public Sub Click(menu As ContextMenuStrip, text As String)
        ' First throws if no item's trimmed text matches.
        Dim item = menu.Items.Cast(Of ToolStripItem).First(Function(x) x.Text.Trim = text)
        ' Closed first so ShownMenu, which takes the last visible menu, does not return this one
        ' later.
        menu.Close()
        ' An error in a dialog handler is stored in DialogError and raised here, wrapped, after
        ' the click.
        DialogError = Nothing
        item.PerformClick()
        If DialogError IsNot Nothing Then Throw New Exception("in the dialog", DialogError)
    End Sub

    '最近显示的右键菜单 (Mono 的 ToolStripManager 记着所有 ToolStrip)
    Public Function ShownMenu() As ContextMenuStrip
        ' Mono's ToolStripManager keeps every ToolStrip in a private static list of weak
        ' references; it is read by reflection.
        Dim all As List(Of WeakReference) = GetType(ToolStripManager).GetField("toolstrips", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' The last live, visible context menu; Last throws when there is none.
        Return all.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Last(Function(c) c IsNot Nothing AndAlso c.Visible)
    End Function

    '只选中列表的一行
    Public Sub SelectOnly(lst As ListView, index As Integer)
        lst.SelectedItems.Clear()
        lst.Items(index).Selected = True
    End Sub

    '在变量选择列表中选中一个变量
    Public Sub PickVar(lst As ListView, name As String)
        lst.SelectedItems.Clear()
        ' SubItems(1) is the variable name column.
        lst.Items.Cast(Of ListViewItem).First(Function(it) it.SubItems(1).Text = name).Selected = True
    End Sub

    '下一个对话框 (ShowDialog) 由 handle 操作
    Public Sub OnNextDialog(Of T As Form)(handle As Action(Of T))
        ' One-shot: the hook clears itself before handling, so a dialog opened inside handle is
        ' not caught again.
        OnDialog = Function(dlg)
                       OnDialog = Nothing
                       Try
                           handle(DirectCast(dlg, T))
                       Catch ex As Exception
                           ' A failing handler is stored and the dialog cancelled, so ShowDialog
                           ' returns and Click can rethrow.
                           DialogError = ex
                           dlg.DialogResult = DialogResult.Cancel
                       End Try
                       Return True
                   End Function
    End Sub
    ''' <summary>
    ''' Set by OnNextDialog's handler, cleared and checked by Click.
    ''' </summary>
    Public DialogError As Exception

    '之后的输入框 (InputBox) 依次填入这些文字
    Public Sub Inputs(ParamArray texts() As String)
        Dim q As New Queue(Of String)(texts)
        OnDialog = Function(dlg)
                       ' Each dialog gets the next text in its first TextBox and the result OK;
                       ' the hook is removed once the queue is empty, so Dequeue never runs on an
                       ' empty queue.
                       dlg.Controls.OfType(Of TextBox).First().Text = q.Dequeue()
                       If q.Count = 0 Then OnDialog = Nothing
                       dlg.DialogResult = DialogResult.OK
                       Return True
                   End Function
    End Sub
End Module

'xunit 在自己的应用程序域里运行测试, 那里没有入口程序集; 程序按名称建窗体 (ObjectFinder) 用入口程序集.
'Mono 在执行 Main 之前把所执行方法的程序集记为应用程序域的入口程序集 (mono_runtime_exec_main):
'以程序中一个无副作用的静态方法 (My.Computer 的 get) 代 Main 执行一次
Friend Module EntryAssembly
    ''' <summary>
    ''' Mono embedding functions resolved in the running process through "__Internal".
    ''' </summary>
    <DllImport("__Internal")> Private Function mono_domain_get() As IntPtr
    End Function
    <DllImport("__Internal")> Private Function mono_get_string_class() As IntPtr
    End Function
    <DllImport("__Internal")> Private Function mono_array_new(domain As IntPtr, klass As IntPtr, n As IntPtr) As IntPtr
    End Function
    <DllImport("__Internal")> Private Function mono_runtime_exec_main(method As IntPtr, args As IntPtr, ByRef exc As IntPtr) As Integer
    End Function

    Public Sub Ensure()
        ' Once an entry assembly is set, later calls return at once.
        If Assembly.GetEntryAssembly() IsNot Nothing Then Return
        ' The non-public static getter of My.MyProject.Computer in the program's assembly.
        Dim m = GetType(winput).Assembly.GetType("AlviVio.My.MyProject").GetProperty("Computer", BindingFlags.NonPublic Or BindingFlags.Static).GetGetMethod(True)
        Dim exc As IntPtr
        ' Runs the getter as Main with an empty string array; exc receives any exception and is
        ' not read.
        mono_runtime_exec_main(m.MethodHandle.Value, mono_array_new(mono_domain_get(), mono_get_string_class(), IntPtr.Zero), exc)
    End Sub
End Module
