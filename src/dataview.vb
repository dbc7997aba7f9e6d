''' <summary>
''' Loads a tab-separated data file into the lstdata list view and lets the user browse, trim, sort
''' and export it. formload reads every line into t, uses the first line (or a later one for some
''' EPD files) as column headers, and shows data rows in batches of 1000. Scrolling, wheel and key
''' handlers call showmorelines to append the next batch once the view nears curNum. The column menu
''' hides columns by recording their indexes in delColumns. save2xls writes the visible columns in
''' on-screen order. Closing only hides the form, so the same instance and its loaded data are
''' reused.
''' </summary>
Public Class dataview
    Private curFile As String = ""
    Private curNum As Integer = 1000
    Private maxNum As Integer    '最后一行行号（从零算起）
    Private minNum As Integer    '第一行行号
    Private sltcolumn As Integer
    Private readAll As Boolean
    Private showAll As Boolean
    Private t() As String
    Private delColumns As String
    Private lastMenu As ContextMenuStrip

    ''' <summary>
    ''' Holds on to the newest popup menu so it stays alive while shown, and disposes the previous
    ''' one so menus built on each click do not pile up.
    ''' </summary>
    Private Sub keepMenu(ByVal m As ContextMenuStrip)
        If lastMenu IsNot Nothing Then lastMenu.Dispose()
        lastMenu = m
    End Sub

    ''' <summary>
    ''' Rows can have fewer tab fields than there are columns, so a missing sub-item is exported as
    ''' an empty string.
    ''' </summary>
    Private Function cellText(ByVal lv As ListViewItem, ByVal k As Integer) As String
        If k < lv.SubItems.Count Then Return lv.SubItems(k).Text
        Return ""
    End Function


    Public Sub formload(ByVal tdtFilename As String, Optional ByVal reload As Boolean = False, Optional ByVal txtfname As String = "")
        If Not IO.File.Exists(tdtFilename) Then
            Exit Sub
        End If

        ' The same file is skipped unless reload is set. reloadfile gets the same effect by
        ' blanking curFile first.
        If StrComp(tdtFilename, curFile, vbTextCompare) = 0 And Not reload Then Exit Sub  '如果文件已装入则不再装入

        Dim swwrite As Boolean = False
        ' If the reader cannot be opened, swwrite stays False and the form reports that the file
        ' is in use, then closes. Closing only hides it, through Me_closing.
        On Error GoTo L0
        Dim t_read As New IO.StreamReader(tdtFilename, System.Text.Encoding.GetEncoding(rencode))
        swwrite = True
L0:
100:
        If Not swwrite Then
            MsgBox("数据文件已打开，正在被其它程序使用，请先关闭后再打开它！")
            Me.Close()
            Exit Sub
        End If
        On Error Resume Next
        curFile = tdtFilename
        If txtfname = "" Then
            Me.Text = fname2fname(tdtFilename)
        Else
            Me.Text = txtfname
        End If
        ToolStripStatusLabel3.Text = tdtFilename
        t = Nothing
        lstdata.Items.Clear()
        lstdata.Columns.Clear()
        minNum = 0
        Dim tdtExtensionName As String = fname2extension(tdtFilename).ToString.ToUpper.Trim
        readAll = False
        Dim fl As New IO.FileInfo(tdtFilename)
        ' Files over 2,000,000 bytes are read line by line. After 10000 lines the user may stop,
        ' leaving readAll False.
        If fl.Length > 2000000 Then
            Dim i As Integer = 0
            ReDim t(10000)
            Do While t_read.Peek <> -1
                t(i) = t_read.ReadLine
                i += 1
                If i = 10000 And Not readAll Then
                    If MsgBox("数据文件太大，已读取10000行数据，是否要读取所有的行？", vbYesNo) = vbNo Then Exit Do
                    readAll = True
                End If
                ' The array starts at 10001 slots. It grows to 50001 once 10001 lines are read,
                ' then to 100001 after 50001 lines, and past 100000 by one slot per line.
                If i > 100000 Then
                    ReDim Preserve t(i)
                ElseIf i > 50000 Then
                    ReDim Preserve t(100000)
                ElseIf i > 10000 Then
                    ReDim Preserve t(50000)
                End If
            Loop
            maxNum = i - 1
        Else
            readAll = True
            ' Smaller files are read whole and split on CRLF only, so every line is kept.
            t = Split(t_read.ReadToEnd, vbCrLf)
            maxNum = UBound(t)
        End If
        t_read.Close()
        ' Drops trailing blank lines so maxNum points at the last line with content. The loop
        ' stops at index 0, so a header-only file keeps maxNum 0.
        Do While maxNum > 0 AndAlso Trim(t(maxNum)) = ""       '不知为何，最后的行号总是指向最后一个空行
            maxNum -= 1
        Loop
        ' When an EPD file starts with a number n, the header is taken from line n+1. For example,
        ' t(0)="2" gives minNum 3, so the header is t(3) and data begins at t(4).
        If tdtExtensionName = "EPD" And IsNumeric(t(0)) Then   '有的epd文件列标题多一行
            minNum = t(0) + 1
        End If
        showAll = False
        ' curNum is an absolute index into t, not a row count. With minNum 0 and maxNum 2500, rows
        ' 1 to 1000 show first. If maxNum is 1000 or less, everything is shown and showAll is set.
        curNum = Math.Min(maxNum, 1000)
        If curNum = maxNum Then showAll = True
        ToolStripStatusLabel1.Text = "总计 " & CStr(maxNum) & " 记录被读取"
        '
        lstdata.Columns.Add("#")
        Dim v() As String = Split(t(minNum), vbTab)
        For i As Integer = 0 To UBound(v)
            lstdata.Columns.Add(v(i))
        Next i

        For i As Integer = minNum + 1 To curNum
            v = Split(t(i), vbTab)
            ' Row labels count from 1 at the first data line after the header, whatever minNum is.
            Dim lv As New ListViewItem(CStr(i - minNum))
            For j As Integer = 0 To UBound(v)
                lv.SubItems.Add(v(j))
            Next j
            lstdata.Items.Add(lv)
        Next i
        delColumns = ""
    End Sub
    ''' <summary>
    ''' Appends lines curNum+1 onward, either the next 1000 or all remaining ones, and moves curNum
    ''' to the last line added. Continuing the example, calls add 1001 to 2000 and then 2001 to
    ''' 2500. After that the loop range is empty.
    ''' </summary>
    Public Sub showmorelines(ByVal allshow As Boolean)
        Dim i0 As Integer = curNum + 1
        If Not allshow Then
            curNum = Math.Min(curNum + 1000, maxNum)
        Else
            curNum = maxNum
            showAll = True
        End If
        For i As Integer = i0 To curNum
            Dim v() As String = Split(t(i), vbTab)
            Dim lv As New ListViewItem(CStr(i - minNum))
            For j As Integer = 0 To UBound(v)
                lv.SubItems.Add(v(j))
            Next j
            lstdata.Items.Add(lv)
        Next i
    End Sub

    Private Sub ToolStripStatusLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        showmorelines(False)
    End Sub

    Private Sub me_mousewheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstdata.MouseWheel
        On Error Resume Next
        ' More rows load once the top visible item comes within 200 rows of the last loaded line.
        ' Errors are ignored because TopItem is Nothing when the list is empty.
        If lstdata.TopItem.Index > curNum - 200 Then showmorelines(False)
    End Sub

    Private Sub lstdata_keydown(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstdata.KeyDown
        On Error Resume Next
        If lstdata.TopItem.Index > curNum - 200 Then showmorelines(False)
    End Sub

    Private Sub Me_closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form and its loaded data for the next formload call.
        Me.Hide()
        e.Cancel = True
    End Sub
 
    ''' <summary>
    ''' Hooks the list view's window messages so that scrollbar dragging also triggers loading more
    ''' rows.
    ''' </summary>
    Private WithEvents sl As MyListener
    Private Sub sl_MyScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sl.MyScroll
        ' Checks for Nothing here because this handler has no error trap.
        If lstdata.TopItem IsNot Nothing AndAlso lstdata.TopItem.Index > curNum - 200 Then showmorelines(False)
    End Sub
    Private Sub dataview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width * 0.9
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Width < 1050 And Screen.PrimaryScreen.WorkingArea.Width >= 1050 Then Me.Width = 1050
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then Me.Height = 750
        ' The listener is created in Load, when lstdata already has a window handle to attach to.
        sl = New MyListener(lstdata)
    End Sub

    ''' <summary>
    ''' Subclasses a control's window and raises MyScroll for two specific message numbers. It
    ''' passes every message on to the default handling afterwards.
    ''' </summary>
    Private Class MyListener
        Inherits NativeWindow


        Const WM_MOUSEACTIVATE As Int32 = &H21
        Const WM_MOUSEMOVE As Integer = &H200

        Public Event MyScroll(ByVal sender As Object, ByVal e As EventArgs)
        Private ctrl As Control

        Public Sub New(ByVal ctrl As Control)
            Me.AssignHandle(ctrl.Handle)
        End Sub
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = &H114 Or m.Msg = &H115 Then
                RaiseEvent MyScroll(ctrl, New EventArgs)
            End If
            MyBase.WndProc(m)
        End Sub
    End Class

    Private Sub lstdata_rClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstdata.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mnuStrip1 As New ContextMenuStrip
            keepMenu(mnuStrip1)
            mnuStrip1.Items.Add("刷新", Nothing, Sub() reloadfile())
            If lstdata.SelectedItems.Count > 0 Then mnuStrip1.Items.Add("删除所选的数据行", Nothing, Sub() delSltTxtlines())
            If lstdata.Items.Count > 0 Then mnuStrip1.Items.Add("清除所有的数据行", Nothing, Sub() cleartxtlines())
            ' Export is offered only when every line is loaded, so the saved file covers all rows
            ' rather than one batch.
            If showAll And lstdata.Items.Count > 0 Then
                mnuStrip1.Items.Add(New ToolStripSeparator())
                mnuStrip1.Items.Add("存入 .xls 文件", Nothing, Sub() save2xls())
            End If
            Dim fext As String = fname2extension(curFile).ToString.ToUpper
            If fext = "XLS" Or fext = "XLSX" Then
                mnuStrip1.Items.Add(New ToolStripSeparator())
                mnuStrip1.Items.Add("用Excel打开该数据文件", Nothing, Sub() openwexcel())
            End If
            mnuStrip1.Show(Cursor.Position, ToolStripDropDownDirection.Right)
        End If
    End Sub

    Public Sub reloadfile()
        Dim a As String = curFile
        curFile = ""
        formload(a)
    End Sub
    Public Sub delSltTxtlines()
        ' The list view updates this selection collection live as items are removed.
        Dim lvilist As ListView.SelectedListViewItemCollection = lstdata.SelectedItems
        For Each lvi In lvilist
            lstdata.Items.Remove(lvi)
        Next
    End Sub
    Public Sub cleartxtlines()
        lstdata.Items.Clear()
    End Sub

    Private Sub lstdata_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstdata.ColumnClick
        If lstdata.Items.Count = 0 Then Exit Sub
        sltcolumn = e.Column
        ' Only the first row is tested to decide whether the date sort is offered.
        Dim dateType = sltcolumn < lstdata.Items(0).SubItems.Count AndAlso IsDate(lstdata.Items(0).SubItems(sltcolumn).Text)
        Dim mnuStrip1 As New ContextMenuStrip
        keepMenu(mnuStrip1)
        If sltcolumn >= 0 Then
            mnuStrip1.Items.Add("删除本列", Nothing, Sub() deleteColumn())
            mnuStrip1.Items.Add("修改本列标题", Nothing, Sub() changeName())

            mnuStrip1.Items.Add(New ToolStripSeparator())
            mnuStrip1.Items.Add("按本列数值大小排序", Nothing, Sub() sortColNumeric())
            mnuStrip1.Items.Add("按本列字符顺序排序", Nothing, Sub() sortColString())
            If dateType Then
                mnuStrip1.Items.Add("按本列日期先后排序", Nothing, Sub() sortColDate())
            End If
        End If
        mnuStrip1.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    Public Sub changeName()
        Dim s_name As String = InputBox("请输入新的列标题 ==>", ,
                                        lstdata.Columns(sltcolumn).Text)
        ' The title changes only when the new text is non-empty and differs other than in letter
        ' case.
        If s_name > "" And StrComp(s_name, lstdata.Columns(sltcolumn).Text, vbTextCompare) <> 0 Then
            lstdata.Columns(sltcolumn).Text = s_name
        End If
    End Sub
    Public Sub deleteColumn()
        If MsgBox("你要删除这一列吗？", vbYesNo) = vbNo Then Exit Sub
        ' A deleted column is only hidden at width 0. Its index is added to delColumns as " n", so
        ' later checks can search for " n " once a trailing space is appended.
        lstdata.Columns(sltcolumn).Width = 0
        delColumns = delColumns & " " & sltcolumn
    End Sub
    Public Sub sortColNumeric()
        ' Every line is loaded before sorting so the sort covers the whole file, not just the rows
        ' shown.
        If Not showAll Then showmorelines(True)
        SortMyListView(lstdata, sltcolumn, True, False, "Numeric")
    End Sub
    Public Sub sortColString()
        If Not showAll Then showmorelines(True)
        SortMyListView(lstdata, sltcolumn, True, False, "String")
    End Sub
    Public Sub sortColDate()
        If Not showAll Then showmorelines(True)
        SortMyListView(lstdata, sltcolumn, True, False, "Date")
    End Sub

    Private Sub lstdata_ColumnWidthChange(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lstdata.ColumnWidthChanging
        If Trim(delColumns) = "" Then Exit Sub
        ' Stops hidden columns from being widened again. For example, with delColumns " 3 7",
        ' index 7 matches " 7 " in " 3 7 ", so the resize is cancelled.
        If InStr(1, delColumns & " ", " " & e.ColumnIndex & " ") > 0 And e.NewWidth > 0 Then
            MsgBox(lstdata.Columns(e.ColumnIndex).Text & " 被删除！")
            e.Cancel = True
            lstdata.Columns(e.ColumnIndex).Width = 0
        End If
    End Sub


    Public Sub save2xls()
        Dim i As Integer, j As Integer
        OpenFileDialog1.Reset()
        OpenFileDialog1.CheckFileExists = False
        OpenFileDialog1.ValidateNames = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "存入文件"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim txtfname As String = OpenFileDialog1.FileName.Trim
        Me.Text = "写入 " & txtfname
        Dim n_rows As Integer = lstdata.Items.Count - 1
        Dim n_columns As Integer = lstdata.Columns.Count - 1
        ' orderedColums maps each display position to a column index. Positions keep -1 for the
        ' "#" column and for deleted columns, which are skipped.
        Dim orderedColums(n_columns) As Integer
        For i = 0 To n_columns
            orderedColums(i) = -1
        Next i
        For i = 1 To n_columns
            ' Column 0 is skipped, so row numbers are never exported. Using DisplayIndex writes
            ' columns in the order the user dragged them into.
            If InStr(1, delColumns & " ", " " & i & " ") <= 0 Then orderedColums(lstdata.Columns(i).DisplayIndex) = i
        Next i
        Dim ss As String = "", ssn() As String
        For i = 0 To n_columns
            If orderedColums(i) >= 0 Then
                ss &= " " & orderedColums(i)
            End If
        Next i
        ' ssn ends up as the exported column indexes in display order. For example, if column 2 is
        ' shown before column 1, ssn is {"2","1"}.
        ssn = Split(Trim(ss), " ")
        Dim itm As Integer = 0
        itm = CInt(ssn(0))
        ss = lstdata.Columns(itm).Text
        For j = 1 To UBound(ssn)
            itm = CInt(ssn(j))
            ss &= vbTab & lstdata.Columns(itm).Text
        Next j
        On Error Resume Next
        ' The output is tab-separated text in the same encoding used for reading. If the writer
        ' cannot be created, the error is ignored and the Nothing check reports it.
        Dim t_write As New IO.StreamWriter(txtfname, False, System.Text.Encoding.GetEncoding(rencode))
        If t_write Is Nothing Then
            MsgBox("无法写入 " & txtfname)
            Exit Sub
        End If
        t_write.WriteLine(ss)
        For i = 0 To n_rows
            itm = CInt(ssn(0))
            ss = cellText(lstdata.Items(i), itm)
            For j = 1 To UBound(ssn)
                itm = CInt(ssn(j))
                ss &= vbTab & cellText(lstdata.Items(i), itm)
            Next j
            t_write.WriteLine(ss)
            ' The title bar shows progress after every 100th row written.
            If Int((i + 1) / 100) * 100 = i + 1 Then
                Me.Text = "写入 " & txtfname & " #" & i
            End If
        Next i
        t_write.Close()
        Me.Text = "写人 " & txtfname & " #" & n_rows
        MsgBox("写入 " & txtfname & ", 完成！")

    End Sub

    Private Sub openwexcel()
        On Error Resume Next
        ' Opens the file with the configured program when one is set. Otherwise it goes through
        ' ShellStart.
        If MainFrame.excelExe > "" Then
            Process.Start(MainFrame.excelExe, curFile)
        Else
            ShellStart(curFile)
        End If
    End Sub
End Class
