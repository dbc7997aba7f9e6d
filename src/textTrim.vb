''' <summary>
''' Turns delimited text lines, loaded from a file or pasted from the clipboard, into a previewed
''' table, then writes the chosen columns as tab-separated text (named .xls by default). Non-blank
''' lines are stored in txtline and listed in lsttxtline in blocks of 500, and the list grows as it
''' is scrolled through the MyListener hook. The user then picks, in order, an optional header line
''' (setvarname), the first data line (setobs1) and an optional last data line (setobsn). Each
''' choice rebuilds the lvw preview through showlvwColumn and showdata, which share txtdelim,
''' varline, obs1line, lastline and curitem. Columns can be hidden or renamed in lvw, and save2new
''' writes the rest in their on-screen display order, rereading the source file when only part of it
''' was loaded. initialRead and initialSave reset the two halves of this state, and menus offer each
''' action only in the states where it applies.
''' </summary>
Public Class textTrim
    ''' <summary>
    ''' txtfname collects every file read as "$"-prefixed paths so that a repeated load can be
    ''' refused. txtfile0 is the file last opened by loadTxtFile and the one save2new rereads.
    ''' infilePath seeds the save dialog folder, and outxlsname is the chosen output path, empty
    ''' until one is picked.
    ''' </summary>
    Private txtfname, outxlsname, infilePath, txtfile0 As String
    ''' <summary>
    ''' Indexes into txtline: varline is the header line or -1, obs1line is the first data line or
    ''' -1, and lastline is the last data line, with 0 meaning none was set.
    ''' </summary>
    Private varline, obs1line, lastline As Integer
    ''' <summary>
    ''' curlines is the last txtline index added to lsttxtline. maxlines is the last index stored,
    ''' or -1 when a load found no non-blank line. curitem is the last txtline index the preview
    ''' currently reaches.
    ''' </summary>
    Private curlines, maxlines, curitem As Integer
    ''' <summary>
    ''' Field delimiter; it stays empty until it is chosen from a menu or detected by getDelim when
    ''' columns are first built.
    ''' </summary>
    Private txtdelim As String
    ''' <summary>
    ''' Column names are indexed from 1, so varname(i) matches lvw column i; column 0 of lvw holds
    ''' the row numbers.
    ''' </summary>
    Private varname(1000) As String
    ''' <summary>
    ''' Non-blank input lines from index 0. A line deleted by delSltTxtlines becomes "", which keeps
    ''' the numbering and makes showdata and save2new skip it.
    ''' </summary>
    Private txtline() As String
    ''' <summary>
    ''' Space-separated lvw column indexes hidden by deleteColumn, e.g. " 2 5" after deleting
    ''' columns 2 and 5.
    ''' </summary>
    Private delColumns As String
    ''' <summary>
    ''' True when the whole file, or only pasted text, is held in txtline. It is False after the
    ''' user stopped loading at 1000 lines, which makes save2new stream from the file instead.
    ''' </summary>
    Private readAll As Boolean
    ''' <summary>
    ''' nInputCol is the field count of the line that built the columns. nOutCol counts the columns
    ''' not hidden and stays at 1 or more, because lvw_ColumnClick offers deletion only above 1.
    ''' </summary>
    Private nOutCol, nInputCol As Integer
    ''' <summary>
    ''' The lvw column index last clicked, read by deleteColumn and changeName when their menu item
    ''' runs.
    ''' </summary>
    Private sltcolumn As Integer

    ''' <summary>
    ''' Sizes the form to 90% of the working area, raised to at least 1050 by 750 where the screen
    ''' is that large, then hooks lsttxtline scrolling and resets all state. Example: a 1920-wide
    ''' area gives 1728, while a 1100-wide area gives 990, which is raised to 1050.
    ''' </summary>
    Private Sub me_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width * 0.9
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Width < 1050 And Screen.PrimaryScreen.WorkingArea.Width >= 1050 Then
            Me.Width = 1050
        End If
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then
            Me.Height = 750
        End If
        sl = New MyListener(lsttxtline)
        initialRead()
        initialSave()
    End Sub
    ''' <summary>
    ''' Clears the loaded-text state and the status labels. It leaves txtline as it is; maxlines and
    ''' curlines of 0 together with an empty list make pasteText start again at index 0.
    ''' </summary>
    Sub initialRead()
        lsttxtline.Items.Clear()
        nInputCol = 0
        curlines = 0
        maxlines = 0
        readAll = False
        txtfname = ""
        inCols.Text = ""
        outCols.Text = ""
        outRecords.Text = ""
        inFname.Text = ""
        outxlsname = ""
        infilePath = ""
    End Sub
    ''' <summary>
    ''' Clears everything derived from the text: delimiter, chosen lines, hidden columns, preview
    ''' rows and columns, and the save menu caption. Both lvw context-menu actions call this, so
    ''' clearing the rows also drops the column titles and the delimiter.
    ''' </summary>
    Sub initialSave()
        txtdelim = ""
        varline = -1
        obs1line = -1
        lastline = 0
        nOutCol = 0
        delColumns = ""
        curitem = 0
        outRecords.Text = ""
        menuOfname.Text = "保存"
        lvw.Items.Clear()
        lvw.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Appends clipboard lines after those already stored, splitting only on CR LF and dropping
    ''' blank lines. Example: a, b, an empty line and c pasted into an empty list move maxlines from
    ''' -1 to 2, store a, b and c at indexes 0 to 2, and set curlines to 2.
    ''' </summary>
    Sub pasteText()
        Dim clipTxt As String = Clipboard.GetText().ToString().Trim
        If clipTxt = "" Then Exit Sub
        Dim clptxtlines() As String
        Dim i As Integer
        ' Lists any stored lines not yet shown, so that the pasted lines follow on with contiguous
        ' numbers.
        If curlines < maxlines And maxlines > 0 Then
            For i = curlines + 1 To maxlines
                lsttxtline.Items.Add(i & ":" & vbTab & txtline(i))
            Next
        End If
        clptxtlines = Split(clipTxt, vbCrLf)
        ' Makes room for every clipboard part, blank or not; maxlines + UBound + 1 covers the last
        ' index even when maxlines is then set to -1.
        ReDim Preserve txtline(maxlines + UBound(clptxtlines) + 1)
        ' A maxlines of 0 with an empty list means nothing is stored, so -1 makes the first pasted
        ' line index 0 rather than 1.
        If maxlines = 0 AndAlso lsttxtline.Items.Count = 0 Then
            maxlines = -1
        End If
        For i = 0 To UBound(clptxtlines)
            If Trim(clptxtlines(i)) > "" Then
                maxlines = maxlines + 1
                lsttxtline.Items.Add(maxlines & ":" & vbTab & clptxtlines(i))
                txtline(maxlines) = clptxtlines(i)
            End If
        Next i
        curlines = maxlines
    End Sub
    ''' <summary>
    ''' Loads the non-blank lines of a file into txtline from index 0 using the rencode encoding,
    ''' and lists at most indexes 0 to 500.
    ''' </summary>
    Sub loadTxtFile(ByVal thetxtfile As String)
        Dim i As Integer
        Dim lineofTxt As String = ""
        Dim sr As IO.StreamReader
        Dim fileOpen As Boolean = False
        Dim thenotshow As Boolean = False

        ' If the reader cannot be created, execution jumps to L0 with fileOpen still False, and
        ' the method reports the file as in use and returns.
        On Error GoTo L0
        sr = New IO.StreamReader(thetxtfile, System.Text.Encoding.GetEncoding(rencode))
        fileOpen = True  'File is available for access
