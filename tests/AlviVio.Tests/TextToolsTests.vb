'文本工具: 两个表按 ID 列合并
<Collection("ui")>
Public Class TextToolsTests

    <Fact>
    Public Sub TextMatchCombinesTwoTablesOnTheirIdColumn()
        Dim d As String = NewDir("textmatch")
        File.WriteAllText(Path.Combine(d, "a.txt"), "ID" & vbTab & "AGE" & vbCrLf & "1" & vbTab & "30" & vbCrLf & "2" & vbTab & "40" & vbCrLf & "3" & vbTab & "50" & vbCrLf)
        File.WriteAllText(Path.Combine(d, "b.txt"), "ID" & vbTab & "SEX" & vbCrLf & "3" & vbTab & "F" & vbCrLf & "1" & vbTab & "M" & vbCrLf)
        Dim outf As String = Path.Combine(d, "out.txt")
        Run(Sub()
                Dim f = Forms.textMatch
                f.Show()
                f.loadTxtFile(Path.Combine(d, "a.txt"), 1)
                f.loadTxtFile(Path.Combine(d, "b.txt"), 2)
                CallPriv(f, "lvw_ColumnClick", f.lvw, New ColumnClickEventArgs(0))
                f.setColumn2ID()
                CallPriv(f, "lvw2_ColumnClick", f.lvw2, New ColumnClickEventArgs(0))
                f.setColumn2ID()
                OnDialog = Function(dlg)
                               dlg.DialogResult = DialogResult.OK
                               Return True
                           End Function
                CallPriv(f, "menuFile1_dropDownOpening", Nothing, EventArgs.Empty)
                CallPriv(f, "matchcombine1_Click", Nothing, EventArgs.Empty)
                SetField(f, "outxlsname", outf)
                OnDialog = Nothing
                f.save2new()
                f.Close()
            End Sub)
        Dim lines = File.ReadAllLines(outf)
        Assert.Equal({"*ID" & vbTab & "AGE" & vbTab & "SEX", "1" & vbTab & "30" & vbTab & "M", "2" & vbTab & "40" & vbTab & " ", "3" & vbTab & "50" & vbTab & "F"}, lines)
    End Sub
End Class
