' Loads two delimited text tables, from a file or the clipboard, into two list views, lets the
' user edit their columns and rows, and then combines the second table into the first. Combining
' appends rows, appends columns side by side, or matches the two tables on a chosen ID column.
' Afterwards the first table is written out as tab-separated text. Fields hold each table's file
' path, ID title and ID index, plus the cOrder maps from display position to column index. The
' clicked or right-clicked list is recorded in curlvw or pastIdx before a shared command runs, and
' setColOrder must refresh cOrder before any code reads it.
Imports System.IO
Public Class textMatch

    ''' <summary>
    ''' Path of the file loaded into each list, or "" when the table came from the clipboard or was
    ''' cleared. loadTxtFile compares against it so that picking the same file again keeps the
    ''' current edits.
    ''' </summary>
    Dim fname, fname2 As String
    ''' <summary>
    ''' Output path: the default tmpoutput.xls in the Personal folder, a name derived from file one
    ''' when it loads, or a path picked by clicking txtoutfname.
    ''' </summary>
    Dim outxlsname As String
    ''' <summary>
    ''' Header title of each list's ID column without the "*" marker that setColumn2ID adds to the
    ''' header. "" means no ID is chosen, and the match commands appear only when both are set.
    ''' </summary>
    Dim id, id2 As String
    Dim wColStr, wColStr2 As String
    ''' <summary>
    ''' Upper bound of the header's split array, that is the column count minus one. For example,
    ''' header "a,b,c" gives 2, and showdataline keeps at most ncol + 1 fields per row.
    ''' </summary>
    Dim ncol As Integer
    Dim ncol2 As Integer
    ''' <summary>
    ''' Tells the shared paste, delete and clear routines which list to act on (1 or 2). It is set
    ''' by a right-click handler or menu item just before the call, and 0 makes those routines
    ''' return at once.
    ''' </summary>
    Dim pastIdx As Integer
    ''' <summary>
    ''' Data index of the last clicked column header in each list, -1 after a load; curlvw records
    ''' which list was clicked, and the column commands read it to pick their target.
    ''' </summary>
    Dim sltcolumn, sltcolumn2, curlvw As Integer
    ''' <summary>
    ''' Data index of each list's ID column. It is meaningful only while id or id2 is non-empty, and
    ''' deleteColumn shifts it so it keeps pointing at the same column.
    ''' </summary>
    Dim idcol, idcol2 As Integer
    Dim delColConfirm As Boolean
    Dim delRowConfirm As Boolean
    ''' <summary>
    ''' Set once columns in the list have been dragged or deleted, since sub-item positions may then
    ''' no longer line up with the other list. rowCombine then copies cell by cell instead of moving
    ''' whole items.
    ''' </summary>
    Dim colReorder, colReorder2 As Boolean
    ''' <summary>
    ''' True once the user has agreed to overwrite the current outxlsname, so later saves to the
    ''' same path don't ask again. It is reset whenever the path changes.
    ''' </summary>
    Dim overwrite As Boolean
    ''' <summary>
    ''' Maps display position to column index, as built by setColOrder; cOrder(0) is the index of
    ''' the leftmost visible column of list one.
    ''' </summary>
    Dim cOrder(), cOrder2() As Integer

    Private Sub mybase_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The window starts at 90% of the working area. If that is under 1050 wide and the working
        ' area is at least 1050, it is widened to 1050. For example, a width of 1100 gives 990,
        ' which becomes 1050. Height follows the same rule with 750.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width * 0.9
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Width < 1050 And Screen.PrimaryScreen.WorkingArea.Width >= 1050 Then
            Me.Width = 1050
        End If
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then
            Me.Height = 750
        End If
        ' Starts with no files, no IDs, the default output path and saving disabled.
        Call refreshme()
    End Sub

    ''' <summary>
    ''' Puts the form back to its empty state. Only list one's file drives the output name, so both
    ''' file names are reset along with the default path.
    ''' </summary>
    Sub refreshme()
        outxlsname = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\" & "tmpoutput.xls"
        txtoutfname.Text = "输出到：" & outxlsname

        fname = ""
        fname2 = ""
        idcol = 0
        id = ""
        idcol2 = 0
        id2 = ""

        delColConfirm = True
        delRowConfirm = True

        btnsave.Enabled = False
        txtoutfname.Enabled = False
        overwrite = False
        lineout.Text = ""
    End Sub

  
    ''' <summary>
    ''' Reads a delimited text file into list one (idx 1) or list two (idx 2). The first line gives
    ''' both the delimiter and the column titles, and each later non-empty line becomes a row.
    ''' Choosing the path already loaded in that list (compared case-insensitively) does nothing.
    ''' </summary>
    Sub loadTxtFile(thetxtfile As String, idx As Integer)
        Dim myReader As StreamReader
        Dim file_open As Boolean = False

        ' If the reader can't be created, control jumps to L0 with file_open still False, so the
        ' message below is shown and the sub exits.
        On Error GoTo L0
        myReader = New StreamReader(thetxtfile, System.Text.Encoding.GetEncoding(rencode))
        file_open = True
