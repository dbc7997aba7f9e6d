'数据浏览: 显示、排序、改列名、删除列、保存一个制表符分隔的文件
<Collection("ui")>
Public Class DataViewTests

    ''' <summary>
    ''' Column 0 is the "#" row number the view adds, so a data column c sits at SubItems(c).
    ''' </summary>
    Private Shared Function Column(lv As ListView, c As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(c).Text).ToArray()
    End Function

    <Fact>
    Public Sub DataViewShowsSortsRenamesHidesAndSavesATabDelimitedFile()
        Dim d As String = NewDir("dataview")
        Dim inf As String = Path.Combine(d, "people.xls"), outf As String = Path.Combine(d, "out.xls")
        ' The empty last element ends the file with a line break; AGE values 30, 9 and 100 sort
        ' differently as numbers and as text.
        File.WriteAllText(inf, String.Join(vbCrLf, {"ID" & vbTab & "NAME" & vbTab & "AGE", "1" & vbTab & "Ann" & vbTab & "30", "2" & vbTab & "Bob" & vbTab & "9", "3" & vbTab & "Cy" & vbTab & "100", ""}))
        Run(Sub()
                Forms.MainFrame.ShowOutputFile(inf)
                Dim f = Forms.dataview
                Assert.True(f.Visible)
                ' The view puts a "#" column before the three file columns.
                Assert.Equal({"#", "ID", "NAME", "AGE"}, f.lstdata.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                Assert.Equal(3, f.lstdata.Items.Count)
                ' Clicking a header makes that column the target of the later sort, rename and
                ' delete calls; column 3 is AGE.
                CallPriv(f, "lstdata_ColumnClick", f.lstdata, New ColumnClickEventArgs(3))
                f.sortColNumeric()
                Assert.Equal({"9", "30", "100"}, Column(f.lstdata, 3))
                f.sortColString()
                ' As text, "100" < "30" < "9", the reverse of the numeric order above.
                Assert.Equal({"100", "30", "9"}, Column(f.lstdata, 3))
                ' The numeric order is restored, so the saved rows come out as Bob, Ann, Cy.
                f.sortColNumeric()
                CallPriv(f, "lstdata_ColumnClick", f.lstdata, New ColumnClickEventArgs(2))
                AnswerInput("FIRST")
                ' The queued input answer renames column 2, NAME, to FIRST.
                f.changeName()
                CallPriv(f, "lstdata_ColumnClick", f.lstdata, New ColumnClickEventArgs(1))
                ' Cleared so that only the delete confirmation and the save report remain to be
                ' compared at the end.
                Messages.Clear()
                f.deleteColumn()
                AnswerFile(f.OpenFileDialog1, outf)
                f.save2xls()
                f.Close()
                Assert.False(f.Visible)
            End Sub)
        Assert.Equal({"你要删除这一列吗？", "写入 " & outf & ", 完成！"}, Messages.ToArray())
        ' Neither "#" nor the deleted ID column is written, and the rows keep the numeric AGE
        ' order.
        Assert.Equal({"FIRST" & vbTab & "AGE", "Bob" & vbTab & "9", "Ann" & vbTab & "30", "Cy" & vbTab & "100"}, File.ReadAllLines(outf))
    End Sub

    <Fact>
    Public Sub DataViewSkipsTheExtraHeaderLinesOfAnEpdFileAndReloadsOnlyWhenAsked()
        Dim d As String = NewDir("dataview2")
        Dim inf As String = Path.Combine(d, "survey.epd")
        ' The leading 2 matches the two text lines that follow it, which must be skipped before
        ' the ID, X header.
        File.WriteAllText(inf, String.Join(vbCrLf, {"2", "survey file", "made by hand", "ID" & vbTab & "X", "1" & vbTab & "5", "2" & vbTab & "6", ""}))
        Run(Sub()
                Dim f = Forms.dataview
                f.Show()
                f.formload(inf)
                Assert.Equal({"#", "ID", "X"}, f.lstdata.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                Assert.Equal({"1", "2"}, f.lstdata.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                Assert.Equal({"5", "6"}, Column(f.lstdata, 2))
                File.AppendAllText(inf, "3" & vbTab & "7" & vbCrLf)
                f.formload(inf)
                ' Loading the same file again keeps the rows already shown, so the appended record
                ' does not appear yet.
                Assert.Equal(2, f.lstdata.Items.Count)
                f.reloadfile()
                ' reloadfile rereads the file and shows the appended 7.
                Assert.Equal({"5", "6", "7"}, Column(f.lstdata, 2))
                f.Close()
            End Sub)
    End Sub
End Class
