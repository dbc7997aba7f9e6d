'文本工具: 两个表按 ID 列合并
<Collection("ui")>
Public Class TextToolsTests

    <Fact>
    Public Sub TextMatchCombinesTwoTablesOnTheirIdColumn()
        Dim d As String = NewDir("textmatch")
        ' File one has IDs 1, 2 and 3, while file two lists only 3 and 1, out of order. The match
        ' must therefore look rows up by ID rather than by position, and ID 2 is left with no SEX
        ' value.
        File.WriteAllText(Path.Combine(d, "a.txt"), "ID" & vbTab & "AGE" & vbCrLf & "1" & vbTab & "30" & vbCrLf & "2" & vbTab & "40" & vbCrLf & "3" & vbTab & "50" & vbCrLf)
        File.WriteAllText(Path.Combine(d, "b.txt"), "ID" & vbTab & "SEX" & vbCrLf & "3" & vbTab & "F" & vbCrLf & "1" & vbTab & "M" & vbCrLf)
        Dim outf As String = Path.Combine(d, "out.txt")
        Run(Sub()
                Dim f = Forms.textMatch
                f.Show()
                f.loadTxtFile(Path.Combine(d, "a.txt"), 1)
                f.loadTxtFile(Path.Combine(d, "b.txt"), 2)
                ' Clicking header 0 selects that column, and the setColumn2ID call right after it
                ' marks it as the ID column of that list. The same pair is then repeated for the
                ' second list.
                CallPriv(f, "lvw_ColumnClick", f.lvw, New ColumnClickEventArgs(0))
                f.setColumn2ID()
                CallPriv(f, "lvw2_ColumnClick", f.lvw2, New ColumnClickEventArgs(0))
                f.setColumn2ID()
                ' The handler accepts whatever modal dialog the combine step opens. It is cleared
                ' before saving, so later dialogs are not answered by it.
                OnDialog = Function(dlg)
                               dlg.DialogResult = DialogResult.OK
                               Return True
                           End Function
                CallPriv(f, "menuFile1_dropDownOpening", Nothing, EventArgs.Empty)
                CallPriv(f, "matchcombine1_Click", Nothing, EventArgs.Empty)
                ' The output path goes straight into the private field instead of through a save
                ' dialog, so save2new writes to out.txt.
                SetField(f, "outxlsname", outf)
                OnDialog = Nothing
                f.save2new()
                f.Close()
            End Sub)
        Dim lines = File.ReadAllLines(outf)
        ' The header marks the ID column with a leading asterisk. ID 2, which file two lacks, gets
        ' a single space as its SEX value.
        Assert.Equal({"*ID" & vbTab & "AGE" & vbTab & "SEX", "1" & vbTab & "30" & vbTab & "M", "2" & vbTab & "40" & vbTab & " ", "3" & vbTab & "50" & vbTab & "F"}, lines)
        '没有编号列时, 文件二的列全部逐行加到文件一
        File.WriteAllText(Path.Combine(d, "c.txt"), "ID" & vbTab & "SEX" & vbCrLf & "1" & vbTab & "M" & vbCrLf & "2" & vbTab & "F" & vbCrLf & "3" & vbTab & "F" & vbCrLf)
        Run(Sub()
                Dim f = Forms.textMatch
                f.Show()
                f.loadTxtFile(Path.Combine(d, "a.txt"), 1)
                f.loadTxtFile(Path.Combine(d, "c.txt"), 2)
                CallPriv(f, "menuFile1_dropDownOpening", Nothing, EventArgs.Empty)
                ' With no ID columns set, both ID and SEX from c.txt are appended. The list ends
                ' up with two ID columns, and row 0 pairs 1/30 with 1/M purely by position.
                CallPriv(f, "addcolumn1_Click", Nothing, EventArgs.Empty)
                Assert.Equal({"ID", "AGE", "ID", "SEX"}, f.lvw.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                Assert.Equal({"1", "30", "1", "M"}, f.lvw.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))
                f.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' Index 1 (the ID,NAME,AGE line) becomes the header, index 2 the first observation and index 3
    ''' the last. The title line and the trailing footnote are therefore left out.
    ''' </summary>
    <Fact>
    Public Sub TextTrimFromTheLauncherCleansAQuotedCsvAndSavesItTabDelimited()
        Dim d As String = NewDir("texttrim")
        Dim inf As String = Path.Combine(d, "t.csv"), outf As String = Path.Combine(d, "t.xls")
        File.WriteAllText(inf, String.Join(vbCrLf, {"Survey export", "ID,NAME,AGE", "1,""Smith, J"",30", "", "2,Lee,40", "footnote", ""}))
        Run(Sub()
                Forms.textTools.Show()
                Forms.textTools.btntrim.PerformClick()
                Dim f = Forms.textTrim
                Assert.True(f.Visible)
                Messages.Clear()
                f.loadTxtFile(inf)
                f.lsttxtline.ClearSelected() : f.lsttxtline.SelectedIndex = 1
                f.setvarname()
                f.lsttxtline.ClearSelected() : f.lsttxtline.SelectedIndex = 2
                f.setobs1()
                f.lsttxtline.ClearSelected() : f.lsttxtline.SelectedIndex = 3
                f.setobsn()
                ' Two items remain, so the empty line inside the selected range is not counted as
                ' a data row.
                Assert.Equal(2, f.lvw.Items.Count)
                ' Header index 3 picks AGE, the third field, just as index 2 picks X, the second
                ' field, in the next test. The queued input then renames it to YEARS.
                CallPriv(f, "lvw_ColumnClick", f.lvw, New ColumnClickEventArgs(3))
                AnswerInput("YEARS")
                f.changeName()
                AnswerFile(f.OpenFileDialog1, outf)
                CallPriv(f, "menuSave2_Click", Nothing, EventArgs.Empty)
                f.Close()
                Forms.textTools.Close()
            End Sub)
        ' The file has a single message, about a row whose field count differs, and it is recorded
        ' while the rows are set. That is why Messages is cleared only after the form is shown.
        Assert.Equal({"1 数据行有不同的字段数，行号为：" & vbCrLf & " 3"}, Messages.ToArray())
        ' In the saved file the quotes are gone, the comma inside them shows as a space, and
        ' fields are tab separated.
        Assert.Equal({"ID" & vbTab & "NAME" & vbTab & "YEARS", "1" & vbTab & "Smith  J" & vbTab & "30", "2" & vbTab & "Lee" & vbTab & "40"}, File.ReadAllLines(outf))
    End Sub

    ''' <summary>
    ''' The 1204 data rows exceed the 1000 rows read at first. The queued No declines reading the
    ''' rest, so saving has to take the remaining rows from the file itself.
    ''' </summary>
    <Fact>
    Public Sub TextTrimStreamsAPartlyReadFileOnSaveAndLeavesDeletedColumnsOut()
        Dim d As String = NewDir("texttrim2")
        Dim inf As String = Path.Combine(d, "big.txt"), outf As String = Path.Combine(d, "big.xls")
        File.WriteAllLines(inf, {"ID" & vbTab & "X"}.Concat(Enumerable.Range(1, 1204).Select(Function(k) k & vbTab & k * 2)))
        Run(Sub()
                Dim f = Forms.textTrim
                f.Show()
                Messages.Clear()
                Answers.Enqueue(DialogResult.No)
                f.loadTxtFile(inf)
                f.lsttxtline.ClearSelected() : f.lsttxtline.SelectedIndex = 0
                f.setvarname()
                f.lsttxtline.ClearSelected() : f.lsttxtline.SelectedIndex = 1
                f.setobs1()
                ' Header index 2 is X. Its delete confirmation gets Yes by default, because the No
                ' has already been used up.
                CallPriv(f, "lvw_ColumnClick", f.lvw, New ColumnClickEventArgs(2))
                f.deleteColumn()
                AnswerFile(f.OpenFileDialog1, outf)
                CallPriv(f, "menuSave2_Click", Nothing, EventArgs.Empty)
                f.Close()
            End Sub)
        Assert.Equal({"文件太大，已读取1000行数据， 是否要读取所有的数据行？", "你要删除：X?"}, Messages.ToArray())
        Dim lines = File.ReadAllLines(outf)
        ' 1205 lines is the header plus all 1204 rows, so rows that were never loaded still reach
        ' the output, each with only its ID.
        Assert.Equal(1205, lines.Length)
        Assert.Equal({"ID", "1", "2"}, lines.Take(3))
        Assert.Equal("1204", lines.Last())
    End Sub
End Class
