''' <summary>
''' Builds the settings for combining the current dataset with other data files, either by appending
''' records (mode 1) or by merging or updating on an ID variable (mode 2). loadform sets the mode
''' from the last digit of the table index, fills the file list and restores earlier settings, while
''' the browse, delete and context-menu handlers edit the list of files and their per-file output
''' codes. btnOK_Click checks the list, detects each file's format with getDLM or from its
''' extension, and joins parallel key and value lists into strtdparm and strtdvset with Chr(0)
''' separators before calling saveDtmg. Row 0 of lstdata is always the current dataset and is never
''' removed, and column 1 holds each file's output code.
''' </summary>
Public Class d3_dtadd
    ''' <summary>
    ''' Index passed to loadform; the Chr(0)-separated title and value strings for this number are
    ''' read back when it is greater than zero.
    ''' </summary>
    Public thisDtmgNumber As Integer ' ssddtmg() array of the file being processed by this form
    Public thisTableIndex As Integer    ' 0 or "" if this is a new SAS dataset

    ''' <summary>
    ''' Chr(0)-joined values filled by btnOK_Click, in the order data files, id, set, outfile,
    ''' idcompress, format, matching the key names in strtdparm. loadform reads the same order back
    ''' as tv(0) to tv(4).
    ''' </summary>
    Public strtdvset As String
    Public strtdparm As String
    Public sasmacLsbName As String
    ''' <summary>
    ''' app is the mode (1 append, 2 merge), tlp toggles the list tooltip, and ndata is the row
    ''' count used by btnOK_Click.
    ''' </summary>
    Private app, tlp, ndata As Integer
    Private nodeTxt, ssdFmt, dtname As String
    Public Sub loadform(ByVal importDtmgNumber As Integer, ByVal tbname As String, ByVal tbidx As Integer)
        thisTableIndex = tbidx
        sasmacLsbName = tbname
        lstdata.Items.Clear()
        ' The mode is the last decimal digit of the index, e.g. tbidx 21 gives 21 - Int(2.1)*10 =
        ' 21 - 20 = 1, so append.
        app = tbidx - (Int((tbidx / 10)) * 10) ' 1=add or 2=merge
        MainFrame.curFormObj = Me
        thisDtmgNumber = importDtmgNumber
        tlp = 0
        nodeTxt = ""
        Dim ps As New ListViewItem(a0.ssdname & " (当前数据文件)")
        If app = 1 Then
            ps.SubItems.Add(" ")
        Else
            ps.SubItems.Add(".")
        End If
        lstdata.Items.Add(ps)
        ' Fills the ID combobox; it stays disabled in append mode, where no key is needed.
        addVar2Cbx(cbxid, 2, False)
        If app = 1 Then
            txtoutdata.Text = a0.ssdname & "_append" ' by default, change this datasst name
        ElseIf app = 2 Then
            txtoutdata.Text = a0.ssdname & "_update" ' by default, change this dataset name
        End If
        If app = 1 Then
            lbltitle.Text = "链接数据文件（增加记录数）"
            lstdata.Columns(1).Text = " "
            txtoutputnotes.Visible = False
            btnchgoutput.Visible = False
            chkcommonvar.Visible = True
            chkcommonvar.Checked = True
            cbxid.Text = ""
            cbxid.Enabled = False
            chkidcompress.Enabled = False
        Else
            lbltitle.Text = "合并/更新数据文件（增加变量数）"
            lstdata.Columns(1).Text = "输出选择*"
            txtoutputnotes.Visible = True
            btnchgoutput.Visible = True
            chkcommonvar.Visible = False
            cbxid.Enabled = True
            chkidcompress.Enabled = True
            chkidcompress.Checked = True
        End If
        ' A positive number means settings were saved earlier, so the defaults set above are
        ' replaced by the stored values. On Error Resume Next lets a short or missing field skip
        ' its assignment instead of raising an error.
        If importDtmgNumber > 0 Then
            On Error Resume Next
            Dim ts() As String = Split(a0.strtdtitle(importDtmgNumber), Chr(0))
            Dim tv() As String = Split(a0.strtdvset(importDtmgNumber), Chr(0))
            nodeTxt = ts(1)

            lstdata.Items.Clear()
            Dim ox As String = ""
            ' The first character of the set code belongs to the current dataset, which
            ' btnOK_Click stores as "2" when its code is blank or "."; it is shown again as ".".
            ox = Mid(tv(2).Trim, 1, 1)
            Dim ps0 As New ListViewItem(a0.ssdname & " (当前数据文件)")
            If app = 2 Then
                ps0.SubItems.Add(Replace(ox, "2", "."))
            Else
                ps0.SubItems.Add(" ")
            End If
            lstdata.Items.Add(ps0)

            ' Stored file names are "|"-separated; file i reads its code from position i+2 of
            ' tv(2), because position 1 belongs to the current dataset. For example, with tv(2) =
            ' "21.0", the three files get "1", "." and "0".
            Dim datanames() As String = Split(StrmultipleSpace2oneSpace(tv(0).Trim), "|")
            For i As Integer = 0 To UBound(datanames)
                Dim ps2 As New ListViewItem(datanames(i))
                If app = 2 Then
                    ps2.SubItems.Add(Replace(Mid(tv(2), i + 2, 1), "2", "."))
                Else
                    ps2.SubItems.Add(" ")
                End If
                lstdata.Items.Add(ps2)
            Next i

            Dim tmpID As String = tv(1)
            varname2cbxtext(tmpID, cbxid)
            If app = 1 Then
                ' In append mode the set field holds "T" or "F" for the common-variable option
                ' instead of per-file codes.
                If tv(2) = "T" Then
                    chkcommonvar.Checked = True
                Else
                    chkcommonvar.Checked = False
                End If
            End If
            txtoutdata.Text = tv(3)    ' output dataset name
            ' tv(4) is the idcompress value saved as 1 or 0 by btnOK_Click.
            If tv(4) = 0 Then
                chkidcompress.Checked = False
            Else
                chkidcompress.Checked = True
            End If
        End If
    End Sub
    Private Sub me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Parent Is Nothing Then Me.MdiParent = MainFrame
        ' These controls start hidden; loadform shows those that the chosen mode needs.
        chkcommonvar.Visible = False
        btnchgoutput.Visible = False
        MainFrame.curFormObj = Me
    End Sub

    Private Sub btnbrowstothdata_Click(sender As Object, e As EventArgs) Handles btnbrowstothdata.Click
        Dim loopCount As Integer = 0
        MainFrame.OpenFileDialog1.FileName = ""
        Dim fmt As String = "Text file(*.csv,*.txt,*.dat,*.xls,*.xlsx)|*.xls;*.xlsx;*.csv;*.dat;*.txt"
        fmt += "|SPSS data(*.sav)|*.sav|Empower data(*.epd)|*.epd|R data (*.Rdata)|*.Rdata"
        fmt += "|SAS dataset(*.sas7bdat)|*.sas7bdat"
        fmt += "|epidata (*.rec)|*.rec"
        fmt += "|All file (*.*)|*.*"
        MainFrame.OpenFileDialog1.Filter = fmt
        MainFrame.OpenFileDialog1.Multiselect = True
        MainFrame.OpenFileDialog1.ShowDialog()
        Dim fn() As String = MainFrame.OpenFileDialog1.FileNames()
        ' A file is skipped if its name is empty, if it equals the current dataset's path, or if
        ' it already appears in a row from 1 upward. All of these comparisons ignore case.
        For Each f As String In fn
            loopCount = 0

            If f = "" Or StrComp(f, a0.ssdpath & "\" & a0.ssdname, vbTextCompare) = 0 Then
                loopCount = 1
            End If

            For i As Integer = 1 To lstdata.Items.Count - 1
                If StrComp(f, lstdata.Items(i).SubItems(0).Text, vbTextCompare) = 0 Then
                    loopCount = 1
                End If
            Next i

            If loopCount = 0 Then
                Dim ps As New ListViewItem(f)
                ' New files start with the "." code in merge mode, meaning the key may or may not
                ' be present in that file.
                If app = 2 Then
                    ps.SubItems.Add(".")
                Else
                    ps.SubItems.Add(" ")
                End If
                lstdata.Items.Add(ps)
            End If
        Next f
    End Sub

    Private Sub lstdata_mouseup(sender As Object, e As MouseEventArgs) Handles lstdata.MouseUp
        ' The menu opens only for a single row chosen with the right button. The three code items
        ' write "1", "0" or "." into column 1 of that row.
        If lstdata.SelectedItems.Count = 1 AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ms As New ContextMenuStrip
            ms.Items.Add("删除",
                         Nothing,
                         Sub() removeSelectData())
            If app = 2 Then
                ms.Items.Add("输出编码选择：",
                         Nothing,
                         Nothing)
                ms.Items.Add(" 1 : 输出编码须存在于该数据文件中",
                         Nothing,
                         Sub() setoutid21())
                ms.Items.Add(" 0 : 输出编码须不在该数据文件中",
                         Nothing,
                         Sub() setoutid20())
                ms.Items.Add(" . : 输出编码可在可不在该数据文件中",
                         Nothing,
                         Sub() setoutid2m())
            End If


            ms.Show(Cursor.Position, ToolStripDropDownDirection.Default)
        End If
    End Sub

    Public Sub removeSelectData()
        ' Row 0 is the current dataset and can never be deleted.
        If lstdata.SelectedIndices(0) <> 0 Then lstdata.SelectedItems(0).Remove()
    End Sub
    Public Sub setoutid21()
        lstdata.Items.Item(lstdata.SelectedIndices(0)).SubItems(1).Text = "1"
    End Sub
    Public Sub setoutid20()
        lstdata.Items.Item(lstdata.SelectedIndices(0)).SubItems(1).Text = "0"
    End Sub
    Public Sub setoutid2m()
        lstdata.Items.Item(lstdata.SelectedIndices(0)).SubItems(1).Text = "."
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
        MainFrame.Show()
        MainFrame.Focus()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' A merge needs an ID variable, and any run needs at least one file besides the current
        ' dataset in row 0.
        If app = 2 And cbxid.Text.Trim = "" Then
            MsgBox("研究对象编码变量须指定！")
            Exit Sub
        End If

        If lstdata.Items.Count < 2 Then
            MsgBox("请输入其它数据文件名")
            Exit Sub
        End If

        ' Only the text before the first ":" is kept, in upper case, e.g. "pid: subject" gives
        ' "PID". getDLM uses this name to check each text file's header.
        Dim idvname As String = Trim(Split(cbxid.Text.ToUpper, ":")(0))

        ndata = lstdata.Items.Count

        ' dtlist starts with the current dataset's code, where blank or "." becomes "2". After
        ' that, one code per file is appended in list order.
        Dim dtlist As String = lstdata.Items.Item(0).SubItems(1).Text.Trim ' trim spaces
        If dtlist = "" Then
            dtlist = "2"
        End If
        If dtlist = "." Then
            dtlist = "2"
        End If
        Dim tt1, tt2 As String
        tt1 = ""
        tt2 = ""
        dtname = ""
        ssdFmt = ""
        ' The loop builds three lists in the same order: dtname joins the file paths with "|",
        ' ssdFmt joins the formats with spaces, and dtlist appends one character per file. The
        ' first failed conversion or unreadable file stops the whole save with a message.
        For i As Integer = 1 To ndata - 1
            tt1 = lstdata.Items.Item(i).SubItems(0).Text.Trim   ' data file name; should not have any space
            If tt1 > "" Then
                tt2 = lstdata.Items.Item(i).SubItems(1).Text.Trim ' 1 = must have key in the data file, 0 = must not have key, "." = free
                If tt2 = "" Then
                    tt2 = "."
                End If
                ' Backslashes become forward slashes in the stored paths; the REC branch below
                ' builds its .txt name from this converted path.
                tt1 = tt1.Replace("\", "/")

                Dim fe As String = fname2extension(tt1).ToString.ToUpper
                Dim tstr As String = ""
                ' A REC file is first converted to a tab-delimited .txt file beside it, and that
                ' new file then takes its place in every list.
                If fe = "REC" Then
                    Dim fns As Object = fname2pname(tt1) & ".txt"
                    If rec2dat(tt1, fns) Then
                        MsgBox(tt1 & " was converted to: " & fns & " (tab delimited)")
                        tt1 = fns
                    Else
                        MsgBox(tt1 & " could not be converted to text file!")
                        Exit Sub
                    End If
                End If
                If dtname = "" Then
                    dtname = tt1
                Else
                    dtname = dtname & "|" & tt1
                End If
                dtlist = dtlist & tt2

                ' Known binary formats take their format code from the extension. Every other file
                ' goes through getDLM, which also checks that the ID column exists, so getDLM
                ' returns an empty string for a text file without the ID and the save stops.
                If fe = "EPD" Then
                    tstr = "EPD"
                ElseIf fe = "REC" Then
                    tstr = "TAB"
                ElseIf fe = "RDATA" Then
                    tstr = "RDATA"
                ElseIf fe = "SAV" Then
                    tstr = "SAV"
                ElseIf fe = "SAS7BDAT" Then
                    tstr = "SAS7BDAT"
                ElseIf fe = "XPT" Then
                    tstr = "XPT"
                Else
                    tstr = getDLM(tt1, idvname) ' add id to check file dlm
                End If

                If tstr.Trim = "" Then
                    MsgBox("Could not read: " & tt1)
                    Exit Sub
                End If
                If ssdFmt = "" Then
                    ssdFmt = tstr
                Else
                    ssdFmt = ssdFmt & " " & tstr
                End If
            End If
        Next

        Dim ssdfname As Object = fname2name(txtoutdata.Text)
        ' In append mode the per-file codes built above are thrown away and replaced by a single T
        ' or F flag.
        If app = 1 Then
            If chkcommonvar.Checked = True Then
                dtlist = "T"
            Else
                dtlist = "F"
            End If
        End If

        Dim str(5), str1(5) As String
        str(0) = "othdata"
        str1(0) = dtname
        str(1) = "id"
        str1(1) = idvname
        str(2) = "set"
        str1(2) = dtlist
        str(3) = "outfile"
        str1(3) = ssdfname
        str(4) = "idcompress"
        str1(4) = 1
        If chkidcompress.Checked = False Then
            str1(4) = 0
        End If

        str(5) = "othfmt"
        str1(5) = ssdFmt
        ' Values and keys are joined with Chr(0) in the same index order, so position k of
        ' strtdparm names position k of strtdvset. wrtCode4theDtmgNumber runs only when saveDtmg
        ' returns true.
        strtdvset = Join(str1, Chr(0))
        strtdparm = Join(str, Chr(0))
        If saveDtmg(ssdfname) Then
            MainFrame.wrtCode4theDtmgNumber(thisDtmgNumber)
        End If
    End Sub

    Private Sub lstdata_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstdata.SelectedIndexChanged
        ' tlp flips on every selection change, so the full path is shown on one change and hidden
        ' on the next.
        If tlp = 0 AndAlso lstdata.SelectedItems.Count > 0 Then
            ToolTip1.Show(lstdata.SelectedItems(0).SubItems(0).Text, lstdata)
            tlp = 1
        Else
            ToolTip1.Hide(lstdata)
            tlp = 0
        End If
    End Sub

    Private Sub btndeldata_Click(sender As Object, e As EventArgs) Handles btndeldata.Click
        If lstdata.SelectedItems.Count = 1 AndAlso lstdata.SelectedIndices(0) <> 0 Then
            lstdata.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub btnchgoutput_Click(sender As Object, e As EventArgs) Handles btnchgoutput.Click
        If app = 1 Or lstdata.SelectedItems.Count <> 1 Then
            Exit Sub
        End If

        ' Each click moves the code one step through the cycle "." to 1 to 0 to "." ; any other
        ' value goes to 1.
        If lstdata.SelectedItems(0).SubItems(1).Text = "0" Then
            setoutid2m()
        ElseIf lstdata.SelectedItems(0).SubItems(1).Text = "1" Then
            setoutid20()
        Else
            setoutid21()
        End If

    End Sub

    Private Sub txtoutdata_TextChanged(sender As Object, e As EventArgs) Handles txtoutdata.TextChanged
        ' Normalising only when the box lacks focus leaves typed text alone while the user edits,
        ' but fixes names set from code, such as those in loadform.
        If Not txtoutdata.Focused Then
            txtoutdata.Text = str2ssdname(fname2name(txtoutdata.Text.Trim), "D")
        End If
    End Sub

    Private Sub btnaboutme_Click(sender As Object, e As EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

    ''' <summary>
    ''' Returns a code for a text file's layout: TAB, CSV or TXT, with an optional suffix 1 or 2, or
    ''' CSV1, CSV2, TXT1 or TXT2. A suffix ".n" is added when n blank lines come before the header,
    ''' and an empty string means the layout is not recognised or the ID column is missing.
    ''' </summary>
    Public Function getDLM(ByVal ifile As String, Optional ByVal idvname4chk As String = "") As String
        ' updates on 4.1: if idvname4chk is specified, will scan the columns and see if idvname4chk appeared as 
        '                 a header name; if idvname4chk did not appear as a header name, then will ... 
        '                 MsgBox("XXX does not have ID variable: XXX").
        If Not IO.File.Exists(ifile) Then
            getDLM = ""
            Exit Function
        End If
        Dim fread As New IO.StreamReader(ifile, System.Text.Encoding.GetEncoding(rencode))
        Dim line(10), dlm, rr As String
        Dim nhead, ncnt, ntot, ncnt1, nqt1, nqt2 As Integer
        rr = Trim(fread.ReadLine)
        nhead = 0
        ' Leading blank lines are skipped and counted in nhead; the first non-blank line is
        ' treated as the header.
        Do While rr = "" And fread.Peek <> -1
            nhead = nhead + 1
            rr = Trim(fread.ReadLine)
        Loop
        ncnt = 1
        dlm = ""
        ntot = 0
        ncnt1 = 1
        nqt1 = 0
        nqt2 = 0
        line(1) = rr
        ' Up to ten lines in total are sampled into line(1) to line(ncnt). nqt2 and nqt1 record
        ' whether a double or single quote appears in the lines checked.
        Do While fread.Peek <> -1 And ncnt < 10
            If InStr(line(ncnt), Chr(34), vbTextCompare) > 0 Then nqt2 = 1
            If InStr(line(ncnt), Chr(39), vbTextCompare) > 0 Then nqt1 = 1
            ncnt = ncnt + 1
            line(ncnt) = fread.ReadLine
        Loop
        fread.Close()
        ' The delimiter is chosen from the header only, in the order tab, comma, space. A header
        ' containing none of them is rejected.
        If InStr(line(1), Chr(9)) <> 0 Then
            dlm = Chr(9)
        ElseIf InStr(line(1), Chr(44)) <> 0 Then
            dlm = Chr(44)
        ElseIf InStr(line(1), Chr(32)) <> 0 Then
            dlm = Chr(32)
        Else
            getDLM = ""
            Exit Function
        End If
        ' The layout counts as consistent when every sampled line splits into as many fields as
        ' the header. Otherwise tab gives up, while comma and space are swapped and tested again.
        Dim dh1 As Integer = 0
        ntot = UBound(Split(line(1), dlm))
        For i = 2 To ncnt
            ncnt1 = UBound(Split(line(i), dlm))
            If ntot <> ncnt1 Then dh1 = 1
        Next
        If dh1 = 1 Then
            If dlm = Chr(9) Then
                getDLM = ""
                Exit Function
            ElseIf dlm = Chr(44) Then
                dlm = Chr(32)
                dh1 = 0
                ntot = UBound(Split(line(1), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(line(i), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
            ElseIf dlm = Chr(32) Then
                dlm = Chr(44)
                dh1 = 0
                ntot = UBound(Split(line(1), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(line(i), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
            End If
        End If
        ' If the field counts still differ, quoted separators are tried. A quote-comma-quote pair
        ' (after ", " inside quotes is reduced to ",") gives CSV2, and quote-space-quote gives
        ' TXT2. Single quotes are tried the same way for CSV1 and TXT1. If none of these fit, the
        ' plain code for the last delimiter tried is used.
        If dh1 = 1 Then
            If nqt1 = 0 And nqt2 = 0 Then getDLM = "" : Exit Function
            If nqt2 = 1 Then
                dlm = Chr(34) & "," & Chr(34)
                dh1 = 0
                ntot = UBound(Split(Replace(line(1), Chr(34) & ", " & Chr(34), dlm), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(Replace(line(i), Chr(34) & ", " & Chr(34), dlm), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
                If dh1 = 0 Then getDLM = "CSV2" : Exit Function
                dlm = Chr(34) & Chr(32) & Chr(34)
                dh1 = 0
                ntot = UBound(Split(line(1), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(line(i), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
                If dh1 = 0 Then getDLM = "TXT2" : Exit Function
            End If
            If nqt1 = 1 Then
                dlm = Chr(39) & "," & Chr(39)
                dh1 = 0
                ntot = UBound(Split(Replace(line(1), Chr(39) & ", " & Chr(39), dlm), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(Replace(line(i), Chr(39) & ", " & Chr(39), dlm), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
                If dh1 = 0 Then getDLM = "CSV1" : Exit Function
                dlm = Chr(39) & Chr(32) & Chr(39)
                dh1 = 0
                ntot = UBound(Split(line(1), dlm))
                For i = 2 To ncnt
                    ncnt1 = UBound(Split(line(i), dlm))
                    If ntot <> ncnt1 Then dh1 = 1
                Next i
                If dh1 = 0 Then getDLM = "TXT1" : Exit Function
            End If
        End If

        Dim retstr As String = ""
        If dlm = Chr(9) Then retstr = "TAB"
        If dlm = Chr(44) Then retstr = "CSV"
        If dlm = Chr(32) Then retstr = "TXT"
        ' The quote suffix is kept only when every header field is quoted, that is two quotes per
        ' field. For example, 'a','b','c' has ntot = 2 and 6 quotes = 2*2+2, so the code is CSV1.
        If nqt1 = 1 Then
            ntot = UBound(Split(line(1), dlm))
            If Len(line(1)) - Len(Replace(line(1), Chr(39), "")) <> (2 * ntot + 2) Then nqt1 = 0
        End If
        If nqt2 = 1 Then
            ntot = UBound(Split(line(1), dlm))
            If Len(line(1)) - Len(Replace(line(1), Chr(34), "")) <> (2 * ntot + 2) Then nqt2 = 0
        End If
        If nqt1 = 1 And retstr > "" Then retstr = retstr & "1"
        If nqt2 = 1 And retstr > "" Then retstr = retstr & "2"
        ' For example, a comma file with quoted fields and three blank lines before the header
        ' returns "CSV2.3".
        If nhead > 0 Then
            retstr = retstr & "." & nhead
        End If
        ' The ID check strips both kinds of quote from the header, splits it on the chosen
        ' delimiter, and compares names without regard to case.
        If idvname4chk > " " Then
            Dim idv As String = Replace(line(1), Chr(39), "")
            idv = Replace(idv, Chr(34), "")
            Dim vnsa() As String = Split(idv, dlm)
            Dim chk1 As Integer = 0
            For ib As Integer = 0 To UBound(vnsa)
                If StrComp(idvname4chk, vnsa(ib), vbTextCompare) = 0 Then
                    chk1 = 1
                    Exit For
                End If
            Next ib
            If chk1 = 0 Then
                MsgBox(ifile & " does not have ID variable: " & idvname4chk)
                retstr = ""
            End If
        End If
        getDLM = retstr
    End Function
End Class