L0:
100:
        If Not file_open Then
            MsgBox("文件正在被使用，请关闭后再读取！")
            Exit Sub
        End If

        If idx = 1 Then
            If StrComp(thetxtfile, fname, CompareMethod.Text) = 0 And thetxtfile > "" Then
                myReader.Close()
                Exit Sub
            End If
            fname = thetxtfile
            ' The list is emptied only after the same-file check, so an accidental reselect keeps
            ' user edits.
            lvw.Items.Clear()
            lvw.Columns.Clear()
            colReorder = False

            Dim line1txt As String
            ' The first line is trimmed, so a first line of only spaces counts as an empty file.
            line1txt = Trim(myReader.ReadLine())
            If line1txt = "" Then
                MsgBox(thetxtfile + " 是空文件")
                myReader.Close()
                Exit Sub
            End If

            Dim delim As String
            ' The delimiter is chosen from the header line alone, and every data line is then
            ' split with it.
            delim = getDelim(line1txt)
            If delim = "" Then
                MsgBox("文件格式不明！")
                myReader.Close()
                Exit Sub
            End If

            ' False makes the header fields the column titles, not generated V1, V2, … names.
            ncol = getlvwColumn(line1txt, delim, 1, False)
            ' Peek returns -1 at the end of the stream; blank lines are read but skipped by
            ' showdataline.
            While myReader.Peek <> -1
                Call showdataline(myReader.ReadLine(), delim, ncol, 1)
            End While

            myReader.Close()
            sltcolumn = -1

            ' Only loading file one changes the output path, built from fname2pname of its path
            ' plus "_new.xls". overwrite is reset so the first save to that path asks again if the
            ' file exists.
            outxlsname = fname2pname(fname) & "_new.xls"
            overwrite = False
            txtoutfname.Text = "输出到：" & outxlsname

        ElseIf idx = 2 Then
            ' Same steps for list two, except the output path is left alone because only list one
            ' is saved.
            If StrComp(thetxtfile, fname2, CompareMethod.Text) = 0 And thetxtfile > "" Then
                myReader.Close()
                Exit Sub
            End If

            fname2 = thetxtfile
            lvw2.Items.Clear()
            lvw2.Columns.Clear()
            colReorder2 = False

            Dim line1txt2 As String
            line1txt2 = Trim(myReader.ReadLine())
            If line1txt2 = "" Then
                MsgBox(thetxtfile + " 是空文件")
                myReader.Close()
                Exit Sub
            End If

            Dim delim2 As String
            delim2 = getDelim(line1txt2)
            If delim2 = "" Then
                MsgBox("文件格式不明！")
                myReader.Close()
                Exit Sub
            End If

            ncol2 = getlvwColumn(line1txt2, delim2, 2, False)
            While myReader.Peek <> -1
                Call showdataline(myReader.ReadLine(), delim2, ncol2, 2)
            End While
            myReader.Close()
            sltcolumn2 = -1
        End If

    End Sub

    ''' <summary>
    ''' Picks the delimiter by priority: tab, then comma, then space. For example "a b\tc" gives tab
    ''' and "a,b c" gives comma. "" means none was found, and loadTxtFile reports that as an unknown
    ''' format.
    ''' </summary>
    Function getDelim(txt As String) As String
        If InStr(txt, vbTab) > 0 Then
            getDelim = vbTab
        ElseIf InStr(txt, ",") > 0 Then
            getDelim = ","
        ElseIf InStr(txt, " ") > 0 Then
            getDelim = " "
        Else
            getDelim = ""
        End If
    End Function
   
    ''' <summary>
    ''' Splits the header text, rebuilds the chosen list's columns from it and returns the array's
    ''' upper bound, which is the field count minus one. With line1txt True the fields only set the
    ''' count and the titles become V1, V2, …; for example "x\ty\tz" gives V1, V2, V3 and returns 2.
    ''' Empty text returns 0 and leaves the columns untouched, so it returns the same as a one-field
    ''' header.
    ''' </summary>
    Function getlvwColumn(vnametxt As String, dlm As String, idx As Integer, line1txt As Boolean) As Integer
        Dim vnameArr() As String
        Dim nfld As Integer

        nfld = 0
        If vnametxt = "" Then
            getlvwColumn = nfld
            Exit Function
        End If

        ' When dlm is empty, Split returns the whole text as a single field.
        vnameArr = Split(vnametxt, dlm)
        nfld = UBound(vnameArr)

        If idx = 1 Then
            lvw.Columns.Clear()
            For i = 0 To nfld
                If line1txt = False Then
                    lvw.Columns.Add(vnameArr(i))
                Else
                    lvw.Columns.Add(Trim("V" & i + 1))
                End If
            Next

        ElseIf idx = 2 Then
            lvw2.Columns.Clear()
            For i = 0 To nfld
                If line1txt = False Then
                    lvw2.Columns.Add(vnameArr(i))
                Else
                    lvw2.Columns.Add(Trim("V" & i + 1))
                End If
            Next
        End If

        getlvwColumn = nfld
    End Function

    ''' <summary>
    ''' Adds one text line as a row of list idx, keeping at most nfld + 1 fields. Extra fields are
    ''' dropped and short rows get fewer sub-items, with no padding. With nfld = 2, "1,2,3,4" keeps
    ''' 1, 2, 3 and "1,2" keeps two cells, which is why other methods check SubItems.Count before
    ''' indexing a cell.
    ''' </summary>
    Sub showdataline(datatxt As String, dlm As String, nfld As Integer, idx As Integer)
        Dim vdataArr() As String
        Dim n1 As Integer
        Dim items As ListViewItem

        ' Any failing statement in this routine is skipped rather than stopping a whole file load.
        On Error Resume Next

        ' Only a truly empty line is skipped; a line of spaces still becomes a row.
        If datatxt = "" Then
            Exit Sub
        End If

        vdataArr = Split(datatxt, dlm)
        n1 = Math.Min(nfld, UBound(vdataArr))

        items = New ListViewItem(vdataArr(0))
        For c As Integer = 1 To n1
            items.SubItems.Add(vdataArr(c))
        Next

        If idx = 1 Then
            lvw.Items.Add(items)
            ' The row counter and status strip are refreshed after every row so progress shows
            ' during long loads.
            lines1.Text = lvw.Items.Count & " 行"
            StatusStrip1.Refresh()
        Else
            lvw2.Items.Add(items)
            lines2.Text = lvw2.Items.Count & " 行"
            StatusStrip2.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Builds the popup menu for a clicked header of list one. It records the column and curlvw = 1
    ''' first, since every command in the menu reads them to find its target. No menu appears while
    ''' the list has no rows.
    ''' </summary>
    Private Sub lvw_ColumnClick(sender As System.Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvw.ColumnClick

        If lvw.Items.Count <= 0 Then
            Exit Sub
        End If

        Dim isDateCol As Boolean

        sltcolumn = e.Column
        curlvw = 1
        ' Date sorting is offered only when the first row's cell in this column parses as a date.
        ' AndAlso stops the cell lookup when the first row is shorter than the column index.
        isDateCol = sltcolumn < lvw.Items(0).SubItems.Count AndAlso IsDate(lvw.Items(0).SubItems(sltcolumn).Text)

        Dim contextMenu As ContextMenuStrip = New ContextMenuStrip

        If sltcolumn >= 0 Then

            ' Delete is offered only when more than one column exists, so this menu can't remove
            ' the last column.
            If lvw.Columns.Count > 1 Then
                contextMenu.Items.Add("删除本列", Nothing, Sub(o, ee) deleteColumn())
            End If

            contextMenu.Items.Add("修改列标题", Nothing, Sub(o, ee) changeName())
            contextMenu.Items.Add("按此列排序(数字型)", Nothing, Sub(o, ee) sortColNumeric())
            contextMenu.Items.Add("按此列排序(字符型)", Nothing, Sub(o, ee) sortColString())

            If isDateCol Then
                contextMenu.Items.Add("按此列排序(日期型)", Nothing, Sub(o, ee) sortColDate())
            End If

            ' Once an ID is set, the menu offers only to clear it, whichever column was clicked;
            ' usSetColumn2ID acts on idcol, not the clicked column.
            If id = "" Then
                contextMenu.Items.Add("将此列作为编号", Nothing, Sub(o, ee) setColumn2ID())
            Else
                contextMenu.Items.Add("不将此列作为编号", Nothing, Sub(o, ee) usSetColumn2ID())
            End If

        End If

        contextMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' Same menu for list two; it records sltcolumn2 and curlvw = 2.
    ''' </summary>
    Private Sub lvw2_ColumnClick(sender As System.Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvw2.ColumnClick

        If lvw2.Items.Count <= 0 Then
            Exit Sub
        End If

        Dim isDateCol As Boolean

        sltcolumn2 = e.Column
        curlvw = 2
        isDateCol = sltcolumn2 < lvw2.Items(0).SubItems.Count AndAlso IsDate(lvw2.Items(0).SubItems(sltcolumn2).Text)


        Dim contextMenu As ContextMenuStrip = New ContextMenuStrip

        If sltcolumn2 >= 0 Then

            If lvw2.Columns.Count > 1 Then
                contextMenu.Items.Add("删除本列", Nothing, Sub(o, ee) deleteColumn())
            End If

            contextMenu.Items.Add("修改列标题", Nothing, Sub(o, ee) changeName())
            contextMenu.Items.Add("按此列排序(数字型)", Nothing, Sub(o, ee) sortColNumeric())
            contextMenu.Items.Add("按此列排序(字符型)", Nothing, Sub(o, ee) sortColString())

            If isDateCol Then
                contextMenu.Items.Add("按此列排序(日期型)", Nothing, Sub(o, ee) sortColDate())
            End If

            If id2 = "" Then
                contextMenu.Items.Add("将此列作为编号", Nothing, Sub(o, ee) setColumn2ID())
            Else
                contextMenu.Items.Add("不将此列作为编号", Nothing, Sub(o, ee) usSetColumn2ID())
            End If

        End If
        contextMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' After a Yes, removes the clicked column of list curlvw and the cell at that index in every
    ''' row. idcol is kept pointing at the same data: with idcol 3, deleting column 1 gives 2, and
    ''' deleting column 3 clears the ID. colReorder is set because positions no longer match the
    ''' other list.
    ''' </summary>
    Sub deleteColumn()
        Dim ir As MsgBoxResult
        Dim k As Integer

        ir = MsgBox("你要删除此列吗？", MsgBoxStyle.YesNo)
        If ir = MsgBoxResult.No Then
            Exit Sub
        End If

        If curlvw = 1 Then
            lvw.Columns.RemoveAt(sltcolumn)
            colReorder = True
            If sltcolumn = idcol Then
                id = ""
                idcol = -1
            ElseIf sltcolumn < idcol Then
                idcol = idcol - 1
            End If
            For k = 0 To lvw.Items.Count() - 1
                ' Rows shorter than the column index have no such cell and are left as they are.
                If sltcolumn < lvw.Items(k).SubItems.Count Then lvw.Items(k).SubItems.RemoveAt(sltcolumn)
            Next
        Else
            lvw2.Columns.RemoveAt(sltcolumn2)
            colReorder2 = True
            If sltcolumn2 = idcol2 Then
                id2 = ""
                idcol2 = -1
            ElseIf sltcolumn2 < idcol2 Then
                idcol2 = idcol2 - 1
            End If
            For k = 0 To lvw2.Items.Count() - 1
                If sltcolumn2 < lvw2.Items(k).SubItems.Count Then lvw2.Items(k).SubItems.RemoveAt(sltcolumn2)
            Next
        End If
    End Sub

    ''' <summary>
    ''' InputBox returns "" on cancel, which keeps the old title. StrComp returns nonzero when the
    ''' texts differ, and nonzero counts as True here. Renaming the ID column doesn't change id, so
    ''' clearing the ID later writes the saved id text back over the new title.
    ''' </summary>
    Sub changeName()
        Dim newVname As String

        If curlvw = 1 Then
            newVname = InputBox("请输入列标题 ==>", "", lvw.Columns(sltcolumn).Text)
            If newVname > "" And StrComp(newVname, lvw.Columns(sltcolumn).Text) Then
                lvw.Columns(sltcolumn).Text = newVname
            End If
        ElseIf curlvw = 2 Then
            newVname = InputBox("请输入新的列标题 ==>", "", lvw2.Columns(sltcolumn2).Text)
            If newVname > "" And StrComp(newVname, lvw2.Columns(sltcolumn2).Text) Then
                lvw2.Columns(sltcolumn2).Text = newVname
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each of the three sort commands passes the target list, its clicked data column index and a
    ''' type name to SortMyListView; they differ only in that name.
    ''' </summary>
    Sub sortColNumeric()
        If curlvw = 1 Then
            SortMyListView(lvw, sltcolumn, True, False, "Numeric")
        End If

        If curlvw = 2 Then
            SortMyListView(lvw2, sltcolumn2, True, False, "Numeric")
        End If
    End Sub

    Sub sortColString()
        If curlvw = 1 Then
            SortMyListView(lvw, sltcolumn, True, False, "String")
        End If

        If curlvw = 2 Then
            SortMyListView(lvw2, sltcolumn2, True, False, "String")
        End If
    End Sub

    Sub sortColDate()
        If curlvw = 1 Then
            SortMyListView(lvw, sltcolumn, True, False, "Date")
        End If

        If curlvw = 2 Then
            SortMyListView(lvw2, sltcolumn2, True, False, "Date")
        End If
    End Sub

    ''' <summary>
    ''' Marks the clicked column as the ID. Its plain title is stored in id and the header gets a
    ''' "*" prefix; clicking "Name" gives header "*Name" and id "Name". Any previous ID header gets
    ''' its plain title back first.
    ''' </summary>
    Sub setColumn2ID()
        If curlvw = 1 Then
            If id > "" Then lvw.Columns(idcol).Text = id
            id = lvw.Columns(sltcolumn).Text.ToString
            lvw.Columns(sltcolumn).Text = "*" & id
            idcol = sltcolumn
        ElseIf curlvw = 2 Then
            If id2 > "" Then lvw2.Columns(idcol2).Text = id2
            id2 = lvw2.Columns(sltcolumn2).Text.ToString
            lvw2.Columns(sltcolumn2).Text = "*" & id2
            idcol2 = sltcolumn2
        End If
    End Sub

    ''' <summary>
    ''' Writes the saved plain title back to the ID column's header and marks the list as having no
    ''' ID.
    ''' </summary>
    Sub usSetColumn2ID()
        If curlvw = 1 Then
            lvw.Columns(idcol).Text = id
            id = ""
            idcol = -1
        ElseIf curlvw = 2 Then
            lvw2.Columns(idcol2).Text = id2
            id2 = ""
            idcol2 = -1
        End If
    End Sub

    ''' <summary>
    ''' Dragging a header changes only its DisplayIndex, not the sub-item order, so the flag tells
    ''' rowCombine to map cells through cOrder.
    ''' </summary>
    Private Sub lvw_colReOrdered(sender As Object, e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lvw.ColumnReordered
        colReorder = True
    End Sub
    Private Sub lvw2_colReOrdered(sender As Object, e As System.Windows.Forms.ColumnReorderedEventArgs) Handles lvw2.ColumnReordered
        colReorder2 = True
    End Sub
    ''' <summary>
    ''' Right-button release on list one opens its menu, which holds paste, delete and every combine
    ''' command. cOrder and cOrder2 are refreshed first because the row-append test below and the
    ''' commands it offers read them.
    ''' </summary>
    Private Sub lvw_rClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lvw.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        setColOrder(0)


        Dim contextMenu As ContextMenuStrip = New ContextMenuStrip
        pastIdx = 1
        If Clipboard.ContainsText Then
            ' Pasting with a header line is offered only while list one has no columns.
            If lvw.Columns.Count = 0 Then
                contextMenu.Items.Add("粘贴文本（含列标题）", Nothing, Sub(o, ee) pasteText())
            End If
            contextMenu.Items.Add("粘贴文本（不含列标题）", Nothing, Sub(o, ee) pasteData())

        End If
        If lvw.SelectedItems.Count > 0 Then
            contextMenu.Items.Add("删除被选的行", Nothing, Sub(o, ee) deleteSltLines())
        End If
        If lvw.Items.Count > 0 Then
            contextMenu.Items.Add("删除所有的行", Nothing, Sub(o, ee) clearData())
        End If
        ' Row appending is offered when the titles match position by position in display order,
        ' ignoring case, over the shorter list's columns. For example A,B,C against a,b passes,
        ' and rowCombine then handles list two's extra columns.
        If lvw.Columns.Count > 0 And lvw2.Columns.Count > 0 And lvw2.Items.Count > 0 Then

            Dim flag As Boolean = True
            For i As Integer = 0 To Math.Min(UBound(cOrder), UBound(cOrder2))
                If StrComp(lvw.Columns(cOrder(i)).Text, lvw2.Columns(cOrder2(i)).Text, CompareMethod.Text) <> 0 Then
                    flag = False
                    Exit For
                End If
            Next
            If flag Then
                contextMenu.Items.Add(New ToolStripSeparator)
                contextMenu.Items.Add("文件二的行添加到文件一", Nothing, Sub(o, ee) rowCombine())
            End If

        End If
        ' Column appending pairs rows by index, so it needs equal, non-zero row counts.
        If lvw.Items.Count = lvw2.Items.Count And lvw.Items.Count > 0 Then
            contextMenu.Items.Add(New ToolStripSeparator)
            contextMenu.Items.Add("文件二的列添加到文件一", Nothing, Sub(o, ee) colCombine())
        End If
        ' Match commands need an ID column in both lists, and their labels show both ID titles.
        If id > "" And id2 > "" Then
            contextMenu.Items.Add(New ToolStripSeparator)
            contextMenu.Items.Add("匹配 " & id & " 与文件二的 " & id2 & ", 只保留能匹配的行", Nothing, Sub(o, ee) matchkeep())
            contextMenu.Items.Add("匹配 " & id & " 与文件二的 " & id2 & ", 剔除匹配的行", Nothing, Sub(o, ee) matchdrop())
            contextMenu.Items.Add("匹配 " & id & " 与文件二的 " & id2 & ", 添加文件二的列到文件一", Nothing, Sub(o, ee) matchCombine())
        End If

        contextMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' List two's menu has only paste and delete; combining is always started from list one,
    ''' because list one is the table that receives the data.
    ''' </summary>
    Private Sub lvw2_rClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lvw2.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        ' Create a new ContextMenu object and populate it.
        Dim contextMenu As ContextMenuStrip = New ContextMenuStrip
        pastIdx = 2
        If Clipboard.ContainsText Then
            If lvw2.Columns.Count = 0 Then
                contextMenu.Items.Add("粘贴文本（含列标题）", Nothing, Sub(o, ee) pasteText())
            End If
            contextMenu.Items.Add("粘贴文本（不含列标题）", Nothing, Sub(o, ee) pasteData())
        End If
        If lvw2.SelectedItems.Count > 0 Then
            contextMenu.Items.Add("删除被选的行", Nothing, Sub(o, ee) deleteSltLines())
        End If
        If lvw2.Items.Count > 0 Then
            contextMenu.Items.Add("删除所有的行", Nothing, Sub(o, ee) clearData())
        End If

        contextMenu.Show(Cursor.Position, ToolStripDropDownDirection.Right)

    End Sub

    ''' <summary>
    ''' Appends every row of list two to the end of list one, then empties list two and forgets its
    ''' file and ID. It is reached only from list one's popup or the addline1 item, and both run
    ''' setColOrder(0) first, so cOrder and cOrder2 are current.
    ''' </summary>
    Sub rowCombine()

        ' When list two is wider, the missing titles are taken from list two's display order and
        ' cOrder is rebuilt to include them. For example, with 3 and 5 columns, the titles at
        ' cOrder2(3) and cOrder2(4) are added.
        If lvw2.Columns.Count > lvw.Columns.Count Then
            For c As Integer = lvw.Columns.Count To lvw2.Columns.Count - 1
                lvw.Columns.Add(lvw2.Columns(cOrder2(c)).Text)
            Next
            Call setColOrder(1)
        End If

        ' After a drag or delete in either list, each row is rebuilt from a blank template with
        ' one cell per list-one column. List two's cell at display position c goes to the list-one
        ' column at display position c; with cOrder = (2,0,1) and cOrder2 = (0,1,2), list two's
        ' column 0 lands in list one's column 2.
        If colReorder2 Or colReorder Then
            Dim items As ListViewItem
            Dim items2 As ListViewItem
            items = New ListViewItem("")
            For c As Integer = 1 To lvw.Columns.Count - 1
                items.SubItems.Add("")
            Next

            For r As Integer = 0 To lvw2.Items.Count - 1
                ' Each row gets its own clone, so the template stays blank for the next row.
                items2 = items.Clone()
                For c As Integer = 0 To UBound(cOrder2)
                    items2.SubItems(cOrder(c)).Text = lvw2.Items(r).SubItems(cOrder2(c)).Text
                Next
                lvw.Items.Add(items2)
            Next
            lvw2.Items.Clear()
        Else
            ' Without reordering, items are moved as they are. Each one is removed from list two
            ' first, because a ListViewItem can belong to only one ListView at a time.
            For Each item In lvw2.Items
                lvw2.Items.Remove(item)
                lvw.Items.Add(item)
            Next
        End If
        ' List two is reset so a new table can be loaded into it, while list one keeps its ID and
        ' file name.
        lvw2.Columns.Clear()

        id2 = ""
        idcol2 = -1
        txtfname2.Text = ""
        fname2 = ""
        colReorder2 = False
    End Sub

    ''' <summary>
    ''' Appends list two's columns to list one, then clears list two. flag stays False only when
    ''' both IDs are set and have the same title ignoring case; list two's ID column is then skipped
    ''' so it isn't duplicated, for example with id "Code" and id2 "code". Equal row counts are
    ''' checked by the menus that offer this command.
    ''' </summary>
    Sub colCombine()
        Dim flag As Boolean = False
        If id2 = "" Or id.ToUpper <> id2.ToUpper Then
            flag = True
        End If

        ' New headers follow list two's display order, matching the order of the cells appended
        ' below.
        For c As Integer = 0 To lvw2.Columns.Count - 1
            If flag Or idcol2 <> cOrder2(c) Then
                lvw.Columns.Add(lvw2.Columns(cOrder2(c)).Text)
            End If
        Next
        ' Row r of file one receives row r of file two. Every column except file two's ID, when it
        ' matches file one's, is appended, in file two's display order.
        For r As Integer = 0 To lvw.Items.Count - 1
            For c As Integer = 0 To lvw2.Columns.Count - 1
                If flag Or idcol2 <> cOrder2(c) Then
                    lvw.Items(r).SubItems.Add(lvw2.Items(r).SubItems(cOrder2(c)).Text)
                End If
            Next
        Next

        lvw2.Items.Clear()
        lvw2.Columns.Clear()
        id2 = ""
        idcol2 = -1
        colReorder2 = False
        txtfname2.Text = ""
        fname2 = ""
    End Sub

    ''' <summary>
    ''' Keeps only the rows of list one whose trimmed ID also occurs in list two; list two is
    ''' unchanged. Both lists are sorted by ID, then m and n walk them like a merge. For example,
    ''' list one A,B,D against list two B,C,D keeps B and D. n doesn't move on a match, so repeated
    ''' IDs in list one all match.
    ''' </summary>
    Sub matchkeep()

        Dim k As Integer
        Dim m, n, k2 As Integer
        Dim s1, s2 As String

        Dim ncomp As Integer = lvw.Items.Count
        Dim tstr As String = "0 o/ " & ncomp & " 已完成"

        ' lvwhide serves as a flag array with one "0" item per list-one row, set to "1" when that
        ' row matches.
        lvwhide.Items.Clear()


        lineout.Text = tstr
        StatusStrip1.Refresh()

        ' The walk relies on both lists being in ascending ID order after these sorts: a smaller
        ' list-two ID advances n and a larger one advances m.
        SortMyListView(lvw, idcol, True, False, "String")
        SortMyListView(lvw2, idcol2, True, False, "String")

        For k = 0 To lvw.Items.Count - 1
            Dim it As ListViewItem = New ListViewItem("0")
            lvwhide.Items.Add(it)
        Next

        m = 0
        n = 0
        ' The loop ends when either list runs out; the list-one rows still unvisited keep flag "0"
        ' and are removed below.
        Do While m < lvw.Items.Count And n < lvw2.Items.Count
            k2 = m
            s1 = lvw.Items(m).SubItems(idcol).Text.Trim
            s2 = lvw2.Items(n).SubItems(idcol2).Text.Trim
            If s2 = s1 Then
                lvwhide.Items(m).SubItems(0).Text = "1"
                m = m + 1
            ElseIf s2 > s1 Then
                m = m + 1
            ElseIf s2 < s1 Then
                n = n + 1
            End If
            ' Progress is updated only when m moved, meaning one more list-one row has been
            ' settled.
            If m > k2 Then
                tstr = m & " / " & ncomp & " 已完成"
                lineout.Text = tstr
                StatusStrip1.Refresh()
            End If
        Loop

        ' Rows are removed from the last index down, so the flags of rows not yet visited still
        ' line up with their indexes.
        For m = lvwhide.Items.Count - 1 To 0 Step -1
            If lvwhide.Items(m).SubItems(0).Text = "0" Then
                lvw.Items.RemoveAt(m)
            End If
        Next

        ' If nothing matched, list one also loses its columns and ID, as after clearing it.
        If lvw.Items.Count = 0 Then
            lvw.Columns.Clear()
            idcol = -1
            id = ""
            colReorder = False
        End If
        lines1.Text = lvw.Items.Count & " 行"
        lineout.Text = ""
        StatusStrip1.Refresh()

        Call enableSave()

    End Sub


    ''' <summary>
    ''' Removes from list one every row whose trimmed ID also occurs in list two. Both sorted lists
    ''' are walked from their ends, so RemoveAt(m) shifts only rows already passed. For example,
    ''' list one A,B,D against list two B,C leaves A,D. n doesn't move on a match, so repeated IDs
    ''' in list one are all removed.
    ''' </summary>
    Sub matchdrop()

        Dim m, n, k2 As Integer
        Dim s1, s2 As String
        Dim ncomp As Integer = lvw.Items.Count
        Dim tstr As String = "0 / " & ncomp & " 已完成"


        lineout.Text = tstr
        StatusStrip1.Refresh()

        SortMyListView(lvw, idcol, True, False, "String")
        SortMyListView(lvw2, idcol2, True, False, "String")

        m = lvw.Items.Count - 1
        n = lvw2.Items.Count - 1
        ' Walking backwards swaps the moves: a smaller list-two ID means the current list-one row
        ' can't match anything earlier in list two, so m steps down.
        Do While m >= 0 And n >= 0
            k2 = m
            s1 = lvw.Items(m).SubItems(idcol).Text.Trim
            s2 = lvw2.Items(n).SubItems(idcol2).Text.Trim
            If s2 = s1 Then
                lvw.Items.RemoveAt(m)
                m = m - 1
            ElseIf s2 < s1 Then
                m = m - 1
            ElseIf s2 > s1 Then
                n = n - 1
            End If
            If m < k2 Then
                ' Progress counts rows settled from the end; with ncomp 3 and m 1 it shows "2 /
                ' 3".
                tstr = ncomp - m & " / " & ncomp & " 已完成"
                lineout.Text = tstr
                StatusStrip1.Refresh()
            End If
        Loop

        If lvw.Items.Count = 0 Then
            lvw.Columns.Clear()
            idcol = -1
            id = ""
            colReorder = False
        End If
        lines1.Text = lvw.Items.Count & " 行"
        lineout.Text = ""
        StatusStrip1.Refresh()

        Call enableSave()

    End Sub

    ''' <summary>
    ''' Appends list two's cells to each list-one row whose ID matches; unmatched rows keep their
    ''' cells and get none of the new ones, and list two is not cleared. k2 comes from chkdup2: 1
    ''' moves both indexes on a match, pairing rows one to one, and 2 moves only m. With list-one
    ''' IDs A,A,B and list-two IDs A,B, k2 = 1 fills the first A and B, while k2 = 2 fills both A
    ''' rows and B.
    ''' </summary>
    Sub matchCombine()
        Dim k2 As Integer = 1
        ' matchcombine1 shows the settings dialog first, but the popup path doesn't, and there
        ' chkdup2 keeps whatever state it last had.
        If matchsetting.chkdup2.Checked Then
            k2 = 2
        End If

        Dim m, n, k1 As Integer
        Dim s1, s2 As String
        Dim ncomp As Integer = lvw.Items.Count
        Dim tstr As String = "0 / " & ncomp & " 已完成"


        lineout.Text = tstr
        StatusStrip1.Refresh()

        SortMyListView(lvw, idcol, True, False, "String")
        SortMyListView(lvw2, idcol2, True, False, "String")

        ' As in colCombine, list two's ID column is skipped when both ID titles are equal ignoring
        ' case.
        Dim flag As Boolean = True
        If id.ToUpper = id2.ToUpper Then
            flag = False
        End If

        ' Headers are added before the walk, in list two's display order, so the cells appended to
        ' each matched row line up under them.
        For c As Integer = 0 To lvw2.Columns.Count - 1
            If flag Or idcol2 <> cOrder2(c) Then
                lvw.Columns.Add(lvw2.Columns(cOrder2(c)).Text)
            End If
        Next

        m = 0
        n = 0
        Do While m < lvw.Items.Count And n < lvw2.Items.Count
            k1 = m
            s1 = lvw.Items(m).SubItems(idcol).Text.Trim
            s2 = lvw2.Items(n).SubItems(idcol2).Text.Trim

            ' Cells are appended after the row's existing sub-items, so they fall under the new
            ' headers only when the row already has a cell for every old column.
            If s2 = s1 Then
                For c As Integer = 0 To lvw2.Columns.Count - 1
                    If flag Or idcol2 <> cOrder2(c) Then
                        lvw.Items(m).SubItems.Add(lvw2.Items(n).SubItems(cOrder2(c)).Text)
                    End If
                Next
                If k2 = 1 Then
                    m = m + 1
                    n = n + 1
                End If
                If k2 = 2 Then
                    m = m + 1
                End If

            ElseIf s2 > s1 Then
                m = m + 1
            ElseIf s2 < s1 Then
                n = n + 1
            End If
            If m > k1 Then
                tstr = m & " / " & ncomp & " 已完成"
                lineout.Text = tstr
                StatusStrip1.Refresh()
            End If
        Loop

        If lvw.Items.Count = 0 Then
            lvw.Columns.Clear()
            idcol = -1
            id = ""
            colReorder = False
        End If
        lines1.Text = lvw.Items.Count & " 行"
        lineout.Text = ""
        StatusStrip1.Refresh()

        Call enableSave()

    End Sub
    ''' <summary>
    ''' Empties list pastIdx of rows and columns and forgets its ID and file. Only a clear of list
    ''' one calls enableSave, since only list one is saved.
    ''' </summary>
    Sub clearData()
        If pastIdx = 0 Then Exit Sub

        If pastIdx = 1 Then
            lvw.Items.Clear()
            lvw.Columns.Clear()
            id = ""
            idcol = -1
            txtfname.Text = ""
            fname = ""
            Call enableSave()
        ElseIf pastIdx = 2 Then
            lvw2.Items.Clear()
            lvw2.Columns.Clear()
            id2 = ""
            idcol2 = -1
            txtfname2.Text = ""
            fname2 = ""
        End If

    End Sub
    ''' <summary>
    ''' Removes the selected rows of list pastIdx; if none remain, its columns, ID and reorder flag
    ''' are reset too, so the next paste can bring in new headers.
    ''' </summary>
    Sub deleteSltLines()
        If pastIdx = 0 Then Exit Sub

        If pastIdx = 1 Then
            For Each itm In lvw.SelectedItems
                lvw.Items.Remove(itm)
            Next
            If lvw.Items.Count = 0 Then
                lvw.Columns.Clear()
                idcol = -1
                id = ""
                colReorder = False
            End If
            Call enableSave()
        ElseIf pastIdx = 2 Then
            For Each itm In lvw2.SelectedItems
                lvw2.Items.Remove(itm)
            Next
            If lvw2.Items.Count = 0 Then
                lvw2.Columns.Clear()
                idcol2 = -1
                id2 = ""
                colReorder2 = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pastes clipboard text whose first line is a header into list pastIdx; the menus offer it
    ''' only while that list has no columns. The text is trimmed and split on CR LF, so a trailing
    ''' newline adds no empty row, and text with bare LF breaks stays a single row.
    ''' </summary>
    Sub pasteText()
        If pastIdx = 0 Then Exit Sub

        Dim strToPaste = Clipboard.GetText.ToString.Trim
        If strToPaste = "" Then Exit Sub

        Dim rowArray() As String
        Dim header As String
        Dim delim As String
        Dim i As Integer

        rowArray = Split(strToPaste, vbCrLf)
        header = rowArray(0)
        ' The delimiter comes from the header alone; when getDelim finds none, every line becomes
        ' a single field.
        delim = getDelim(header)

        If pastIdx = 1 Then
            lvw.Columns.Clear()
            colReorder = False
            ncol = getlvwColumn(rowArray(0), delim, 1, False)
            For i = 1 To UBound(rowArray)
                Call showdataline(rowArray(i), delim, ncol, 1)
            Next
            Call enableSave()
        ElseIf pastIdx = 2 Then
            lvw2.Columns.Clear()
            colReorder2 = False
            ncol2 = getlvwColumn(rowArray(0), delim, 2, False)
            For i = 1 To UBound(rowArray)
                Call showdataline(rowArray(i), delim, ncol2, 2)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Pastes clipboard rows with no header line. If the list has no columns, the first row's field
    ''' count creates V1, V2, … titles and that row is still added, since the loop starts at 0. For
    ''' example "1,2,3" gives V1..V3 and one row. Otherwise the existing ncol applies and extra
    ''' fields are dropped.
    ''' </summary>
    Sub pasteData()
        If pastIdx = 0 Then Exit Sub

        Dim strToPaste = Clipboard.GetText.ToString.Trim
        If strToPaste = "" Then Exit Sub

        Dim rowArray() As String
        Dim delim As String
        Dim i As Integer

        rowArray = Split(strToPaste, vbCrLf)
        delim = getDelim(rowArray(0))

        If pastIdx = 1 Then
            If lvw.Columns.Count = 0 Then
                ncol = getlvwColumn(rowArray(0), delim, 1, True)
            End If
            For i = 0 To UBound(rowArray)
                Call showdataline(rowArray(i), delim, ncol, 1)
            Next
            Call enableSave()
        ElseIf pastIdx = 2 Then
            If lvw2.Columns.Count = 0 Then
                ncol2 = getlvwColumn(rowArray(0), delim, 2, True)
            End If
            For i = 0 To UBound(rowArray)
                Call showdataline(rowArray(i), delim, ncol2, 2)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The dialog's FileName is cleared first, so cancelling leaves it "" and nothing loads. Any
    ''' chosen file, .xls included, is read as delimited text.
    ''' </summary>
    Private Sub btnopen1_Click(sender As System.Object, e As System.EventArgs) Handles btnopen1.Click
        Dim ftxt As String
        OpenFileDialog1.Reset()
        OpenFileDialog1.FileName = ""
        ftxt = "Text file(*.csv,*.txt,*.dat,*.xls)|*.xls;*.csv;*.dat;*.txt"
        OpenFileDialog1.Filter = ftxt
        OpenFileDialog1.ShowDialog()

        ftxt = OpenFileDialog1.FileName.ToString
        If ftxt = "" Then
            Exit Sub
        End If
        txtfname.Text = ftxt
        lineout.Text = ""

        Call loadTxtFile(ftxt, 1)

        Call enableSave()

    End Sub

    ''' <summary>
    ''' Loading list two doesn't touch the save controls, which depend only on list one.
    ''' </summary>
    Private Sub btnopen2_Click(sender As System.Object, e As System.EventArgs) Handles btnopen2.Click
        Dim ftxt As String
        OpenFileDialog1.Reset()
        OpenFileDialog1.FileName = ""
        ftxt = "Text file(*.csv,*.txt,*.dat,*.xls)|*.xls;*.csv;*.dat;*.txt"
        OpenFileDialog1.Filter = ftxt
        OpenFileDialog1.ShowDialog()

        ftxt = OpenFileDialog1.FileName.ToString
        If ftxt = "" Then
            Exit Sub
        End If
        txtfname2.Text = ftxt
        lineout.Text = ""

        Call loadTxtFile(ftxt, 2)

    End Sub

    ''' <summary>
    ''' Builds the display-position-to-index map: idx 0 covers both lists, 1 list one and 2 list
    ''' two. If columns A,B,C are shown as C,A,B, their DisplayIndex values are 1,2,0, which gives
    ''' cOrder = (2,0,1). A list without columns gets a zero-length array, whose UBound is -1.
    ''' </summary>
    Sub setColOrder(idx As Integer)
        If idx = 1 Or idx = 0 Then
            ReDim cOrder(lvw.Columns.Count - 1)
            For k = 0 To lvw.Columns.Count - 1
                cOrder(lvw.Columns(k).DisplayIndex) = k
            Next
        End If

        If idx = 2 Or idx = 0 Then
            ReDim cOrder2(lvw2.Columns.Count - 1)
            For k = 0 To lvw2.Columns.Count - 1
                cOrder2(lvw2.Columns(k).DisplayIndex) = k
            Next
        End If
    End Sub
    ''' <summary>
    ''' Clicking the output label picks a new path through the open dialog, with CheckFileExists off
    ''' so new names are accepted, then saves at once. overwrite is reset, so an existing file at
    ''' the new path still asks for confirmation.
    ''' </summary>
    Private Sub txtoutfname_click(sender As System.Object, e As System.EventArgs) Handles txtoutfname.Click
        OpenFileDialog1.Reset()
        OpenFileDialog1.CheckFileExists = False
        OpenFileDialog1.ValidateNames = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "保存文件"
        OpenFileDialog1.ShowDialog()

        outxlsname = OpenFileDialog1.FileName.Trim
        If outxlsname = "" Then
            Exit Sub
        End If

        ' When fname2extension returns "" for the chosen name, ".xls" is appended.
        If fname2extension(outxlsname) = "" Then
            outxlsname = outxlsname & ".xls"
        End If
        txtoutfname.Text = "输出到：" & outxlsname
        overwrite = False
        Call save2new()

    End Sub

    ''' <summary>
    ''' When list one has no source file, because it was pasted or cleared, the output path falls
    ''' back to the default in the Personal folder. Saving is enabled only while list one has rows.
    ''' </summary>
    Sub enableSave()
        If fname = "" Then
            outxlsname = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\" & "tmpoutput.xls"
            txtoutfname.Text = "输出到：" & outxlsname
            overwrite = False
        End If

        If lvw.Items.Count > 0 Then
            btnsave.Enabled = True
            txtoutfname.Enabled = True
        Else
            btnsave.Enabled = False
            txtoutfname.Enabled = False
        End If

    End Sub
    Private Sub btnsave_Click(sender As System.Object, e As System.EventArgs) Handles btnsave.Click
        Call save2new()
    End Sub

    ''' <summary>
    ''' Each paste menu item sets the target list first, because the shared paste routines read
    ''' pastIdx.
    ''' </summary>
    Private Sub pastetext1_Click(sender As System.Object, e As System.EventArgs) Handles pastetext1.Click
        pastIdx = 1
        Call pasteText()

    End Sub
    Private Sub pastetext2_Click(sender As System.Object, e As System.EventArgs) Handles pastetext2.Click
        pastIdx = 2
        Call pasteText()

    End Sub
    Private Sub pastedata1_Click(sender As System.Object, e As System.EventArgs) Handles pastedata1.Click
        pastIdx = 1
        Call pasteData()

    End Sub
    Private Sub pastedata2_Click(sender As System.Object, e As System.EventArgs) Handles pastedata2.Click
        pastIdx = 2
        Call pasteData()

    End Sub


    ''' <summary>
    ''' Enables list one's menu items under the same conditions as its right-click popup. cOrder and
    ''' cOrder2 are refreshed first because the row test here, and rowCombine or matchCombine chosen
    ''' from this menu, read them.
    ''' </summary>
    Private Sub menuFile1_dropDownOpening(sender As System.Object, e As System.EventArgs) Handles menuFile1.DropDownOpening
        Call setColOrder(0)

        paste1.Enabled = False
        pastetext1.Enabled = False
        pastedata1.Enabled = False
        If Clipboard.ContainsText Then
            paste1.Enabled = True
            If lvw.Columns.Count = 0 Then
                pastetext1.Enabled = True
            End If
            pastedata1.Enabled = True
        End If

        Delete1.Enabled = False
        delslt1.Enabled = False
        delall1.Enabled = False
        If lvw.Items.Count > 0 Then
            Delete1.Enabled = True
            If lvw.SelectedItems.Count > 0 Then
                delslt1.Enabled = True
            End If
            delall1.Enabled = True
        End If

        add1.Enabled = False
        addline1.Enabled = False
        addcolumn1.Enabled = False
        ' Same header comparison as the popup: titles must match by display position, ignoring
        ' case, over the shorter list.
        If lvw.Columns.Count > 0 And lvw2.Columns.Count > 0 And lvw2.Items.Count > 0 Then

            Dim flag As Boolean = True
            For i As Integer = 0 To Math.Min(UBound(cOrder), UBound(cOrder2))
                If StrComp(lvw.Columns(cOrder(i)).Text, lvw2.Columns(cOrder2(i)).Text, CompareMethod.Text) <> 0 Then
                    flag = False
                    Exit For
                End If
            Next

            If flag Then
                add1.Enabled = True
                addline1.Enabled = True
            End If

        End If
        If lvw.Items.Count = lvw2.Items.Count And lvw.Items.Count > 0 Then
            add1.Enabled = True
            addcolumn1.Enabled = True
        End If

        match1.Enabled = False
        matchcombine1.Enabled = False
        matchdrop1.Enabled = False
        matchkeep1.Enabled = False
        If id > "" And id2 > "" Then
            match1.Enabled = True
            matchcombine1.Enabled = True
            matchdrop1.Enabled = True
            matchkeep1.Enabled = True
        End If

        ' The menu label shows only what fname2fname returns for the output path.
        menuSaveFile1.Text = "输出到：" & fname2fname(outxlsname)
        menuSaveFile1.Enabled = False
        If lvw.Items.Count > 0 Then
            menuSaveFile1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' List two's menu holds only paste and delete, matching its popup.
    ''' </summary>
    Private Sub menuFile2_dropDownOpening(sender As System.Object, e As System.EventArgs) Handles menufile2.DropDownOpening

        paste2.Enabled = False
        pastetext2.Enabled = False
        pastedata2.Enabled = False
        If Clipboard.ContainsText Then
            paste2.Enabled = True
            If lvw2.Columns.Count = 0 Then
                pastetext2.Enabled = True
            End If
            pastedata2.Enabled = True
        End If

        Delete2.Enabled = False
        delslt2.Enabled = False
        delall2.Enabled = False
        If lvw2.Items.Count > 0 Then
            Delete2.Enabled = True
            If lvw2.SelectedItems.Count > 0 Then
                delslt2.Enabled = True
            End If
            delall2.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' The delete menu items set pastIdx the same way as the paste items.
    ''' </summary>
    Private Sub delslt1_Click(sender As System.Object, e As System.EventArgs) Handles delslt1.Click
        pastIdx = 1
        Call deleteSltLines()

    End Sub
    Private Sub delall1_Click(sender As System.Object, e As System.EventArgs) Handles delall1.Click
        pastIdx = 1
        Call clearData()

    End Sub
    Private Sub delslt2_Click(sender As System.Object, e As System.EventArgs) Handles delslt2.Click
        pastIdx = 2
        Call deleteSltLines()

    End Sub
    Private Sub delall2_Click(sender As System.Object, e As System.EventArgs) Handles delall2.Click
        pastIdx = 2
        Call clearData()

    End Sub

    Private Sub addline1_Click(sender As System.Object, e As System.EventArgs) Handles addline1.Click
        Call rowCombine()
    End Sub
    Private Sub addcolumn1_Click(sender As System.Object, e As System.EventArgs) Handles addcolumn1.Click
        Call colCombine()
    End Sub
    Private Sub matchkeep1_Click(sender As System.Object, e As System.EventArgs) Handles matchkeep1.Click
        Call matchkeep()

    End Sub
    Private Sub matchdrop1_Click(sender As System.Object, e As System.EventArgs) Handles matchdrop1.Click
        Call matchdrop()
    End Sub
    ''' <summary>
    ''' The dialog is modal, so matchCombine runs only after it closes and reads chkdup2 from it.
    ''' </summary>
    Private Sub matchcombine1_Click(sender As System.Object, e As System.EventArgs) Handles matchcombine1.Click
        matchsetting.ShowDialog()
        Call matchCombine()
    End Sub


    Private Sub menuSaveFile1_Click(sender As System.Object, e As System.EventArgs) Handles menuSaveFile1.Click
        Call save2new()
    End Sub

    ''' <summary>
    ''' Writes list one as tab-separated text: a header line, then one line per row, with columns in
    ''' display order. The content is plain text whatever the file extension. A cell missing from a
    ''' short row is written as a single space, so with 3 columns a two-cell row becomes "a\tb\t ".
    ''' The write truncates any existing file, and overwrite makes later saves to the same path skip
    ''' the question.
    ''' </summary>
    Sub save2new()
        If lvw.Items.Count <= 0 Then
            Exit Sub
        End If

        If File.Exists(outxlsname) And Not overwrite Then
            Dim ir = MsgBox(outxlsname & " 已存在，你要覆盖它吗？", MsgBoxStyle.YesNo)
            If ir = MsgBoxResult.No Then
                Exit Sub
            Else
                overwrite = True
            End If
        End If

        ' cOrder is rebuilt here because headers may have been dragged since the last refresh.
        Call setColOrder(1)

        Dim intXls As String
        Dim writerOut As System.IO.StreamWriter
        writerOut = New StreamWriter(outxlsname, False, System.Text.Encoding.GetEncoding(rencode))

        ' The header line takes titles in display order, including the "*" prefix on the ID
        ' column.
        intXls = lvw.Columns(cOrder(0)).Text
        For j = 1 To lvw.Columns.Count - 1
            intXls &= vbTab & lvw.Columns(cOrder(j)).Text
        Next
        writerOut.WriteLine(intXls)

        For i = 0 To lvw.Items.Count - 1
            intXls = If(cOrder(0) < lvw.Items(i).SubItems.Count, lvw.Items(i).SubItems(cOrder(0)).Text, " ")
            For j = 1 To lvw.Columns.Count - 1
                If cOrder(j) < lvw.Items(i).SubItems.Count Then
                    intXls &= vbTab & lvw.Items(i).SubItems(cOrder(j)).Text
                Else
                    intXls &= vbTab & " "
                End If
            Next
            writerOut.WriteLine(intXls)
        Next
        writerOut.Close()
        MsgBox(outxlsname & " 已保存！")

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Call showHelp(Me.Name.ToString.Trim)
    End Sub

End Class
