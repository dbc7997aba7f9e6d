'数据步骤: 从 U_<idx>_<窗体> 菜单打开, 填表, 保存, 经服务写 R 代码 (p=wrtRdtmg), 运行 R, 得输出数据
<Collection("ui")>
Public Class DataStepTests

    '打开测试项目与数据步骤窗体
    Private Shared Function OpenStep(item As String) As Object
        ' Restores the shared 24-record project, so every step test starts from the same variables
        ' and data.
        Project.Open()
        Return [Get](Function()
                         EntryAssembly.Ensure()
                         ' The menu item name selects the step form, and curFormObj is then the
                         ' instance the test drives; the whole call runs on the UI thread through
                         ' Get.
                         Forms.MainFrame.act2menuItemName(item)
                         Return Forms.MainFrame.curFormObj
                     End Function)
    End Function

    '选中列表中的这些行 (变量名在第 1 列)
    Private Shared Sub Pick(lst As ListView, ParamArray names As String())
        For Each it As ListViewItem In lst.Items
            ' Sets Selected on every row, so rows picked by an earlier call are unselected; the
            ' name is trimmed because the list column may carry padding.
            it.Selected = names.Contains(it.SubItems(1).Text.Trim)
        Next
    End Sub

    '数据步骤输出的数据 (R 读出, 制表符分隔)
    Private Shared Function Output(name As String) As String()
        ' Steps write their output into the project's datastep folder with an .xls name, although
        ' the content is tab-delimited text.
        Dim f As String = Path.Combine(Project.Dir, "datastep", name & ".xls")
        ' The R run finishes asynchronously, so this waits up to 60 for the file; on failure the
        ' message lists every file under the project to show where output went instead.
        Assert.True(Until(Function() File.Exists(f), 60), "no output " & f & ": " & String.Join(" ", Directory.GetFiles(Project.Dir, "*", SearchOption.AllDirectories)))
        Return File.ReadAllLines(f)
    End Function

    <Fact>
    Public Sub WideToLongGivesARecordForEachStackedVariable()
        Dim f = CType(OpenStep("U_41_d4_mvar2mobs"), Global.AlviVio.d4_mvar2mobs)
        Run(Sub()
                Dim lst As ListView = f.lstvars
                Pick(lst, "ID")
                ' Each setitemvalue call applies to the rows picked just before it, so the order
                ' of Pick and setitemvalue calls decides which variables get Y, X and the 1:2
                ' range.
                CallPriv(f, "setitemvalue", "Y", 4)
                Pick(lst, "AGE", "SCORE")
                CallPriv(f, "setitemvalue", "X", 5)
                CallPriv(f, "setitemvalue", "1:2", 6)
                f.txtoutdata.Text = "LONG"
                CallPriv(f, "btnOK_Click", Nothing, EventArgs.Empty)
            End Sub)
        Dim rows = Output("LONG")
        ' 24 IDs times 2 stacked variables gives 48 records plus the header. For ID 1, visit 1 is
        ' AGE = 20 + 1 * 1.5 = 21.5 and visit 2 is SCORE = 50 + 7 Mod 23 + 0.1 = 57.1.
        Assert.Equal(49, rows.Length)
        Assert.Equal({"ID" & vbTab & "NEW_VIDX" & vbTab & "X", "1" & vbTab & "1" & vbTab & "21.5", "1" & vbTab & "2" & vbTab & "57.1"}, rows.Take(3))
    End Sub

    <Fact>
    Public Sub LongToWideGivesAVariableForEachVisit()
        Dim f = CType(OpenStep("U_51_d5_mobs2mvar"), Global.AlviVio.d5_mobs2mvar)
        Run(Sub()
                ' The indices follow Project.Vars counted from zero, so 3, 1 and 2 are GROUP, AGE
                ' and SEX, which the wide header GROUP, AGE.1, AGE.2 bears out.
                Drop(f, f.lstcovp, 3)
                Drop(f, f.lstcovf, 1)
                Drop(f, f.lstadj1, 2)
                f.txtoutdata.Text = "WIDE"
                CallPriv(f, "btnOK_Click", Nothing, EventArgs.Empty)
            End Sub)
        ' Rows follow the first appearance of each GROUP: i = 1, 2, 3 give groups 2, 3, 1. Each
        ' cell holds the first record of its GROUP and SEX pair; for GROUP 2, SEX 1 first appears
        ' at i = 4 (AGE 26) and SEX 2 at i = 1 (AGE 21.5).
        Assert.Equal({"GROUP" & vbTab & "AGE.1" & vbTab & "AGE.2", "2" & vbTab & "26" & vbTab & "21.5", "3" & vbTab & "23" & vbTab & "27.5", "1" & vbTab & "29" & vbTab & "24.5"}, Output("WIDE"))
    End Sub

    <Fact>
    Public Sub StatisticsAcrossVariablesGiveTheChangeOfEachPair()
        Dim f = CType(OpenStep("U_81_d8_varstat"), Global.AlviVio.d8_varstat)
        Run(Sub()
                f.chkpair.Checked = True
                Drop(f, f.lstcovf, 1)
                Drop(f, f.lstcovf, 4)
                Drop(f, f.lstxvar, 0)
                Drop(f, f.lstxvar, 3)
                ' initialnewvar fills sltnv from the variables dropped above; checking every item
                ' asks for each statistic of each pair, which yields the six CHG columns asserted
                ' below.
                f.initialnewvar()
                For i = 0 To f.sltnv.Items.Count - 1
                    f.sltnv.SetItemChecked(i, True)
                Next
                CallPriv(f, "btnOK_Click", Nothing, EventArgs.Empty)
            End Sub)
        '基线 AGE, SCORE 对随访 ID, GROUP: 第一行 ID = 1, GROUP = 2
        Dim rows = Output("data_CHG")
        ' One output record for each of the 24 input records, plus the header.
        Assert.Equal(25, rows.Length)
        Assert.EndsWith(vbTab & "CHG.AGE.PCHG" & vbTab & "CHG.SCORE.PCHG" & vbTab & "CHG.AGE.DIFF" & vbTab & "CHG.SCORE.DIFF" & vbTab & "CHG.AGE.RATIO" & vbTab & "CHG.SCORE.RATIO", rows(0))
        ' The six data columns come first, then AGE.PCHG and SCORE.PCHG, so items 8 and 9 are the
        ' DIFF columns: ID minus AGE, 1 - 21.5 = -20.5, and GROUP minus SCORE, 2 - 57.1 = -55.1.
        Assert.Equal({"-20.5", "-55.1"}, rows(1).Split(ControlChars.Tab).Skip(8).Take(2))
    End Sub

    <Fact>
    Public Sub AppendAddsTheRecordsOfAnotherFile()
        Dim more As String = Path.Combine(NewDir("append"), "more.txt")
        ' The extra file has the same six columns as the project data, so its single record can be
        ' appended as it stands.
        File.WriteAllText(more, "ID" & vbTab & "AGE" & vbTab & "SEX" & vbTab & "GROUP" & vbTab & "SCORE" & vbTab & "CITY" & vbCrLf & "25" & vbTab & "70" & vbTab & "1" & vbTab & "2" & vbTab & "88" & vbTab & "D" & vbCrLf)
        Dim f = CType(OpenStep("U_31_d3_dtadd"), Global.AlviVio.d3_dtadd)
        Run(Sub()
                AnswerFile(Forms.MainFrame.OpenFileDialog1, more)
                ' The file dialog is answered before the browse handler opens it, because the
                ' handler blocks on the dialog.
                CallPriv(f, "btnbrowstothdata_Click", Nothing, EventArgs.Empty)
                CallPriv(f, "btnOK_Click", Nothing, EventArgs.Empty)
            End Sub)
        Dim rows = Output("data_append")
        ' 24 project records, the appended one, and the header.
        Assert.Equal(26, rows.Length)
        Assert.Equal("25" & vbTab & "70" & vbTab & "1" & vbTab & "2" & vbTab & "88" & vbTab & "D", rows.Last)
    End Sub

    <Fact>
    Public Sub MergeByIdAddsTheVariablesOfAnotherFile()
        Dim md As String = NewDir("merge")
        Dim labs As String = Path.Combine(md, "labs.csv")
        File.WriteAllText(labs, "ID,HB" & vbCrLf & "1,12.5" & vbCrLf & "2,13.1" & vbCrLf)
        '单引号括起的字段 (CSV1); 输出编码 0: 其 ID 不进输出
        Dim quoted As String = Path.Combine(md, "quoted.csv")
        ' The CITY value X, Y holds a comma inside single quotes, so it must be read as one field.
        File.WriteAllText(quoted, "'ID','CITY'" & vbCrLf & "'98','X, Y'" & vbCrLf & "'99','Z'" & vbCrLf)
        Dim f = CType(OpenStep("U_32_d3_dtadd"), Global.AlviVio.d3_dtadd)
        Run(Sub()
                AnswerFile(Forms.MainFrame.OpenFileDialog1, labs)
                CallPriv(f, "btnbrowstothdata_Click", Nothing, EventArgs.Empty)
                AnswerFile(Forms.MainFrame.OpenFileDialog1, quoted)
                CallPriv(f, "btnbrowstothdata_Click", Nothing, EventArgs.Empty)
                ' Items 0 to 2 are the current data, labs.csv and quoted.csv; selecting the last
                ' makes setoutid20 give its output code to quoted.csv.
                f.lstdata.Items(2).Selected = True
                f.setoutid20()
                f.cbxid.Text = "ID"
                CallPriv(f, "btnOK_Click", Nothing, EventArgs.Empty)
            End Sub)
        Dim rows = Output("data_update")
        ' Still 24 records plus the header: IDs 98 and 99 from quoted.csv are not added, and
        ' labs.csv adds only the HB column, filled for IDs 1 and 2.
        Assert.Equal(25, rows.Length)
        Assert.Equal({"ID" & vbTab & "AGE" & vbTab & "SEX" & vbTab & "GROUP" & vbTab & "SCORE" & vbTab & "CITY" & vbTab & "HB",
                      "1" & vbTab & "21.5" & vbTab & "2" & vbTab & "2" & vbTab & "57.1" & vbTab & "B" & vbTab & "12.5"}, rows.Take(2))
        '再打开保存的步骤: 各文件的输出编码; 当前数据文件一行删不掉; 选择为空时不出错
        Run(Sub()
                ' Reopens the step that btnOK_Click saved, under its step number, into a new form
                ' instance.
                Forms.MainFrame.recallDtmgForm(f.thisDtmgNumber)
                Dim g = CType(Forms.MainFrame.curFormObj, Global.AlviVio.d3_dtadd)
                ' The saved codes come back as ".", "." and "0", so the 0 given to quoted.csv was
                ' stored with the step.
                Assert.Equal({".", ".", "0"}, g.lstdata.Items.Cast(Of ListViewItem).Select(Function(it) it.SubItems(1).Text))
                ' Called while no row is selected; it must return without an exception.
                CallPriv(g, "lstdata_SelectedIndexChanged", g.lstdata, EventArgs.Empty)
                g.lstdata.Items(0).Selected = True
                g.removeSelectData()
                ' Row 0 is the current data file, so the removal leaves all three rows in place.
                Assert.Equal(3, g.lstdata.Items.Count)
            End Sub)
    End Sub
End Class