L0:
100:    If fileOpen = False Then
            MsgBox("文件正在被使用，请关闭后再读取！")
            Exit Sub
        End If
        ' The path is recorded before reading, so menuOpen_Click and menuAppend_Click refuse the
        ' same path later.
        txtfname = txtfname & "$" & thetxtfile
        txtfile0 = thetxtfile
        inFname.Text = thetxtfile
        infilePath = fname2path(thetxtfile)

        ' Starts a fresh array with slots 0 to 1000; readAll stays True unless the user stops the
        ' read.
        txtline = Nothing  'data text
        readAll = True
        ReDim txtline(1000)
        Do While sr.Peek <> -1
            ' The question is asked only once, when 1000 lines are stored and more remain.
            ' Answering no leaves readAll False, so save2new later rereads the file rather than
            ' using txtline.
            If i >= 1000 And Not thenotshow Then
                If MsgBox("文件太大，已读取1000行数据， 是否要读取所有的数据行？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    readAll = False
                    Exit Do
                End If
                thenotshow = True
            End If
            lineofTxt = sr.ReadLine
            If lineofTxt.Trim > "" Then
                txtline(i) = lineofTxt
                i = i + 1
                ' The array grows in steps before an index passes its end: to 10000 after 1000
                ' lines, to 100000 after 10000, then by one slot per line. Example: storing the
                ' 1001st line makes i 1001 and grows the array to 10000.
                If i > 100000 Then
                    ReDim Preserve txtline(i)
                ElseIf i > 10000 Then
                    ReDim Preserve txtline(100000)
                ElseIf i > 1000 Then
                    ReDim Preserve txtline(10000)
                End If
                inFname.Text = thetxtfile & " " & CStr(i) & " 行"
                StatusStrip1.Refresh()
            End If
        Loop
        ' i counts the stored lines, so maxlines is the last used index, or -1 for a file with no
        ' non-blank line.
        maxlines = i - 1
        sr.Close()

        ' Only up to index 500 is listed now; sl_MyScroll adds the rest through showmorelines.
        curlines = Math.Min(500, maxlines)
        lsttxtline.Items.Clear()
        For i = 0 To curlines
            lsttxtline.Items.Add(i & ":" & vbTab & txtline(i))
        Next
        inFname.Text = txtfile0 & " " & maxlines & " 行被读取 "
        StatusStrip1.Refresh()
    End Sub
    ''' <summary>
    ''' Adds a further file's non-blank lines after maxlines, with the same growth steps as
    ''' loadTxtFile but keyed on maxlines. txtfile0 is not changed, so the status line and a
    ''' streaming save still refer to the first file.
    ''' </summary>
    Sub appendTxtFile(ByVal thetxtfile As String)
        Dim i As Integer
        Dim lineofTxt As String = ""
        Dim sr As IO.StreamReader
        Dim fileOpen As Boolean = False
        Dim nold As Integer

        On Error GoTo L0
        sr = New IO.StreamReader(thetxtfile, System.Text.Encoding.GetEncoding(rencode))
        fileOpen = True  'File is available for access
L0:
100:    If fileOpen = False Then
            MsgBox("文件正在被使用，请关闭后再读取！")
            Exit Sub
        End If
        txtfname = txtfname & "$" & thetxtfile

        i = 0
        lineofTxt = ""
        ' Gives 1000 free slots past the current end. nold keeps the old last index so the list
        ' can later tell whether it had shown everything.
        ReDim Preserve txtline(maxlines + 1000)
        nold = maxlines
        Do While sr.Peek <> -1
            lineofTxt = sr.ReadLine
            If lineofTxt.Trim > "" Then
                maxlines = maxlines + 1
                i = i + 1
                If maxlines > 100000 Then
                    ReDim Preserve txtline(maxlines)
                ElseIf maxlines > 10000 Then
                    ReDim Preserve txtline(100000)
                ElseIf maxlines > 1000 Then
                    ReDim Preserve txtline(10000)
                End If
                txtline(maxlines) = lineofTxt
                inFname.Text = thetxtfile & " " & CStr(i) & " 行已加入"
                StatusStrip1.Refresh()
            End If
        Loop
        sr.Close()

        ' The number before ":" in the last list row shows how far the list reaches. Only when it
        ' already reaches nold are up to 500 new lines listed now; otherwise scrolling brings them
        ' in. Example: nold 800 with all lines listed and 2000 lines appended lists indexes 801 to
        ' 1300.
        If CDbl(Split(lsttxtline.Items(lsttxtline.Items.Count - 1).ToString, ":")(0)) >= nold Then
            curlines = Math.Min(500 + nold, maxlines)
            For i = nold + 1 To curlines
                lsttxtline.Items.Add(i & ":" & vbTab & txtline(i))
            Next
        End If
        inFname.Text = txtfile0 & " " & maxlines & " 行已加入"
        StatusStrip1.Refresh()
    End Sub

    Private Sub getVarname_Click(sender As Object, e As EventArgs) Handles getVarname.Click
        setvarname()
    End Sub

    Private Sub getObs1_Click(sender As Object, e As EventArgs) Handles getObs1.Click
        setobs1()
    End Sub

    Private Sub getObsn_Click(sender As Object, e As EventArgs) Handles getObsn.Click
        setobsn()
    End Sub
    Private Sub clearLines_Click(sender As Object, e As EventArgs) Handles clearLines.Click
        delAllLines()
    End Sub

    Private Sub delVarname_Click(sender As Object, e As EventArgs) Handles delVarname.Click
        clearvarname()
    End Sub
    ''' <summary>
    ''' Makes the selected line the header. Its number, taken from the text before ":", becomes
    ''' varline, earlier first and last data lines are dropped, and the columns are rebuilt with
    ''' names from that line.
    ''' </summary>
    Sub setvarname()
        If lsttxtline.SelectedIndex >= 0 Then
            lvw.Items.Clear()
            lvw.Columns.Clear()
            varline = Split(lsttxtline.SelectedItem.ToString(), ":")(0)
            obs1line = -1
            lastline = 0
            showlvwColumn(txtline(varline), False)
        End If
    End Sub
    Sub setobs1()
        ' The first data line must come after the header; with no header varline is -1, so any
        ' line qualifies.
        If lsttxtline.SelectedItems.Count = 1 AndAlso CInt(Split(lsttxtline.SelectedItem.ToString(), ":")(0)) > varline Then
            lvw.Items.Clear()
            obs1line = Split(lsttxtline.SelectedItem.ToString(), ":")(0)
            lastline = 0
            ' Without a header, the columns are built from this data line as V1, V2 and so on, and
            ' varline is set back to -1.
            If lvw.Columns.Count = 0 Then
                showlvwColumn(txtline(obs1line), True)
                varline = -1
            End If
            ' With the rows cleared, showdata rebuilds the preview starting from obs1line.
            showdata()
        End If
    End Sub
    ''' <summary>
    ''' Sets the last data line, which may equal obs1line but not precede it, then has showdata trim
    ''' or extend the preview to it. When the file was only partly read, the user confirms first,
    ''' because lastline then also limits the rows that save2new reads from the file.
    ''' </summary>
    Sub setobsn()
        If lsttxtline.SelectedItems.Count = 1 AndAlso CInt(Split(lsttxtline.SelectedItem.ToString(), ":")(0)) >= obs1line Then
            Dim ln1 As String = Split(lsttxtline.SelectedItem.ToString(), ":")(0)
            ' ln1 is text and lastline is an integer, so the comparison converts between them;
            ' choosing the current last line again does nothing.
            If ln1 <> lastline Then
                If readAll OrElse MsgBox("尚有更多的数据行，你要定义最后要读取的数据行吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                    lastline = ln1
                    showdata()
                End If
            End If
        End If
    End Sub
    Sub delAllLines()
        initialSave()
    End Sub

    Sub clearvarname()
        initialSave()
    End Sub
    ''' <summary>
    ''' Detects the delimiter from a sample line in the order tab, comma, space, and otherwise asks
    ''' the user; it checks the matching menu item. Example: "a b,c" yields a comma, because comma
    ''' is tested before space. An empty answer returns "" and leaves all four items unchecked.
    ''' </summary>
    Function getDelim(ByVal txt As String) As String
        getDelim = ""
        dlmTab.Checked = False
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        If InStr(txt, vbTab) > 0 Then
            dlmTab.Checked = True
            getDelim = vbTab
        ElseIf InStr(txt, ",") > 0 Then
            dlmComma.Checked = True
            getDelim = ","
        ElseIf InStr(txt, " ") > 0 Then
            dlmSpace.Checked = True
            getDelim = " "
        Else
            Dim otherdlm As String = InputBox("请输入分隔符 ===>", "读取文本文件").Trim
            If otherdlm > "" Then
                getDelim = otherdlm
                dlmOther.Checked = True
                dlmOther.Text = "其它：" & otherdlm
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the text that replaces a delimiter inside quotes: a space for a tab or comma, a
    ''' hyphen for a space, and "" for any other delimiter, which is then simply dropped.
    ''' </summary>
    Function setDLMrep(ByVal dlm As String) As String
        Dim dlmrep As String = ""
        If dlm = vbTab Or dlm = "," Then dlmrep = " "
        If dlm = " " Then dlmrep = "-"
        setDLMrep = dlmrep
    End Function

    ''' <summary>
    ''' Removes double-quote pairs and replaces the delimiter inside each pair with dlmrep, so
    ''' quoted text stays one field. Each pass searches from the start again, because the quotes
    ''' just removed shorten the line. Example with a comma: 1,"Smith, J",3 becomes 1,Smith  J,3. A
    ''' leftover unpaired quote becomes dlmrep, and every single quote is removed.
    ''' </summary>
    Function removeQuotedDlm(ByVal txtline As String, ByVal dlm As String, ByVal dlmrep As String) As String
        Dim i1 As Integer = InStr(1, txtline, Chr(34), CompareMethod.Text)
        If i1 = 0 Then
            removeQuotedDlm = txtline  'no quote in the text
            Exit Function
        End If

        Dim i2 As Integer = InStr(i1 + 1, txtline, Chr(34), CompareMethod.Text)
        Dim newline As String = ""
        ' An empty pair yields nothing. When no quote remains, i1 is 0 and the second search from
        ' position 1 also returns 0, which ends the loop.
        Do While i1 > 0 And i2 > 0
            If i2 - i1 = 1 Then
                newline = ""
            Else
                newline = Mid(txtline, i1 + 1, i2 - i1 - 1).Replace(dlm, dlmrep)
            End If
            txtline = Mid(txtline, 1, i1 - 1) & newline & Mid(txtline, i2 + 1)
            i1 = InStr(1, txtline, Chr(34), CompareMethod.Text)
            i2 = InStr(i1 + 1, txtline, Chr(34), CompareMethod.Text)
        Loop

        removeQuotedDlm = txtline.Replace(Chr(34), dlmrep).Replace("'", "")
    End Function
    ''' <summary>
    ''' Builds lvw columns from one line. It splits the line with txtdelim after removeQuotedDlm,
    ''' sets nInputCol and nOutCol to the field count, and fills varname. A header line (obs1txt
    ''' False) gets names through str2varname, with V plus the column number for a blank name; a
    ''' data line gets V1 to Vn. Column 0 is added blank for the row numbers that showdata writes.
    ''' </summary>
    Sub showlvwColumn(ByVal vnametxt As String, ByVal obs1txt As Boolean)
        If vnametxt = "" Then Exit Sub
        ' The delimiter is detected only if none was chosen. Once columns exist, the delimiter
        ' menus are disabled, so the field count stays tied to this delimiter.
        If txtdelim = "" Then
            txtdelim = getDelim(vnametxt)
        End If
        If txtdelim = "" Then
            MsgBox("首先要定义分隔符！")
            Exit Sub
        End If
        Dim dlmrep As String = setDLMrep(txtdelim)
        Dim varNames() As String = Split(removeQuotedDlm(vnametxt, txtdelim, dlmrep), txtdelim)

        nInputCol = UBound(varNames) + 1
        nOutCol = nInputCol

        inCols.Text = "读入列数：" & nInputCol
        outCols.Text = "输出列数：" & nOutCol

        Dim i As Integer
        For i = 1 To nInputCol  'define VarNames
            If obs1txt = False Then  'Vnametxt is varnames line
                varname(i) = str2varname(varNames(i - 1), 25, "V", True)
                If varname(i).Trim = "" Then  'for blank column name
                    varname(i) = "V" & i
                End If
            Else
                varname(i) = "V" & i 'for vnametxt is data line
            End If
        Next

        lvw.Columns.Clear()
        lvw.Columns.Add(" ")
        For i = 1 To nInputCol  'copy variable name to ListView
            lvw.Columns.Add(varname(i))
        Next
    End Sub

    ''' <summary>
    ''' Makes the preview rows cover the non-blank txtline indexes from obs1line to lastline, or to
    ''' curlines when no last line is set. It adds or removes rows relative to curitem rather than
    ''' rebuilding. Example: obs1line 5 and curlines 500 add rows for 5 to 500; setting lastline to
    ''' 300 then removes the rows for 500 down to 301 and leaves curitem at 300.
    ''' </summary>
    Sub showdata()
        On Error Resume Next
        Dim dlmrep As String = setDLMrep(txtdelim)
        Dim diffRowList As String = ""
        Dim iDiffRow As Integer = 0
        Dim optxt As String = ""
        Dim iobs1, iobsn As Integer

        iobs1 = 0
        optxt = ""
        iobsn = 0
        If lastline > 0 Then
            iobsn = lastline
        Else
            iobsn = curlines
        End If
        Dim takeall As Boolean = True
        ' An empty preview starts at obs1line, and a higher end extends from curitem + 1. An end
        ' at or below curitem removes rows; when it equals curitem, the removal loop runs zero
        ' times.
        If lvw.Items.Count <= 0 Then
            iobs1 = obs1line
        ElseIf iobsn > curitem Then
            iobs1 = curitem + 1
        Else
            takeall = False
            iobs1 = curitem
        End If

        If takeall Then
            For j As Integer = iobs1 To iobsn 'From First line To Current line
                If txtline(j).Trim > "" Then
                    optxt = removeQuotedDlm(txtline(j), txtdelim, dlmrep)
                    Dim txtlist() As String = Split(optxt, txtdelim)

                    ' Each row is numbered by its position in lvw. All its fields are shown even
                    ' when their count differs from nInputCol; such rows are gathered and reported
                    ' once at the end.
                    Dim itm As New ListViewItem(CStr(lvw.Items.Count + 1))
                    For i As Integer = 0 To UBound(txtlist)
                        itm.SubItems.Add(txtlist(i))
                    Next
                    If UBound(txtlist) + 1 <> nInputCol Then
                        iDiffRow = iDiffRow + 1
                        diffRowList = diffRowList & " " & CStr(lvw.Items.Count + 1)
                    End If
                    lvw.Items.Add(itm)
                End If
            Next
            If iDiffRow > 0 Then
                MsgBox(CStr(iDiffRow) & " 数据行有不同的字段数，行号为：" & vbCrLf & diffRowList)
            End If
        Else
            ' Rows are removed from the end, one per non-blank line, matching the blank lines that
            ' were skipped when rows were added.
            For j As Integer = iobs1 To iobsn + 1 Step -1
                If txtline(j).Trim > "" Then
                    lvw.Items.RemoveAt(lvw.Items.Count - 1)
                End If
            Next
        End If
        curitem = iobsn
    End Sub
    Private Sub btnRun_Click(sender As Object, e As EventArgs)
        save2new()
    End Sub
    Private WithEvents sl As MyListener
    ''' <summary>
    ''' Lists the next 500 stored indexes after curlines, skipping lines blanked by delSltTxtlines,
    ''' and updates the status line.
    ''' </summary>
    Sub showmorelines()
        Dim thefrstnew As Integer = curlines + 1
        curlines = Math.Min(curlines + 500, maxlines)
        For i As Integer = thefrstnew To curlines
            If txtline(i).Trim > "" Then
                lsttxtline.Items.Add(i & ": " & vbTab & txtline(i))
            End If
        Next i
        inFname.Text = txtfile0 & " " & curlines & " 行被读取 "
        StatusStrip1.Refresh()
        ' Once a data start is set, also extends the preview when no last line is set, since
        ' showdata then ends at curlines.
        If obs1line >= 0 Then showdata()
    End Sub
    ''' <summary>
    ''' Raised by MyListener. When the first visible list row passes curlines - 200, more lines are
    ''' loaded. Example: with curlines 500, scrolling the top row past 300 lists indexes 501 to
    ''' 1000.
    ''' </summary>
    Private Sub sl_MyScroll(sender As Object, e As System.EventArgs) Handles sl.MyScroll
        If lsttxtline.TopIndex > curlines - 200 Then
            showmorelines()
        End If
    End Sub

    Private Sub lvw_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvw.ColumnClick
        ' Each click builds a new menu; the clicked column index is kept in sltcolumn for
        ' deleteColumn and changeName.
        sltcolumn = e.Column
        Dim CxtMenu As New ContextMenuStrip
        ' Column 0 holds row numbers and gets no menu items; deleting is offered only while more
        ' than one output column remains.
        If sltcolumn > 0 Then
            If nOutCol > 1 Then
                CxtMenu.Items.Add("删除本列", Nothing, AddressOf deleteColumn)
            End If
            CxtMenu.Items.Add("修改本列标题", Nothing, AddressOf changeName)
        End If
        CxtMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub
    ''' <summary>
    ''' Hides the column rather than removing it: its width becomes 0 and its index is added to
    ''' delColumns. lvw_ColumnWidthChange uses that list to keep the column hidden, and save2new
    ''' uses it to leave the column out. The rows keep their data.
    ''' </summary>
    Sub deleteColumn()
        If MsgBox("你要删除：" & lvw.Columns.Item(sltcolumn).Text & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
            nOutCol = nOutCol - 1
            delColumns = delColumns & " " & CStr(sltcolumn)
            lvw.Columns.Item(sltcolumn).Width = 0
            outCols.Text = "输出列数：" & nOutCol
        End If
    End Sub
    ''' <summary>
    ''' Only the header text changes; save2new writes the headers from lvw, so the new name reaches
    ''' the output. A blank entry, or one equal to the current title ignoring case, is ignored.
    ''' </summary>
    Sub changeName()
        Dim newName As String = InputBox("请输入新的列标题 ==>", "", lvw.Columns.Item(sltcolumn).Text)
        If newName > "" And StrComp(newName, lvw.Columns.Item(sltcolumn).Text, CompareMethod.Text) <> 0 Then
            lvw.Columns.Item(sltcolumn).Text = newName
        End If
    End Sub

    ''' <summary>
    ''' Stops a hidden column from being widened again. delColumns gets a trailing space and is
    ''' searched for the pattern " n ". Example: with " 12", searching " 1 " in " 12 " finds
    ''' nothing, while " 12 " matches.
    ''' </summary>
    Private Sub lvw_ColumnWidthChange(sender As Object, e As ColumnWidthChangingEventArgs) Handles lvw.ColumnWidthChanging
        If Trim(delColumns) <> "" AndAlso InStr(1, (delColumns & " "), " " & e.ColumnIndex & " ", vbBinaryCompare) > 0 And e.NewWidth > 0 Then
            MsgBox(lvw.Columns.Item(e.ColumnIndex).Text & " 已删除！")
            e.Cancel = True
            lvw.Columns.Item(e.ColumnIndex).Width = 0
        End If
    End Sub

    ''' <summary>
    ''' Right-click menu on the preview: clear the rows when there are any, or clear the column
    ''' titles when only columns exist. Both run initialSave, so either one resets the columns, the
    ''' delimiter and the chosen lines.
    ''' </summary>
    Private Sub lvw_rClick(sender As Object, e As MouseEventArgs) Handles lvw.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        If lvw.Items.Count = 0 And lvw.Columns.Count = 0 Then Exit Sub
        Dim CxtMenu As New ContextMenuStrip
        If lvw.Items.Count > 0 Then
            CxtMenu.Items.Add("清除所有数据行", Nothing, AddressOf delAllLines)
        End If
        If lvw.Items.Count = 0 And lvw.Columns.Count > 0 Then
            CxtMenu.Items.Add("清除变量名（列标题）", Nothing, AddressOf clearvarname)
        End If

        CxtMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub
    ''' <summary>
    ''' Builds the list's right-click menu from the current state; i counts the groups already
    ''' added, so a separator goes before each later group. Paste is offered only when no file has
    ''' been read. Line choices follow the preview's progress: header or first line, then first
    ''' line, then last line. Deletion is offered only while the preview is empty and all text is in
    ''' memory, and delimiter choices only before columns exist.
    ''' </summary>
    Private Sub lsttxtline_rClick(sender As Object, e As MouseEventArgs) Handles lsttxtline.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        If Not Clipboard.ContainsText() And lsttxtline.Items.Count = 0 Then
            Exit Sub
        End If
        Dim i As Integer = 0
        Dim CxtMenu As New ContextMenuStrip
        If Clipboard.ContainsText() And txtfname = "" Then
            CxtMenu.Items.Add("粘贴文本", Nothing, AddressOf pasteText)
            i = i + 1
        End If

        If lsttxtline.SelectedIndex >= 0 And lsttxtline.SelectedItems.Count = 1 Then
            If lvw.Columns.Count = 0 Then
                If i > 0 Then CxtMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
                CxtMenu.Items.Add("定义为变量名", Nothing, AddressOf setvarname)
                CxtMenu.Items.Add("定义为第一行数据", Nothing, AddressOf setobs1)
                i = i + 1
            ElseIf lvw.Items.Count = 0 Then
                If i > 0 Then CxtMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
                CxtMenu.Items.Add("定义为第一行数据", Nothing, AddressOf setobs1)
                i = i + 1
            ElseIf lvw.Items.Count > 0 Then
                If i > 0 Then CxtMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
                CxtMenu.Items.Add("定义为最后一行数据", Nothing, AddressOf setobsn)
                i = i + 1
            End If

        End If
        If lsttxtline.Items.Count > 0 And lvw.Items.Count = 0 And (txtfname = "" Or readAll = True) Then
            If i > 0 Then CxtMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
            If lsttxtline.SelectedItems.Count > 0 Then
                CxtMenu.Items.Add("删除被选的数据行", Nothing, AddressOf delSltTxtlines)
            End If
            CxtMenu.Items.Add("清除所有的数据行", Nothing, AddressOf cleartxtlines)
            i = i + 1
        End If
        If lvw.Columns.Count = 0 And lsttxtline.Items.Count > 0 Then
            If i > 0 Then CxtMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
            ' Added with no handler, so it acts as a heading for the four items below.
            CxtMenu.Items.Add("定义数据字段分隔符：", Nothing, Nothing)
            CxtMenu.Items.Add("    制表符分隔", Nothing, AddressOf setdlm2tab)
            CxtMenu.Items.Add("    逗号分隔", Nothing, AddressOf setdlm2comma)
            CxtMenu.Items.Add("    空格分隔", Nothing, AddressOf setdlm2space)
            CxtMenu.Items.Add("    其它分隔符分隔", Nothing, AddressOf setdlm2other)
        End If
        CxtMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub
    ''' <summary>
    ''' Walks the selection from its end, so each removal leaves the indexes of earlier selected
    ''' rows unchanged. The matching txtline entry is set to "" rather than removed, which keeps
    ''' line numbers stable. The preview is reset because its rows may refer to deleted lines.
    ''' </summary>
    Sub delSltTxtlines()
        Dim iline As Integer
        Dim txtitem As String
        For i As Integer = lsttxtline.SelectedItems.Count - 1 To 0 Step -1
            iline = lsttxtline.SelectedIndices(i)
            txtitem = Split(lsttxtline.Items(iline).ToString, ":")(0)
            lsttxtline.Items.RemoveAt(iline)
            txtline(CInt(txtitem)) = ""
        Next
        initialSave()
    End Sub
    ''' <summary>
    ''' Resets both halves of the state; with the list empty, pasteText starts again at index 0.
    ''' </summary>
    Sub cleartxtlines()
        lsttxtline.Items.Clear()
        initialRead()
        initialSave()
    End Sub
    Private Sub dlmTab_Click(sender As Object, e As EventArgs) Handles dlmTab.Click
        setdlm2tab()
    End Sub

    Private Sub dlmComma_Click(sender As Object, e As EventArgs) Handles dlmComma.Click
        setdlm2comma()
    End Sub

    Private Sub dlmSpace_Click(sender As Object, e As EventArgs) Handles dlmSpace.Click
        setdlm2space()
    End Sub

    Private Sub dlmOther_Click(sender As Object, e As EventArgs) Handles dlmOther.Click
        setdlm2other()
    End Sub
    ''' <summary>
    ''' Each delimiter setter works only before columns exist and leaves exactly one of the four
    ''' menu items checked.
    ''' </summary>
    Sub setdlm2tab()
        If lvw.Columns.Count <= 0 Then
            dlmComma.Checked = False
            dlmSpace.Checked = False
            dlmOther.Checked = False
            dlmTab.Checked = False
            txtdelim = vbTab
            dlmTab.Checked = True
        End If
    End Sub
    Sub setdlm2comma()
        If lvw.Columns.Count <= 0 Then
            dlmComma.Checked = False
            dlmSpace.Checked = False
            dlmOther.Checked = False
            dlmTab.Checked = False
            txtdelim = ","
            dlmComma.Checked = True
        End If
    End Sub
    Sub setdlm2space()
        If lvw.Columns.Count <= 0 Then
            dlmComma.Checked = False
            dlmSpace.Checked = False
            dlmOther.Checked = False
            dlmTab.Checked = False
            txtdelim = " "
            dlmSpace.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' An empty entry leaves txtdelim as it was, while all four items end unchecked.
    ''' </summary>
    Sub setdlm2other()
        If lvw.Columns.Count <= 0 Then
            dlmComma.Checked = False
            dlmSpace.Checked = False
            dlmOther.Checked = False
            dlmTab.Checked = False
            Dim otherdlm As String = InputBox("请输入分隔符 ===>", "读取文本文件").Trim
            If otherdlm > "" Then
                txtdelim = otherdlm
                dlmOther.Checked = True
                dlmOther.Text = "其它： " & otherdlm
            End If
        End If
    End Sub

    Private Sub menuPaste_Click(sender As Object, e As EventArgs) Handles menuPaste.Click
        pasteText()
    End Sub
    ''' <summary>
    ''' Picks the output path, using OpenFileDialog as a save picker with CheckFileExists False, and
    ''' runs only when the preview has rows. A name without an extension, per fname2extension, gets
    ''' .xls. An existing file needs confirmation before it is overwritten, and the menu caption
    ''' then shows the target. A later call reopens the dialog on the current name.
    ''' </summary>
    Private Sub setoutputfile()
        If lvw.Items.Count <= 0 Then Exit Sub
        If outxlsname = "" Then
            OpenFileDialog1.Reset()
            OpenFileDialog1.FileName = ""
            If infilePath > "" Then OpenFileDialog1.InitialDirectory = infilePath
            Dim mysTxt As String = "Tab delimited text file(*.xls)|*.xls"
            OpenFileDialog1.Filter = mysTxt
            OpenFileDialog1.CheckFileExists = False
            OpenFileDialog1.ValidateNames = True
            OpenFileDialog1.ShowDialog()
            Dim filename As String = OpenFileDialog1.FileName.ToString().Trim
            If filename > "" AndAlso fname2extension(filename) = "" Then filename = filename & ".xls"
            If filename > "" Then
                If IO.File.Exists(filename) Then
                    If MsgBox(filename & " 已存在，你要覆盖它吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                outxlsname = filename
            End If
        Else
            OpenFileDialog1.Reset()
            OpenFileDialog1.FileName = outxlsname
            OpenFileDialog1.CheckFileExists = False
            OpenFileDialog1.ValidateNames = True
            OpenFileDialog1.ShowDialog()
            Dim filename2 As String = OpenFileDialog1.FileName.ToString().Trim
            If fname2extension(filename2) = "" Then filename2 = filename2 & ".xls"
            If filename2 > "" Then
                If IO.File.Exists(filename2) Then
                    If MsgBox(outxlsname & " 已存在，你要覆盖它吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                outxlsname = filename2
            End If
        End If
        If outxlsname > "" Then
            menuOfname.Text = "报存到：" & outxlsname
        Else
            menuOfname.Text = "保存"
        End If

    End Sub

    Private Sub menuOfname_Click(sender As Object, e As EventArgs) Handles menuOfname.Click
        setoutputfile()
        save2new()
    End Sub
    Private Sub lsttxtline_mouseLeave(sender As Object, e As EventArgs) Handles lsttxtline.MouseLeave
        ToolTip1.Hide(lsttxtline)
    End Sub

    Private Sub lsttxtline_mouseEnter(sender As Object, e As EventArgs) Handles lsttxtline.MouseEnter
        If lsttxtline.Items.Count = 0 Then
            ToolTip1.Show("复制并粘贴文本", lsttxtline)
        ElseIf lvw.Columns.Count = 0 Then
            ToolTip1.Show("选择一行做为变量名，第一行数据/最后一行数据，右击进入菜单", lsttxtline)
        End If
    End Sub
    Private Sub lvw_mouseLeave(sender As Object, e As EventArgs) Handles lvw.MouseLeave
        ToolTip1.Hide(lvw)
    End Sub

    Private Sub lvw_mouseEnter(sender As Object, e As EventArgs) Handles lvw.MouseEnter
        If lsttxtline.Items.Count = 0 Then
            ToolTip1.Show("复制并粘贴文本到左边，从文本中读取数据", lvw)
        ElseIf lvw.Columns.Count = 0 Then
            ToolTip1.Show("在左边选择变量名行，或数据开始行，从文本中读取数据", lvw)
        ElseIf lvw.Items.Count = 0 Then
            ToolTip1.Show("在左边选择数据开始行，从文本中读取数据", lvw)
        Else
            ToolTip1.Show("选择数据结束行，右击取消读取数据", lvw)
        End If
    End Sub

    Private Sub menuSave2_Click(sender As Object, e As EventArgs) Handles menuSave2.Click
        save2new()
    End Sub
    ''' <summary>
    ''' Writes the header and data as tab-separated text in the rencode encoding. The first two
    ''' loops turn the lvw columns into incols, the source field index for each output column in
    ''' on-screen order, leaving out hidden ones. Rows come from the file again when it was only
    ''' partly read, and from txtline otherwise.
    ''' </summary>
    Sub save2new()
        If outxlsname = "" Then
            setoutputfile()
        End If
        If outxlsname = "" Then Exit Sub
        On Error Resume Next

        Dim txtdelimx As String = txtdelim
        Dim dlmrep As String = setDLMrep(txtdelimx)

        Dim txtline1, txtRecrd As String
        txtline1 = ""

        Dim col As Integer
        ' displayindex maps a display position to its column index, or to -1 for a hidden column.
        ' Example: for V1, V2, V3 with V2 hidden and V3 dragged first, displayindex(1)=3, (2)=1
        ' and (3)=-1, so incols becomes 3, 1 and the header is V3 then V1.
        Dim displayindex(lvw.Columns.Count) As Integer
        Dim nincol As Integer = 0
        Dim dlmcol As String = delColumns & " "
        For col = 1 To lvw.Columns.Count - 1
            If InStr(1, dlmcol, " " & col & " ", vbBinaryCompare) = 0 Then
                nincol = nincol + 1
                displayindex(lvw.Columns(col).DisplayIndex) = col
                If txtline1 > "" Then txtline1 = txtline1 & vbTab
                txtline1 = txtline1 & lvw.Columns(col).Text.Trim
            Else
                displayindex(lvw.Columns(col).DisplayIndex) = -1
            End If

        Next
        Dim txtline2 As String = ""
        Dim incols(nincol) As Integer
        Dim incolCtr As Integer = 0
        ' Walking the positions in order puts the output columns in on-screen order, filling
        ' incols from index 1.
        For col = 1 To lvw.Columns.Count - 1
            If displayindex(col) >= 0 Then
                incolCtr = incolCtr + 1
                If txtline2 > "" Then txtline2 = txtline2 + vbTab
                txtline2 = txtline2 + lvw.Columns(displayindex(col)).Text.Trim
                incols(incolCtr) = displayindex(col)
            End If
        Next col

        Dim varname() As String = Split(" " & vbTab & txtline1, vbTab)
        Dim m As Integer = UBound(varname, 1)
        Dim outvarname() As String = Split(" " & vbTab & txtline2, vbTab)
        m = UBound(outvarname, 1)

        menuOfname.Text = "正在写入 " & outxlsname

        ' Streaming path: the source file is read again from its start, the first obs1line lines
        ' are skipped, and each later line is written until the file ends or the lastline count is
        ' reached.
        If txtfname > "" And readAll = False Then  '読入文件
            Dim sro As New System.IO.StreamReader(txtfile0, System.Text.Encoding.GetEncoding(rencode))
            Dim srw As New IO.StreamWriter(outxlsname, False, System.Text.Encoding.GetEncoding(rencode))
            If srw Is Nothing Then sro.Close() : menuOfname.Text = "保存" : MsgBox("无法写入文件：" & outxlsname) : Exit Sub

            For i As Integer = 0 To obs1line - 1
                sro.ReadLine()
            Next
            srw.WriteLine(txtline2)

            Dim obs As Integer = 0
            Dim txtfields() As String
            txtRecrd = ""
            Do While sro.Peek <> -1
                obs = obs + 1
                txtline1 = sro.ReadLine
                txtline1 = removeQuotedDlm(txtline1, txtdelim, dlmrep)
                ' Tabs inside fields are removed when the delimiter is not a tab, so they cannot
                ' add extra columns to the tab-separated output.
                If txtdelim <> vbTab Then txtline1 = txtline1.Replace(vbTab, "")
                ' The record counter goes in front as field 0, so field k lines up with lvw column
                ' k and incols can index the split result directly.
                txtfields = Split(CStr(obs) & txtdelim & txtline1, txtdelim)

                txtRecrd = txtfields(incols(1))
                For col = 2 To nincol
                    txtRecrd = txtRecrd & vbTab & txtfields(incols(col))
                Next
                srw.WriteLine(txtRecrd)
                ' Status is refreshed once every 100 records; e.g. obs 300 gives Int(3) * 100 =
                ' 300.
                If Int(obs / 100) * 100 = obs Then
                    outRecords.Text = "输出记录数：" & CStr(obs)
                    StatusStrip1.Refresh()
                End If
                ' In this path the count of records written is compared with the number of lines
                ' from obs1line to lastline, and the loop stops once that many are out.
                If lastline > 0 Then
                    If obs >= lastline - obs1line + 1 Then Exit Do
                End If
            Loop
            sro.Close()
            srw.Close()
            outRecords.Text = "输出记录数：" & CStr(obs)

        ElseIf txtfname = "" Or readAll = True Then  '已读入文本
            ' In-memory path: rows come from txtline, so appended and pasted lines are included.
            Dim srw As New IO.StreamWriter(outxlsname, False, System.Text.Encoding.GetEncoding(rencode))
            If srw Is Nothing Then menuOfname.Text = "保存" : MsgBox("无法写入文件：" & outxlsname) : Exit Sub
            srw.WriteLine(txtline2)

            Dim obs As Integer = 0
            Dim txtfields() As String

            txtRecrd = ""
            Dim maxln As Integer = maxlines
            If lastline > 0 Then maxln = lastline
            ' In memory the records are the non-blank txtline indexes obs1line to maxln, ending at
            ' lastline when one is set.
            For iobs As Integer = obs1line To maxln
                If txtline(iobs).Trim = "" Then Continue For
                txtline1 = removeQuotedDlm(txtline(iobs), txtdelim, dlmrep)
                If txtdelim <> vbTab Then txtline1 = txtline1.Replace(vbTab, "")
                ' Field 0 is never selected, because incols holds only columns 1 and up, so obs
                ' counting from 0 here does not change the output.
                txtfields = Split(CStr(obs) & txtdelim & txtline1, txtdelim)

                txtRecrd = txtfields(incols(1))
                For col = 2 To nincol
                    txtRecrd = txtRecrd & vbTab & txtfields(incols(col))
                Next
                srw.WriteLine(txtRecrd)
                obs = obs + 1
                outRecords.Text = "输出记录数：" & CStr(obs)
                StatusStrip1.Refresh()
            Next iobs
            srw.Close()
        End If
        menuOfname.Text = menuOfname.Text & " 已完成！"
    End Sub
    ''' <summary>
    ''' Enables File menu items for the current state. Open needs an empty list. Paste and Append
    ''' need a preview with no rows; Paste also needs clipboard text and no partly read file, and
    ''' Append needs the whole text in memory. Save needs rows.
    ''' </summary>
    Private Sub menuFile_dropDownOpening(sender As Object, e As EventArgs) Handles menuFile.DropDownOpening
        menuPaste.Enabled = False
        menuAppend.Enabled = False
        menuSave2.Enabled = False
        menuOpen.Enabled = False
        If lsttxtline.Items.Count <= 0 Then
            menuOpen.Enabled = True
        End If

        If lvw.Items.Count <= 0 Then
            If (txtfname = "" Or readAll = True) And Clipboard.GetText().ToString().Trim > "" Then
                menuPaste.Enabled = True
            End If
            If readAll = True Then
                menuAppend.Enabled = True
            End If
        Else
            menuSave2.Enabled = True
        End If
        If outxlsname > "" Then
            menuSave2.Text = "保存到：" & fname2fname(outxlsname)
        End If
    End Sub

    ''' <summary>
    ''' Delimiter items are usable only before columns exist, matching the guards in setdlm2tab and
    ''' its siblings.
    ''' </summary>
    Private Sub menuDelimiter_dropDownOpening(sender As Object, e As EventArgs) Handles menuDelimiter.DropDownOpening
        If lvw.Columns.Count > 0 Then
            dlmComma.Enabled = False
            dlmTab.Enabled = False
            dlmOther.Enabled = False
            dlmSpace.Enabled = False
        Else
            dlmComma.Enabled = True
            dlmTab.Enabled = True
            dlmOther.Enabled = True
            dlmSpace.Enabled = True
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

    ''' <summary>
    ''' Appends another file chosen in the dialog through appendTxtFile.
    ''' </summary>
    Private Sub menuAppend_Click(sender As Object, e As EventArgs) Handles menuAppend.Click
        Dim appendfilename As String
        OpenFileDialog1.Reset()
        OpenFileDialog1.FileName = ""
        Dim mytxt As String = "Text file(*.csv,*.txt,*.dat,*.xls)|*.xls;*.csv;*.dat;*.txt"
        OpenFileDialog1.Filter = mytxt
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ShowDialog()
        appendfilename = OpenFileDialog1.FileName.ToString()
        If appendfilename <> "" Then  ''读入新文件
            If IO.File.Exists(appendfilename) = False Then
                MsgBox("File not exist!")
                Exit Sub
            End If

            ' txtfname gets a closing "$" so that whole paths are matched, ignoring case. Example:
            ' "$a.txt" becomes "$a.txt$", which contains "$a.txt$", so a.txt is not read twice.
            If InStr(txtfname & "$", "$" & appendfilename & "$", CompareMethod.Text) > 0 Then
                MsgBox("File already read!")
                Exit Sub
            End If
            appendTxtFile(appendfilename)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same checks as menuAppend_Click, then loadTxtFile fills txtline from index 0; the
    ''' File menu enables this only while the list is empty.
    ''' </summary>
    Private Sub menuOpen_Click(sender As Object, e As EventArgs) Handles menuOpen.Click
        Dim txtfilename As String
        OpenFileDialog1.Reset()
        OpenFileDialog1.FileName = ""
        Dim mytxt As String = "Text file(*.csv,*.txt,*.dat,*.xls)|*.xls;*.csv;*.dat;*.txt"
        OpenFileDialog1.Filter = mytxt
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ShowDialog()
        txtfilename = OpenFileDialog1.FileName.ToString()
        If txtfilename <> "" Then
            If IO.File.Exists(txtfilename) = False Then
                MsgBox("File not exist!")
                Exit Sub
            End If

            If InStr(txtfname & "$", "$" & txtfilename & "$", CompareMethod.Text) > 0 Then
                MsgBox("File already read!")
                Exit Sub
            End If
            loadTxtFile(txtfilename)
        End If
    End Sub

    ''' <summary>
    ''' Subclasses the list box's window to report scrolling. Every message goes through WndProc,
    ''' which raises MyScroll for message &amp;H115; sl_MyScroll handles that event.
    ''' </summary>
    Private Class MyListener
        Inherits System.Windows.Forms.NativeWindow

        Public Event MyScroll(ByVal sender As Object,
          ByVal e As System.EventArgs)

        Private Const WM_MOUSEACTIVATE As Integer = &H21
        Private Const WM_MOUSEMOVE As Integer = &H200
        Private ctrl As System.Windows.Forms.Control

        ''' <summary>
        ''' Attaches to the given control's window handle so its messages reach WndProc below.
        ''' </summary>
        Public Sub New(ByVal ctrl As System.Windows.Forms.Control)
            Me.AssignHandle(ctrl.Handle)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' MyBase.WndProc runs for every message, so the list box still scrolls; the event is
            ' raised before it.
            If m.Msg = &H115 Then
                RaiseEvent MyScroll(ctrl, New System.EventArgs())
            End If
            MyBase.WndProc(m)
        End Sub

    End Class
End Class
