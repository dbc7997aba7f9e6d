'数据手册: 一个文件夹中数据文件的 HTML 手册, 经 R (htmldatabook) 写出
<Collection("ui")>
Public Class DataBookTests

    ''' <summary>
    ''' The book is written under this Documents folder rather than under the test folder, so the
    ''' test removes any earlier alvivio_test_book folder here before the run; otherwise the HTML
    ''' read back at the end could be left over from a previous run.
    ''' </summary>
    Private Shared ReadOnly BookDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "LanveRen", "databook")

    <Fact>
    Public Sub DataBookWritesAnHtmlBookOfTheDataFilesThroughR()
        ' Settles the session first, so that a first-run question box cannot take the place of the
        ' book run or of the shell log this test waits for.
        BehindSettled()
        Dim d As String = NewDir("databook")
        File.WriteAllText(Path.Combine(d, "visits.txt"), "ID" & vbTab & "AGE" & vbCrLf & "1" & vbTab & "30" & vbCrLf & "2" & vbTab & "40" & vbCrLf & "2" & vbTab & "41" & vbCrLf)
        File.WriteAllText(Path.Combine(d, "labs.csv"), "ID,HB" & vbCrLf & "1,12.5" & vbCrLf & "2,13.1" & vbCrLf)
        ' notes.txt has a single field per line; the list assertion below expects only labs.csv
        ' and visits.txt, so this file must not appear in lstdata.
        File.WriteAllText(Path.Combine(d, "notes.txt"), "nothing" & vbCrLf)
        Dim pj As String = "alvivio_test_book"
        If Directory.Exists(Path.Combine(BookDir, pj)) Then Directory.Delete(Path.Combine(BookDir, pj), True)
        Dim book As String = Path.Combine(BookDir, pj, pj & ".htm")
        ' This path is built with literal backslashes, unlike book, because the log line is
        ' matched against the path exactly as the form passes it to xdg-open.
        Dim pjfn As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\LanveRen\databook\" & pj & "\" & pj & ".htm"
        Dim log As String = RecordShell("databook")
        Try
            Run(Sub()
                    Dim f = Forms.databook
                    f.Show()
                    f.txtdtpath.Text = d
                    ' The items are sorted before comparing because only the set of listed files
                    ' is fixed, not their order.
                    Assert.Equal({"labs.csv", "visits.txt"}, f.lstdata.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s))
                    f.txtproj.Text = pj
                    f.txtid.Text = "id"
                    f.txtdesp.Text = "Visits and labs"
                    f.btnRun.PerformClick()
                End Sub)
            '外壳替身如实报告这个 Windows 路径 (其中的 "\d" "\a" 等不是转义)
            Assert.True(Until(Function() ReadLog(log).Contains("xdg-open stand-in: not opened: " & pjfn)), "the book was not opened: " & ReadLog(log))
        Finally
            ' Runs even when an assertion fails, so that PATH loses the recording xdg-open and the
            ' form is closed before the next test in the ui collection.
            StopRecordShell(log)
            Run(Sub() Forms.databook.Close())
        End Try
        Dim html As String = File.ReadAllText(book)
        Assert.Contains("<h2>alvivio_test_book</h2>", html)
        Assert.Contains("Visits and labs", html)
        ' visits.txt has 3 records with IDs 1, 2, 2, so 2 distinct IDs; labs.csv gives the second
        ' line, 2 records and 2 IDs, even though txtid holds lower-case id.
        Assert.Contains("3 records, 2 variables, 2 ID", html)
        Assert.Contains("2 records, 2 variables, 2 ID", html)
        Assert.Contains("<h4>HB", File.ReadAllText(Path.Combine(BookDir, pj, "labs.htm")))
    End Sub

    <Fact>
    Public Sub DataBookNeedsANameAndAnExistingFolder()
        Run(Sub()
                Dim f = Forms.databook
                f.Show()
                Messages.Clear()
                f.txtproj.Text = ""
                f.txtdtpath.Text = ""
                ' Three clicks, each expected to add exactly one message: the empty project name
                ' is reported before the empty folder.
                f.btnRun.PerformClick()
                f.txtproj.Text = "book"
                f.btnRun.PerformClick()
                f.txtdtpath.Text = Path.Combine(Path.GetTempPath(), "alvivio-tests", "no-such-folder")
                ' A folder that does not exist gives the third message, and the form also clears
                ' txtdtpath.
                f.btnRun.PerformClick()
                Assert.Equal("", f.txtdtpath.Text)
                f.Close()
            End Sub)
        Assert.Equal({"Please ENTER projname!", "Please ENTER data directory!", "Data directory NOT exist!"}, Messages.ToArray())
    End Sub
End Class
