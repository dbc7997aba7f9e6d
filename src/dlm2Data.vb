' Loads a delimited text file, or text pasted from the clipboard, into a list of raw lines. The
' user then marks a header line, a first data row and optionally a last data row, and the matching
' lines are parsed into a ListView grid using a detected or chosen delimiter. Columns can be
' hidden or renamed from their headers. Saving either writes a new tab-separated file or, when the
' source file can be used as it is, only builds an import description in a1_newproject.ssdformat.
' All of this shares the form's fields: txtline holds the raw lines, varline, obs1line and
' lastline mark the chosen rows, and initialRead followed by initialSave resets them before each
' new load.
Imports System.IO
Imports System.Text
Imports System.Math

Public Class dlm2Data
    Inherits System.Windows.Forms.Form

    Dim txtfname As String          'name of input txt file
    Dim outxlsname As String      'name of output xls file
    Dim projAction As Integer     'action from a0
    ''' <summary>
    ''' varline and obs1line are -1 while unset; lastline 0 means no last row was chosen, so
    ''' showdata reads up to linesRead.
    ''' </summary>
    Dim varline, obs1line, lastline As Integer   'line no. of varname, 1st obs and last obs
    ''' <summary>
    ''' Despite the name, holds the index of the last kept line in txtline, not a count; every loop
    ''' over txtline stops at it.
    ''' </summary>
    Dim linesRead As Integer       'no. of lines read
    Dim txtdelim As String   'deliminator for the txt file
    ''' <summary>
    ''' Filled from index 1 to nInputCol so that name j belongs to ListView column j; index 0 is
    ''' left unused.
    ''' </summary>
    Dim varname(2000) As String     'variable name
    ''' <summary>
    ''' For large files the array is grown in steps while reading, so entries past linesRead are not
    ''' data.
    ''' </summary>
    Dim txtline() As String                         'the lines in the txt file
    ''' <summary>
    ''' ListView column indexes of deleted columns, each preceded by a space, e.g. " 2 5"; lookups
    ''' add a trailing space and search for " n " so that column 2 never matches 12.
    ''' </summary>
    Dim delColumns As String                   'columns to be removed
    Dim readAll As Boolean                   'read all data rows
    Dim overwrite As Boolean                   'read all data rows
    ''' <summary>
    ''' This flag and fldChange decide in save2new whether a new file must be written rather than
    ''' just an import description built.
    ''' </summary>
    Dim rowChanged As Boolean                   'if any row is changed,   deleted?
    Dim fldChange As Boolean                   'if any field is changed, deleted?  double quote changed?
    ''' <summary>
    ''' Count of data columns still kept; save2new declares a local of the same name, which hides
    ''' this field there.
    ''' </summary>
    Dim nOutCol As Integer        'no. of columns in output
    Dim nInputCol As Integer   'number of columns in input block
    Dim sltcolumn As Integer    'the selected column for delete or change name


    ''' <summary>
    ''' Sizes the form to 90% of the working area, raised to 1050 by 750 when the screen is at least
    ''' that big. For example, a working area 1100 wide gives 990, which is raised to 1050.
    ''' </summary>
    Private Sub mybase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 0.9
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Width < 1050 And System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width >= 1050 Then
            Me.Width = 1050
        End If
        If Me.Height < 750 And System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height >= 750 Then
            Me.Height = 750
        End If
        ' The position puts the form's right and bottom edges against the working area's right and
        ' bottom edges.
        Me.SetDesktopLocation(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width, System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        txtfname = ""
        overwrite = False
        rowChanged = False
        fldChange = False
        inCols.Text = ""
        outCols.Text = ""
        outRecords.Text = ""
    End Sub


    ''' <summary>
    ''' Resets the input side: the raw line list, the file name and the change flags. Callers run it
    ''' before initialSave.
    ''' </summary>
    Public Sub initialRead(idx As Integer)
        lsttxtline.Items.Clear()
        nInputCol = 0
        readAll = False
        txtfname = ""   'reset input file name
        rowChanged = False
        fldChange = False
        inFname.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the parsing and output side while keeping txtline and the raw list, so the user can
    ''' pick rows again without reloading. Clearing txtdelim makes showlvwColumn detect the
    ''' delimiter anew.
    ''' </summary>
    Public Sub initialSave(idx As Integer)

        txtdelim = ""    'the delimiter string
        varline = -1
        obs1line = -1
        lastline = 0
        nOutCol = 0
        delColumns = ""
        outRecords.Text = ""
        menuOfname.Visible = False  'initially disabled
        lvw.Items.Clear()
        lvw.Columns.Clear()

    End Sub

    ''' <summary>
    ''' With a file name, it reads the file into txtline and the list; with an empty name, it only
    ''' resets state for pasted text and picks an output name from projAction.
    ''' </summary>
    Public Sub loadTxtFile(ByVal thetxtfile As String, ByVal action As Integer)

        Dim okRead As Boolean   'if file can be read?
        Dim iLine As Integer
        Dim fi As IO.FileInfo
        projAction = action   'record the project action
        inFname.Text = thetxtfile

        ' Picking the same file again is ignored (case-insensitive), so the rows already chosen
        ' are kept.
        If StrComp(thetxtfile, txtfname, CompareMethod.Text) = 0 And thetxtfile > "" Then Exit Sub 'the same file choosed twice

        If thetxtfile > "" Then

            If System.IO.File.Exists(thetxtfile) = False Then
                MsgBox("文件不存在！")
                Exit Sub
            End If

            okRead = False

            ' If opening the reader fails, for example because another program holds the file,
            ' control jumps to label 100 with okRead still False.
            On Error GoTo 100
            Dim file As New StreamReader(thetxtfile, System.Text.Encoding.GetEncoding(rencode))
            okRead = True

100:
            If okRead = False Then
                MsgBox("文件已打开，正在被其它程序使用，请先关闭再读取！")
                ' For actions 2 and up the form stays open after the message; otherwise it closes.
                If projAction >= 2 Then
                    Exit Sub
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If

            initialRead(projAction)
            initialSave(projAction)
            txtfname = thetxtfile
            ' The output goes next to the input under the input's name with "_new.xls" added.
            outxlsname = fname2name(txtfname) & "_new.xls"
            txtline = Nothing
            readAll = False

            fi = New FileInfo(thetxtfile)

            ' Files over 1,000,000 bytes are read line by line, and after 1000 lines the user is
            ' asked whether to go on; on No, readAll stays False and only those lines are kept.
            If fi.Length > 1000000 Then  'if the file size > 1M, only read first 1000 lines, unless confirmed the loaded file is 1000 lines
                iLine = 0
                ReDim txtline(0 To 1000)
                Do While file.Peek <> -1
                    txtline(iLine) = file.ReadLine
                    lsttxtline.Items.Add(txtline(iLine))
                    iLine += 1
                    If iLine = 1000 And Not readAll Then
                        If MsgBox("文件太大，已读取1000行数据， 是否要读取所有的数据行？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Do
                        readAll = True
                    End If
                    If iLine > 100000 Then
                        ReDim Preserve txtline(0 To iLine)
                    ElseIf iLine > 10000 Then
                        ReDim Preserve txtline(0 To 100000)
                    ElseIf iLine > 1000 Then
                        ReDim Preserve txtline(0 To 10000)
                    End If
                    inFname.Text = thetxtfile & " " & CStr(iLine) & " 行"
                    StatusStrip1.Refresh()
                Loop
                ' iLine counts the lines read, so the last filled index is one less.
                linesRead = iLine - 1
            Else
                readAll = True
                ' CRLF and lone CR are turned into LF before splitting, so files with any of the
                ' three line endings give the same lines.
                txtline = Split(file.ReadToEnd().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf), vbLf)  'read everything
                linesRead = UBound(txtline)
                For iLine = 0 To linesRead
                    lsttxtline.Items.Add(txtline(iLine))
                Next
            End If

            ' Trailing empty lines are dropped from the count and the list. For example, "a" LF
            ' "b" LF splits into {"a","b",""}, so linesRead drops from 2 to 1.
            Do While linesRead >= 0 AndAlso txtline(linesRead) = ""
                lsttxtline.Items.RemoveAt(linesRead)
                linesRead -= 1
            Loop

            file.Close()
            If readAll Then
                inFname.Text = thetxtfile & " " & CStr(lsttxtline.Items.Count) & " 行"
            Else
                inFname.Text = thetxtfile & " " & CStr(lsttxtline.Items.Count) & " 行被读取"
            End If
            StatusStrip1.Refresh()

        Else

            ' Empty name: nothing is read, and the grid is later filled from pasted text.
            initialRead(projAction)
            initialSave(projAction)
            If projAction = 0 Then outxlsname = a0.projname & "_data.xls"
            If projAction = 1 Then outxlsname = a0.projname & "_tmpadd.xls"

        End If

        ' Shows the save-to menu item only when the grid has rows and a new file is needed.
        enableSave()

    End Sub

    Private Sub getVarname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles getVarname.Click

        setvarname()

    End Sub

    Private Sub getObs1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles getObs1.Click

        setobs1()

    End Sub
    Private Sub getObsn_Click(sender As Object, e As EventArgs) Handles getObsn.Click

        setobsn()

    End Sub
    Private Sub clearLines_Click(sender As Object, e As EventArgs) Handles clearLines.Click

        delAllLines()

    End Sub

    Private Sub delVarname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delVarname.Click  'the var name line

        clearvarname()

    End Sub

    ''' <summary>
    ''' Choosing a header line discards any data rows and last-row choice, then builds the columns
    ''' from that line's fields.
    ''' </summary>
    Public Sub setvarname()
        If lsttxtline.SelectedIndex >= 0 Then
            lvw.Items.Clear()
            lvw.Columns.Clear()
            varline = lsttxtline.SelectedIndex
            obs1line = -1
            lastline = 0
            Call showlvwColumn(txtline(varline), False)
        End If
    End Sub


    ''' <summary>
    ''' Only lines below the header are accepted; with no header (varline -1) any line passes. With
    ''' no columns yet, names V1..Vn are made from this row's field count and varline is set to -1.
    ''' Items are cleared first so that showdata starts at obs1line.
    ''' </summary>
    Public Sub setobs1()
        If lsttxtline.SelectedIndex > varline Then
            lvw.Items.Clear()
            obs1line = lsttxtline.SelectedIndex
            lastline = 0
            If lvw.Columns.Count = 0 Then
                Call showlvwColumn(txtline(obs1line), True)
                varline = -1
            End If
            showdata()
        End If
    End Sub

    ''' <summary>
    ''' When only part of a large file was read, the user must confirm before a last row is set.
    ''' </summary>
    Public Sub setobsn()
        If lsttxtline.SelectedIndex >= obs1line Then
            If lsttxtline.SelectedIndex = lastline Then Exit Sub
            If readAll Then
                lastline = lsttxtline.SelectedIndex
                showdata()
            Else
                If MsgBox("尚有更多的数据行，你要定义最后要读取的数据行吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
                    lastline = lsttxtline.SelectedIndex
                    Call showdata()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both this and clearvarname return to the stage before any header or data row was chosen.
    ''' </summary>
    Public Sub delAllLines()
        initialSave(projAction)
    End Sub

    Public Sub clearvarname()
        initialSave(projAction)
    End Sub


    ''' <summary>
    ''' Checks for tab, then comma, then space, and takes the first found, so "a b,c" gives a comma.
    ''' Otherwise it asks the user; an empty answer returns "" and the caller stops with a message.
    ''' </summary>
    Public Function getDelim(ByVal txt As String) As String
        Dim ss As String
        ss = ""   'empty equal file not found
        dlmTab.Checked = False
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        ''tab ,comma, space, other?
        If InStr(txt, vbTab) > 0 Then
            dlmTab.Checked = True
            ss = vbTab
        ElseIf InStr(txt, ",") > 0 Then
            dlmComma.Checked = True
            ss = ","
        ElseIf InStr(txt, " ") > 0 Then
            dlmSpace.Checked = True
            ss = " "
        Else    'other delims
            Dim dlm As String = InputBox("请输入分隔符 ===>", "读取文本文件").Trim
            If dlm > "" Then
                ss = dlm
                dlmOther.Checked = True
                dlmOther.Text = "Other: " & dlm
            End If
        End If
        Return ss
    End Function

    ''' <summary>
    ''' Returns the text that replaces delimiters found inside quotes: a space for tab or comma, "-"
    ''' for space, and "" (removal) for any other delimiter.
    ''' </summary>
    Public Function setDLMrep(ByVal dlm As String) As String
        setDLMrep = ""
        'define the replace string
        If dlm = vbTab Or dlm = "," Then
            setDLMrep = " "
        End If
        If dlm = " " Then
            setDLMrep = "-"
        End If
    End Function

    ''' <summary>
    ''' Repeatedly takes the first pair of double quotes, replaces the delimiter inside with dlmrep
    ''' and drops the quotes. For example, 1,"a,b",2 with "," and " " becomes 1,a b,2. Any quote
    ''' sets fldChange, which forces save2new to write a new file.
    ''' </summary>
    Public Function removeQuotedDlm(ByVal txtline As String, ByVal dlm As String, ByVal dlmrep As String) As String
        'process quote in txt line
        Dim iP1, iP2 As Integer
        iP1 = InStr(1, txtline, """", CompareMethod.Text)
        If iP1 = 0 Then
            removeQuotedDlm = txtline
            Exit Function
        End If
        Dim dlmQuoted As String
        fldChange = True
        iP2 = InStr(iP1 + 1, txtline, """", CompareMethod.Text)
        dlmQuoted = ""
        Do While iP1 > 0 And iP2 > 0
            ' An empty pair "" leaves nothing in place of the quotes.
            If iP2 - iP1 = 1 Then  'double quotes with no string between them
                dlmQuoted = ""
            Else
                dlmQuoted = Mid(txtline, iP1 + 1, iP2 - iP1 - 1).Replace(dlm, dlmrep)
            End If
            txtline = Mid(txtline, 1, iP1 - 1) & dlmQuoted & Mid(txtline, iP2 + 1)
            ' The search restarts at position 1 because the quotes already handled have been
            ' removed. With no closing quote, iP2 is 0 and the loop ends.
            iP1 = InStr(1, txtline, """", CompareMethod.Text)
            iP2 = InStr(iP1 + 1, txtline, """", CompareMethod.Text)
        Loop
        ' A leftover unpaired double quote becomes dlmrep, and single quotes are removed.
        removeQuotedDlm = txtline.Replace("""", dlmrep).Replace("'", "")
    End Function

    ''' <summary>
    ''' Builds the grid columns from one line. Column 0 is a blank row-label column, so data column
    ''' j is ListView column j and subitem j; delColumns and save2new rely on this. When obs1txt is
    ''' True, the line is a data row and names are V1..Vn.
    ''' </summary>
    Public Sub showlvwColumn(ByVal vnametxt As String, ByVal obs1txt As Boolean)

        vnametxt = Trim(vnametxt)
        If vnametxt = "" Then Exit Sub
        ' The delimiter is detected only when none has been chosen yet, so a choice from the menus
        ' wins.
        If txtdelim = "" Then txtdelim = getDelim(vnametxt)
        If txtdelim = "" Then
            MsgBox("首先要定义分隔符！")
            Exit Sub
        End If

        Dim tmpstr, dlmrep, varname0() As String
        Dim j As Integer

        dlmrep = setDLMrep(txtdelim)   'normally the deliminator of data rows is same as varnames row
        varname0 = Split(removeQuotedDlm(vnametxt, txtdelim, dlmrep), txtdelim)
        ' Both counts start equal; deleteColumn lowers only nOutCol.
        nInputCol = UBound(varname0) + 1
        nOutCol = nInputCol
        inCols.Text = "读入列数：" & CStr(nInputCol)
        outCols.Text = "输出列数：" & CStr(nOutCol)

        'start to show columns    
        For j = 1 To nInputCol  'if not obs1
            If obs1txt = False Then
                varname(j) = str2varname(varname0(j - 1), 25, "V", True)
                ' A name that comes back blank falls back to "V" plus its column number.
                If varname(j).Trim = "" Then varname(j) = "V" & j
            Else
                varname(j) = "V" & j
            End If
        Next
        lvw.Columns.Clear()
        lvw.Columns.Add(" ")
        For j = 1 To nInputCol
            lvw.Columns.Add(varname(j))
        Next
    End Sub

    ''' <summary>
    ''' Adds parsed rows to the grid, starting after the last row shown. Each row's label is its
    ''' line index minus obs1line plus 1, so a label maps back to its line even where empty lines
    ''' leave gaps.
    ''' </summary>
    Public Sub showdata()

        On Error Resume Next
        Dim iLine1, iLine2, nExtra, empty As Integer
        iLine1 = obs1line
        If lvw.Items.Count > 0 Then iLine1 = CInt(lvw.Items(lvw.Items.Count - 1).Text) + obs1line
        iLine2 = linesRead
        ' A chosen last row caps the range. If it lies above rows already shown, iLine2 < iLine1
        ' and the else branch trims the grid instead.
        If lastline > 0 Then iLine2 = Min(iLine2, lastline)
        Dim dlmrep As String = setDLMrep(txtdelim)
        Dim err0 As String = ""
        nExtra = 0
        Dim s0 As String = ""
        empty = 0
        If iLine2 >= iLine1 Then
            For i = iLine1 To iLine2
                If txtline(i).Trim > "" Then
                    s0 = removeQuotedDlm(txtline(i), txtdelim, dlmrep)
                    Dim subitm As New ListViewItem(CStr(i - obs1line + 1))
                    Dim sArray() As String = Split(s0, txtdelim)
                    For j = 0 To UBound(sArray)
                        subitm.SubItems.Add(sArray(j))
                    Next
                    ' Rows whose field count differs from the column count are still added, but
                    ' their labels are collected for one message.
                    If UBound(sArray) + 1 <> nInputCol And nInputCol > 0 Then
                        nExtra += 1
                        err0 = err0 & " " & CStr(i - obs1line + 1)
                    End If
                    lvw.Items.Add(subitm)
                Else
                    ' Blank lines are skipped and only counted; their labels are left as gaps.
                    empty += 1
                End If
            Next
        Else
            ' When the new last line is above the rows shown, rows after it are removed from the
            ' end, judged by their row labels.
            Do While lvw.Items.Count > 0 AndAlso CInt(lvw.Items(lvw.Items.Count - 1).Text) > iLine2 - obs1line + 1
                lvw.Items.RemoveAt(lvw.Items.Count - 1)
            Loop
        End If
        If nExtra > 0 Then
            MsgBox(CStr(nExtra) & " 数据行有不同的字段数，行号为：" & vbCrLf & err0)
        End If
        If empty > 0 Then
            MsgBox(CStr(empty) & " 空行被删除")
        End If
        enableSave()
    End Sub


    ''' <summary>
    ''' When there are rows and something forces a new file, it writes one and keeps control there,
    ''' since save2new closes the form itself for action 0. Otherwise it closes the form and hands
    ''' over to getData2dst.
    ''' </summary>
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSave.Click

        If lvw.Items.Count > 0 And (txtfname = "" Or rowChanged Or fldChange) Then
            save2new()
            Exit Sub
        Else
            Me.Close()
            a1_newproject.getData2dst()  'save data to project data 
        End If
    End Sub

    Private Sub lvw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvw.ColumnClick
        ' Column 0 is the row-label column, so it gets an empty menu.
        sltcolumn = e.Column      'column to be deleted
        Dim cmenu As New System.Windows.Forms.ContextMenuStrip
        If sltcolumn > 0 Then
            ' nOutCol counts the data columns still kept, so at least one data column is left.
            If nOutCol > 1 Then  'delete column
                cmenu.Items.Add("删除本列", Nothing, AddressOf deleteColumn)
            End If
            cmenu.Items.Add("修改本列标题", Nothing, AddressOf changeName)
        End If
        cmenu.Show(System.Windows.Forms.Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' The column is hidden at width 0 rather than removed, so ListView indexes stay aligned with
    ''' subitems and with varname. The index is recorded for save2new, and fldChange is set so that
    ''' saving writes a new file.
    ''' </summary>
    Public Sub deleteColumn()
        If MsgBox("你要删除：" & lvw.Columns(sltcolumn).Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        nOutCol -= 1
        delColumns &= " " & CStr(sltcolumn)
        fldChange = True
        lvw.Columns(sltcolumn).Width = 0
        outCols.Text = "输出列数：" & CStr(nOutCol)
    End Sub

    ''' <summary>
    ''' Only the header text changes. Both save paths read header text from the columns, so the new
    ''' name reaches the output.
    ''' </summary>
    Public Sub changeName()
        Dim s As String = InputBox("请输入新的列标题 ==>", , lvw.Columns(sltcolumn).Text)
        If s > "" And StrComp(s, lvw.Columns(sltcolumn).Text, CompareMethod.Text) <> 0 Then
            lvw.Columns(sltcolumn).Text = s
        End If
    End Sub

    ''' <summary>
    ''' Keeps deleted columns at width 0 when the user tries to drag them wider, using the same " n
    ''' " search as save2new.
    ''' </summary>
    Private Sub lvw_ColumnWidthChange(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvw.ColumnWidthChanging
        If Trim(delColumns) <> "" Then
            If InStr(1, delColumns & " ", " " & e.ColumnIndex & " ") > 0 And e.NewWidth > 0 Then
                MsgBox(lvw.Columns(e.ColumnIndex).Text & " 被删除")
                e.Cancel = True
                lvw.Columns(e.ColumnIndex).Width = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers to clear the data rows when there are any, or to clear the headers when only headers
    ''' exist; both lead to initialSave.
    ''' </summary>
    Private Sub lvw_rClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvw.MouseUp
        If e.Button <> MouseButtons.Right Or (lvw.Items.Count = 0 And lvw.Columns.Count = 0) Then Exit Sub
        Dim cmenu As New System.Windows.Forms.ContextMenuStrip
        If lvw.Items.Count > 0 Then cmenu.Items.Add("清除所有数据行", Nothing, AddressOf delAllLines)
        If lvw.Items.Count = 0 And lvw.Columns.Count > 0 Then cmenu.Items.Add("清除变量名（列标题）", Nothing, AddressOf clearvarname)
        cmenu.Show(System.Windows.Forms.Cursor.Position, ToolStripDropDownDirection.Right)

    End Sub
    ''' <summary>
    ''' The menu is built by stage. n counts the groups already added, so separators only go between
    ''' groups.
    ''' </summary>
    Private Sub lsttxtline_rClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsttxtline.MouseUp
        If e.Button <> MouseButtons.Right Or (Not Clipboard.ContainsText And lsttxtline.Items.Count = 0) Then Exit Sub
        Dim n As Integer = 0
        Dim cmenu As New System.Windows.Forms.ContextMenuStrip
        ' Pasting is offered only when no file is loaded.
        If Clipboard.ContainsText And txtfname = "" Then
            cmenu.Items.Add("粘贴文本", Nothing, AddressOf pasteText)
            n += 1
        End If
        If lsttxtline.SelectedIndex >= 0 Then
            If lvw.Columns.Count = 0 Then    'no varname or obs
                If n > 0 Then cmenu.Items.Add(New ToolStripSeparator)
                cmenu.Items.Add("定义为变量名", Nothing, AddressOf setvarname)
                cmenu.Items.Add("定义为第一行数据", Nothing, AddressOf setobs1)
                n += 1
            ElseIf lvw.Items.Count = 0 Then   'obs1 not defined
                If n > 0 Then cmenu.Items.Add(New ToolStripSeparator)
                cmenu.Items.Add("定义为第一行数据", Nothing, AddressOf setobs1)
                n += 1
            ElseIf lvw.Items.Count > 0 Then    'in reading process
                If n > 0 Then cmenu.Items.Add(New ToolStripSeparator)
                cmenu.Items.Add("定义为最后一行数据", Nothing, AddressOf setobsn)
                n += 1
            End If
        End If
        ' Raw lines can be deleted only for pasted text, and only before any rows are parsed.
        If lsttxtline.Items.Count > 0 And lvw.Items.Count = 0 And txtfname = "" Then
            If n > 0 Then cmenu.Items.Add(New ToolStripSeparator)
            If lsttxtline.SelectedItems.Count > 0 Then
                cmenu.Items.Add("删除被选的数据行", Nothing, AddressOf delSltTxtlines)
            End If
            cmenu.Items.Add("清除所有的数据行", Nothing, AddressOf cleartxtlines)
            n += 1
        End If
        'define deliminator of the data records
        If lvw.Columns.Count = 0 And lsttxtline.Items.Count > 0 Then
            If n > 0 Then cmenu.Items.Add(New ToolStripSeparator)
            ' A null handler makes this item a plain label above the choices.
            cmenu.Items.Add("定义数据字段分隔符：", Nothing, Nothing)
            cmenu.Items.Add("    制表符分隔", Nothing, AddressOf setdlm2tab)
            cmenu.Items.Add("    逗号分隔", Nothing, AddressOf setdlm2comma)
            cmenu.Items.Add("    空格分隔", Nothing, AddressOf setdlm2space)
            cmenu.Items.Add("    其它分隔符分隔", Nothing, AddressOf setdlm2other)
        End If
        cmenu.Show(System.Windows.Forms.Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' Removes selected lines from the last to the first so earlier indexes stay valid, then copies
    ''' the list back into txtline so the two stay aligned. Parsing state is then reset.
    ''' </summary>
    Public Sub delSltTxtlines()
        Dim i As Integer
        For i = lsttxtline.SelectedItems.Count To 1 Step -1
            Dim iRow As Integer = lsttxtline.SelectedIndices(i - 1)
            lsttxtline.Items.RemoveAt(iRow)
        Next
        For i = 0 To lsttxtline.Items.Count - 1
            txtline(i) = lsttxtline.Items(i).ToString
        Next
        rowChanged = True
        linesRead = lsttxtline.Items.Count - 1
        initialSave(projAction)
    End Sub
    Public Sub cleartxtlines()
        lsttxtline.Items.Clear()
        initialRead(projAction)
        initialSave(projAction)
    End Sub

    ''' <summary>
    ''' Splits the clipboard text on CRLF only and skips blank rows, storing each kept row at the
    ''' same index as its list item. For example, with 3 lines already there and 4 pasted rows, one
    ''' of them blank, the array becomes 0..6, the list holds 6 items and linesRead is 5.
    ''' </summary>
    Public Sub pasteText()
        Dim txtrows() As String = Split(Clipboard.GetText.ToString.Trim, vbCrLf)
        ReDim Preserve txtline(0 To lsttxtline.Items.Count + UBound(txtrows))
        For i = 0 To UBound(txtrows)
            If Trim(txtrows(i)) > "" Then
                lsttxtline.Items.Add(txtrows(i))
                txtline(lsttxtline.Items.Count - 1) = txtrows(i)
            End If
        Next
        linesRead = lsttxtline.Items.Count - 1
        ' Rows are cleared but columns are kept, so the next data-row choice reparses with the
        ' same headers.
        lvw.Items.Clear()
    End Sub
    Private Sub dlmTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlmTab.Click
        setdlm2tab()
    End Sub

    Private Sub dlmComma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlmComma.Click
        setdlm2comma()
    End Sub

    Private Sub dlmSpace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlmSpace.Click
        setdlm2space()
    End Sub

    Private Sub dlmOther_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlmOther.Click
        setdlm2other()
    End Sub

    ''' <summary>
    ''' Ignored once columns exist, since the delimiter has already been used to build them. Each of
    ''' the four setters unchecks all boxes, then checks its own.
    ''' </summary>
    Sub setdlm2tab()
        If lvw.Columns.Count > 0 Then Exit Sub
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        dlmTab.Checked = False
        txtdelim = vbTab
        dlmTab.Checked = True
    End Sub

    Sub setdlm2comma()
        If lvw.Columns.Count > 0 Then Exit Sub
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        dlmTab.Checked = False
        txtdelim = ","
        dlmComma.Checked = True
    End Sub
    Sub setdlm2space()

        If lvw.Columns.Count > 0 Then Exit Sub
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        dlmTab.Checked = False
        txtdelim = " "
        dlmSpace.Checked = True
    End Sub

    ''' <summary>
    ''' An empty answer leaves all boxes unchecked and txtdelim unchanged.
    ''' </summary>
    Sub setdlm2other()
        If lvw.Columns.Count > 0 Then Exit Sub
        dlmComma.Checked = False
        dlmSpace.Checked = False
        dlmOther.Checked = False
        dlmTab.Checked = False
        Dim dlm As String = InputBox("请输入分隔符 ===>", "读取文本文件").Trim
        If dlm > "" Then
            txtdelim = dlm
            dlmOther.Checked = True
            dlmOther.Text = "其它： " & dlm
        End If
    End Sub

    Private Sub menuPaste_Click(sender As Object, e As EventArgs) Handles menuPaste.Click
        pasteText()
    End Sub
    Private Sub menuOfname_Click(sender As Object, e As EventArgs) Handles menuOfname.Click
        ' An empty answer keeps the previous output name.
        Dim ofname As String = InputBox("存入新文件 ==>", "保存文件", outxlsname).Trim
        If ofname = "" Then Exit Sub
        outxlsname = ofname
        menuOfname.Text = "保存到：" & outxlsname
    End Sub


    Private Sub lsttxtline_mouseLeave(sender As Object, e As EventArgs) Handles lsttxtline.MouseLeave
        ToolTip1.Hide(lsttxtline)
    End Sub

    ' The hints show below the list, off the pointer: under the pointer the list would lose the hover and show them again.
    Private Sub lsttxtline_mouseEnter(sender As Object, e As EventArgs) Handles lsttxtline.MouseEnter
        If lsttxtline.Items.Count = 0 Then
            ToolTip1.Show("复制并粘贴文本", lsttxtline, 0, lsttxtline.Height)
        ElseIf lvw.Columns.Count = 0 Then
            ToolTip1.Show("选择一行做为变量名，第一行数据/最后一行数据，右击进入菜单", lsttxtline, 0, lsttxtline.Height)
        End If
    End Sub
    Private Sub lvw_mouseLeave(sender As Object, e As EventArgs) Handles lvw.MouseLeave
        ToolTip1.Hide(lvw)
    End Sub

    Private Sub lvw_mouseEnter(sender As Object, e As EventArgs) Handles lvw.MouseEnter
        If lsttxtline.Items.Count = 0 Then
            ToolTip1.Show("复制并粘贴文本到左边，从文本中读取数据", lvw, 0, lvw.Height)
        ElseIf lvw.Columns.Count = 0 Then
            ToolTip1.Show("在左边选择变量名行，或数据开始行，从文本中读取数据", lvw, 0, lvw.Height)
        ElseIf lvw.Items.Count = 0 Then
            ToolTip1.Show("在左边选择数据开始行，从文本中读取数据", lvw, 0, lvw.Height)
        Else
            ToolTip1.Show("选择数据结束行，右击取消读取数据", lvw, 0, lvw.Height)
        End If

    End Sub

    Private Sub menuSave2_Click(sender As Object, e As EventArgs) Handles menuSave2.Click
        save2new()
    End Sub

    ''' <summary>
    ''' Writes the kept columns, in display order, as a tab-separated file when rows were changed,
    ''' fields were changed or the text was pasted; otherwise it builds only an import description.
    ''' For action 0, the form closes once ssdformat is non-empty.
    ''' </summary>
    Sub save2new()
        On Error Resume Next
        Dim txtdlm, dlmrep, delcols, unselected, outHead, txtHead As String
        Dim iCol, nOutCol, outColIdx() As Integer
        txtdlm = txtdelim
        dlmrep = setDLMrep(txtdlm)   'normally the deliminator of data rows is same as varnames row
        nOutCol = 0
        ' outColIdx is indexed by display position and holds the ListView column index, or -1 for
        ' a deleted column. outHead lists names in column-index order.
        ReDim outColIdx(0 To lvw.Columns.Count)
        outHead = ""
        delcols = delColumns & " "
        For iCol = 1 To lvw.Columns.Count - 1 'first column column# not needed to be saved
            If InStr(1, delcols, " " & CStr(iCol) & " ") = 0 Then
                nOutCol += 1
                outColIdx(lvw.Columns.Item(iCol).DisplayIndex) = iCol
                If outHead > "" Then outHead &= vbTab
                outHead &= lvw.Columns.Item(iCol).Text.Trim
            Else
                outColIdx(lvw.Columns.Item(iCol).DisplayIndex) = -1
            End If
        Next

        Dim txtHead1 As String
        Dim indexIdx() As Integer
        Dim n As Integer
        txtHead1 = ""
        ' indexIdx(1..n) lists the kept column indexes in display order. For example, with columns
        ' 1 to 3, column 2 deleted and column 3 dragged first: outColIdx(1)=3, (2)=1, (3)=-1, so
        ' indexIdx = {3,1}.
        ReDim indexIdx(0 To nOutCol)
        n = 0
        For iCol = 1 To lvw.Columns.Count - 1    'index idx for the column in output table
            If outColIdx(iCol) >= 0 Then
                n += 1
                If txtHead1 > "" Then txtHead1 &= vbTab
                txtHead1 &= lvw.Columns.Item(outColIdx(iCol)).Text.Trim
                indexIdx(n) = outColIdx(iCol)
            End If
        Next


        ' A leading " " element makes index 1 the first name, matching the 1-based column numbers,
        ' and the upper bound equals the number of names.
        Dim uHead() As String = Split(" " & vbTab & outHead, vbTab)
        Dim uboundHead As Integer = UBound(uHead)
        Dim tHead() As String = Split(" " & vbTab & txtHead1, vbTab)
        Dim uboundtHead As Integer = UBound(tHead)

        If rowChanged Or fldChange Or txtfname = "" Then
            Dim savedir As String = ""
            ' Pasted text is saved under a0.wkpath; a file's output goes to the input file's
            ' folder.
            If txtfname = "" Then
                savedir = a0.wkpath
            Else
                savedir = fname2path(txtfname)
            End If

            If projAction = 0 Then a1_newproject.txtssdname.Text = savedir & "\" & outxlsname  'going to save the a0 dataobjects|
            menuOfname.Text = "正在写入 " & outxlsname & "..."
            ' When only part of the file is in memory and no rows were touched, the source is read
            ' again from disk so that lines beyond those loaded are written too.
            If readAll = False And rowChanged = False And fldChange And txtfname > "" Then
                Dim file As New StreamReader(txtfname, System.Text.Encoding.GetEncoding(rencode))
                Dim newfile As New StreamWriter(savedir & "\" & outxlsname, False, System.Text.Encoding.GetEncoding(rencode))
                If newfile Is Nothing Then
                    file.Close()
                    MsgBox("无法写入文件：" & outxlsname)
                    Exit Sub
                End If
                Dim thesavedline As String
                Dim i As Integer
                ' Skips every line before the first data row, including the header line.
                For i = 0 To obs1line - 1
                    file.ReadLine()
                Next
                newfile.WriteLine(txtHead1) 'save the varname to the first line
                n = 0
                thesavedline = ""
                Do While file.Peek <> -1
                    n += 1
                    'process quote in txt line
                    Dim s0 As String = file.ReadLine
                    s0 = removeQuotedDlm(s0, txtdelim, dlmrep)
                    ' Tabs inside fields are dropped unless tab is the delimiter, because the
                    ' output is tab-separated.
                    If txtdelim <> vbTab Then s0 = s0.Replace(vbTab, "")
                    ' The row number is put in front as field 0, so ListView column indexes in
                    ' indexIdx point at the right fields.
                    Dim varArray() As String = Split(CStr(n) & txtdelim & s0, txtdelim)
                    thesavedline = varArray(indexIdx(1))  'get the var in the first column
                    For i = 2 To nOutCol
                        thesavedline = thesavedline & vbTab & varArray(indexIdx(i))
                    Next
                    newfile.WriteLine(thesavedline)
                    ' Updates the progress text at every 100th record.
                    If Int(n / 100) * 100 = n Then
                        outRecords.Text = "输出记录：" & CStr(n)
                        StatusStrip1.Refresh()
                    End If
                    If lastline > 0 Then
                        ' With a last row set, reading stops after lastline - obs1line + 1
                        ' records.
                        If n >= lastline - obs1line + 1 Then Exit Do
                        Continue Do
                    End If
                Loop
                file.Close()
                newfile.Close()
                outRecords.Text = "输出记录：" & CStr(n)
            Else
                ' Otherwise the rows come from the grid, where subitem j holds data column j
                ' because subitem 0 is the row label.
                Dim newfile As New StreamWriter(savedir & "\" & outxlsname, False, System.Text.Encoding.GetEncoding(rencode))
                If newfile Is Nothing Then
                    MsgBox("无法写入文件：" & outxlsname)
                    Exit Sub
                End If
                newfile.WriteLine(txtHead1) 'save the varname to the first line
                Dim i, j As Integer
                Dim thesavedline As String = ""
                For i = 0 To lvw.Items.Count - 1
                    thesavedline = lvw.Items.Item(i).SubItems(indexIdx(1)).Text
                    For j = 2 To nOutCol
                        thesavedline = thesavedline & vbTab & lvw.Items.Item(i).SubItems(indexIdx(j)).Text
                    Next
                    If Int((i + 1) / 100) * 100 = i + 1 Then
                        outRecords.Text = "输出记录：" & CStr(i + 1)
                        StatusStrip1.Refresh()
                    End If
                    newfile.WriteLine(thesavedline)
                Next
                newfile.Close()
                outRecords.Text = "输出记录：" & CStr(lvw.Items.Count)
            End If
            menuOfname.Text = "写入 " & outxlsname & " 完成！"
            If projAction = 0 Then
                'save the import code to ssdtext 
                a1_newproject.ssdformat = getCode4Import(2, 0, tHead, vbTab, uboundtHead, "", vbNullChar, tHead)
            End If
        Else    ''If just a portion of data read, do not rewrite the output file
            ' No file is written. Deleted columns are passed as text: " 2 5" becomes "-c(2,5)".
            Dim selectcolumn As String = Trim(delColumns)
            If selectcolumn > "" Then
                selectcolumn = "-c(" & Replace(selectcolumn, " ", ",") & ")"
            End If
            Dim nLines As Integer = 0
            ' nLines stays 0 when no last row was chosen.
            If lastline > 0 Then nLines = lastline - obs1line + 1
            If projAction = 0 Then    'save the import code to ssdtext 
                ' obs1line + 1 turns the 0-based list index into a 1-based line number.
                a1_newproject.ssdformat = getCode4Import(obs1line + 1, nLines, uHead, txtdelim, uboundHead, selectcolumn, vbNullChar, uHead)
            End If
        End If

        If projAction = 0 Then
            If a1_newproject.ssdformat > "" Then
                Me.Close()
                a1_newproject.getData2dst()  'save data to project data 
            Else
                MsgBox("读取文件错误！")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Paste is enabled only when no file is loaded. Save is enabled under the same condition as in
    ''' btnRun_Click and enableSave.
    ''' </summary>
    Private Sub menuFile_dropDownOpening(sender As Object, e As EventArgs) Handles menuFile.DropDownOpening
        menuPaste.Enabled = False
        menuSave2.Enabled = False

        If txtfname = "" Then
            menuPaste.Enabled = True
        End If

        If lvw.Items.Count > 0 And (txtfname = "" Or rowChanged Or fldChange) Then
            menuSave2.Enabled = True
            menuSave2.Text = "保存到：" & outxlsname
        End If
    End Sub

    ''' <summary>
    ''' Hidden first, then shown only when the grid has rows and a new file is needed.
    ''' </summary>
    Public Sub enableSave()

        menuOfname.Visible = False
        If lvw.Items.Count > 0 And (rowChanged Or fldChange Or txtfname = "") Then
            menuOfname.Visible = True
            menuOfname.Text = "保存到：" & outxlsname
        End If

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub
End Class
