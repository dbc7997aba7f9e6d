' Shows the project's variables in a ListView, one row per record in a0.vtxt, where each record is
' a Chr(0)-separated string: name, category count (0 for continuous), tab-separated code values,
' formula or source, label, and tab-separated code labels. Rows whose number column is blank are
' code rows, and they belong to the nearest variable row above them. Almost every method depends
' on that layout. Shared counters keep the view consistent: sltrows counts rows marked "S",
' nhideRows and hideVars record hidden variable numbers for unHideAllVars, and nVarCodeShow tracks
' how many variables have their codes expanded. Menus and mouse handlers route to hiding,
' deleting, deriving, importing, reordering and sending variables to analysis lists.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Text
Public Class viewVariables
    Inherits ListView
    ''' <summary>
    ''' Number of entries stored in hideVars, counted from index 1 upward; unHideAllVars reads them
    ''' back from this index down to 1.
    ''' </summary>
    Public nhideRows As Integer = 0
    Public AllCodeShown As Boolean = False
    ''' <summary>
    ''' How many variables currently have code rows expanded; showHideAllCCode collapses when this
    ''' is above zero and expands otherwise.
    ''' </summary>
    Public nVarCodeShow As Integer = 0
    ''' <summary>
    ''' Variable numbers, as text, of rows taken out of view; the array is sized 200 beyond a0.nnv
    ''' as it stood when the control was built.
    ''' </summary>
    Private hideVars(a0.nnv + 200) As String
    ''' <summary>
    ''' Index of the last clicked column header, kept so that sortcolumn and hidecolumn can act
    ''' after the header menu closes.
    ''' </summary>
    Private sltcolumn As Integer = 0
    ''' <summary>
    ''' Count of rows whose first column reads "S"; selection handlers keep it in step by hand.
    ''' </summary>
    Public sltrows As Integer
    ''' <summary>
    ''' Builds five columns: mark, variable number, name, label, and a zero-width type column
    ''' holding record field 1, which getVtypeShown and the double-click handler read.
    ''' </summary>
    Sub New()
        Me.View = View.Details
        Me.FullRowSelect = True
        Me.AllowColumnReorder = True
        Me.GridLines = True
        Me.Dock = DockStyle.Fill
        Me.MultiSelect = True
        Me.AllowDrop = True
        Me.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Scrollable = True
        ' The label column is as wide as the main frame's right split panel; unhidecolumn restores
        ' that same width.
        Dim cv As Integer = MainFrame.SplitContainer1.Panel2.Width
        With Me.Columns
            .Add("选取", 40, HorizontalAlignment.Left)
            .Add("# ", 40, HorizontalAlignment.Right)
            .Add("变量名", 100, HorizontalAlignment.Left)
            .Add("注解", CType(cv, Integer), HorizontalAlignment.Left)
            .Add("类型", 0, HorizontalAlignment.Left)
        End With
        CType(Me.Columns.Item(1), ColumnHeader).Tag = "Numeric"
        nhideRows = 0
        sltrows = 0
        AllCodeShown = False
        nVarCodeShow = 0
    End Sub
    ''' <summary>
    ''' Rebuilds the list from every non-empty record 1..a0.nnv. A number is marked "S" when it
    ''' appears as a whole word in a0.sltvars. Padding both sides with spaces stops partial matches:
    ''' with sltvars "3 12", vv is " 3 12 ", so searching " 1 " fails while " 12 " matches.
    ''' </summary>
    Public Sub getAllVariables()
        Me.Items.Clear()
        sltrows = 0
        Dim rcds() As String
        Dim yes As String
        Dim vv As String = " " + a0.sltvars + " "
        For i As Integer = 1 To a0.nnv
            If InStr(1, vv, " " + CStr(i) + " ", CompareMethod.Text) > 0 Then
                yes = "S"
                sltrows = sltrows + 1
            Else
                yes = " "
            End If
            If a0.vtxt(i) > "" Then
                Dim LstItm1 As New ListViewItem(yes)
                LstItm1.SubItems.Add(CStr(i))
                ' Field 0 is the name, field 1 the type value and field 4 the label, so the record
                ' needs at least five fields. A blank label falls back to the name.
                rcds = Split(a0.vtxt(i), Chr(0))
                LstItm1.SubItems.Add(rcds(0))
                If rcds(4).Trim() = "" Then rcds(4) = rcds(0)
                LstItm1.SubItems.Add(rcds(4))
                LstItm1.SubItems.Add(rcds(1).ToString)
                Me.Items.Add(LstItm1)
            End If
        Next
        ' The full list leaves nothing hidden, so the hidden count is reset while hideVars keeps
        ' its old contents.
        nhideRows = 0
    End Sub
    ''' <summary>
    ''' Shows only the variables listed in a0.sltvars, in listed order and all marked, or every
    ''' variable when the selection is blank. s1 starts as ".1.2.….nnv.", and each shown number is
    ''' cut out of it, so what is left lists the numbers that are not shown; those go into hideVars.
    ''' </summary>
    Public Sub initialOpenVariables1()
        Dim s1 As String = ""
        For i As Integer = 1 To a0.nnv
            s1 = s1 + "." + CStr(i)
        Next
        s1 = s1 + "."
        If Trim(a0.sltvars) = "" Then
            getAllVariables()
            nhideRows = 0
            Exit Sub
        End If
        Me.Items.Clear()
        Dim rcds() As String
        Dim smg() As String = Split(a0.sltvars, " ")
        sltrows = 0
        Dim yes As String
        Dim hs() As String
        For k As Integer = 0 To UBound(smg)
            ' Example with nnv 4 and sltvars "2 4": s1 goes ".1.2.3.4." then ".1.3.4." then
            ' ".1.3.", which leaves 1 and 3 as hidden.
            s1 = Replace(s1, "." + smg(k) + ".", ".")
            ' Blank pieces from doubled spaces are skipped, and the string is compared numerically
            ' with a0.nnv, so numbers above it are ignored.
            If Trim(smg(k)) > "" AndAlso smg(k) <= a0.nnv Then
                If a0.vtxt(CType(smg(k), Integer)).Trim > "" Then
                    yes = "S"
                    sltrows = sltrows + 1
                    Dim LstItm As New ListViewItem(yes)
                    LstItm.SubItems.Add(smg(k))
                    rcds = Split(a0.vtxt(CType(smg(k), Integer)), Chr(0))
                    LstItm.SubItems.Add(rcds(0))
                    If rcds(4).Trim() = "" Then rcds(4) = rcds(0)
                    LstItm.SubItems.Add(rcds(4))
                    LstItm.SubItems.Add(rcds(1).ToString)
                    Me.Items.Add(LstItm)
                End If
            End If
        Next
        ' The hidden count is every variable number minus the rows shown here.
        nhideRows = a0.nnv - sltrows

        ' Because s1 starts with ".", hs(0) is empty and the numbers start at index 1, which
        ' matches how unHideAllVars reads hideVars. In the example, hs is "", "1", "3", "" with
        ' nhideRows 2, so unHideAllVars re-adds 3 and then 1.
        hs = Split(s1, ".")
        For k As Integer = 0 To UBound(hs)
            hideVars(k) = hs(k)
        Next

    End Sub
    ''' <summary>
    ''' Appends one row for record vnumber at the bottom, selects it, scrolls to it and sets
    ''' a0.vidx. Only records that split into exactly six fields are added. With adddst, the
    ''' distribution view is told about the variable and shows it. The row is marked "S" only when
    ''' some row is already marked, so an unmarked list stays unmarked.
    ''' </summary>
    Public Sub addNewVariable(vnumber As Integer, adddst As Boolean)
        If Trim(a0.vtxt(vnumber)) <> "" Then
            a0.vidx = vnumber
            Dim rcds() As String = Split(a0.vtxt(vnumber), Chr(0))
            If UBound(rcds) = 5 Then
                Dim LstItm As New ListViewItem(" ")
                LstItm.SubItems.Add(CStr(vnumber))
                LstItm.SubItems.Add(rcds(0))
                If rcds(4).Trim() = "" Then rcds(4) = rcds(0)
                LstItm.SubItems.Add(rcds(4))
                LstItm.SubItems.Add(rcds(1).ToString)
                If adddst Then
                    MainFrame.dstvw.addNewVarDist(vnumber)
                    MainFrame.dstvw.showSltVarDist(CStr(a0.vidx))
                    If sltrows > 0 Then
                        LstItm.SubItems(0).Text = "S"
                        sltrows = sltrows + 1
                    End If
                End If
                Me.Items.Add(LstItm)
                Me.Items.Item(Me.Items.Count - 1).Selected = True
                Me.Items.Item(Me.Items.Count - 1).EnsureVisible()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-adds hidden variables at the bottom in reverse order of hiding, unmarked and without
    ''' updating distributions. Records that deletion emptied fail addNewVariable's blank test, so
    ''' deleted new variables do not reappear.
    ''' </summary>
    Public Sub unHideAllVars()
        While nhideRows > 0
            addNewVariable(hideVars(nhideRows), False)
            nhideRows = nhideRows - 1
        End While
        nhideRows = 0
    End Sub
    Public Sub recode()
        var_recode.Show()
        var_recode.Focus()
    End Sub
    ''' <summary>
    ''' Works through the selected rows from last to first and skips code rows. After a
    ''' confirmation, it appends a continuous copy of each variable: fields 1 and 2 become "0", the
    ''' formula becomes "name.CONT&lt;-name" and the name gets ".CONT". For example, "age" yields
    ''' "age.CONT". The source record is left unchanged.
    ''' </summary>
    Public Sub set2cont()
        For i As Integer = SelectedItems.Count - 1 To 0 Step -1
            If SelectedItems(i).SubItems(1).Text.Trim > "" Then
                Dim vid As Integer
                vid = SelectedItems(i).SubItems(1).Text.Trim
                Dim sgg() As String = Split(a0.vtxt(vid), Chr(0))
                Dim vlbl As String = Replace(sgg(2), Chr(9), " ")
                ' The prompt lists the field 2 codes with tabs turned into spaces.
                If MsgBox(sgg(0) + " 有如下编码: " + vlbl + vbCrLf + "你要把它按连续性变量处理吗?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    sgg(1) = CStr(0)
                    sgg(2) = CStr(0)
                    sgg(3) = sgg(0) + ".CONT<-" + sgg(0)
                    sgg(0) = sgg(0) + ".CONT"
                    a0.nnv = a0.nnv + 1
                    a0.vtxt(a0.nnv) = Join(sgg, Chr(0))
                    ' Added with adddst True, so the distribution view learns of the new record
                    ' too.
                    MainFrame.varvw.addNewVariable(a0.nnv, True)
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Appends a categorical copy named "name.CATG" after a confirmation. It is first stored with
    ''' placeholder fields 1 and 2 ("21" and "-") so that it can be added and its distribution
    ''' computed by GetNewVarDist. The distinct values are then read from that distribution, and
    ''' fields 1 and 2 are rewritten with the count and the tab-joined values.
    ''' </summary>
    Public Sub set2catg()
        For i As Integer = SelectedItems.Count - 1 To 0 Step -1
            If SelectedItems(i).SubItems(1).Text.Trim > "" Then
                Dim vid As Integer
                vid = SelectedItems(i).SubItems(1).Text.Trim
                Dim sgg() As String = Split(a0.vtxt(vid), Chr(0))
                Dim vlbl As String = Replace(sgg(2), Chr(9), " ")
                If MsgBox(sgg(0) + "，你要把它按分类型变量处理吗?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    sgg(1) = CStr(21)
                    sgg(2) = "-"
                    sgg(3) = sgg(0) + ".CATG<-" + sgg(0)
                    sgg(0) = sgg(0) + ".CATG"
                    a0.nnv = a0.nnv + 1
                    a0.vtxt(a0.nnv) = Join(sgg, Chr(0))
                    MainFrame.varvw.addNewVariable(a0.nnv, True)
                    a0.GetNewVarDist()
                    Dim nVcatg As Integer = 0
                    Dim vcatgs As String = ""
                    Dim vcatg As String = ""
                    ' Each distribution line contributes the text before its last space. For
                    ' example, "3   15" gives "3". Lines containing "|" give nothing, and ".",
                    ' blanks and "NA" in any case are not counted as categories.
                    For k1 As Integer = a0.bgn(a0.nnv) + 2 To a0.edn(a0.nnv) - 1
                        Dim s1 As String = Trim(a0.vt(k1))
                        Dim s2 As String = Trim(Mid(s1, 1, InStrRev(s1, " ")))
                        s2 = Replace(s2, Chr(9), "")
                        If InStr(s2, "|") <= 0 Then
                            vcatg = s2
                        Else
                            vcatg = ""
                        End If
                        If vcatg <> "." And vcatg > "" And (UCase(vcatg) <> "NA") Then
                            nVcatg = nVcatg + 1
                            If nVcatg = 1 Then
                                vcatgs = vcatg
                            Else
                                vcatgs = vcatgs + Chr(9) + vcatg
                            End If
                        End If
                    Next k1
                    ' The new variable is already added at this point, so it is deleted again.
                    ' Leaving here also stops processing the remaining selected rows.
                    If nVcatg > 100 Then
                        MsgBox("超过100个分类, 不宜按分类变量处理")
                        ' The record is blanked before the row goes, so that the last row, which
                        ' addNewVariable just appended, cannot come back through unHideAllVars.
                        a0.vtxt(a0.nnv) = ""
                        Me.removeVarAndCode(Me.Items.Count - 1)
                        Exit Sub
                    End If
                    ' Final record: field 1 is the category count and field 2 the values joined by
                    ' tabs. The distribution view is then refreshed and focused on the new
                    ' variable.
                    sgg(1) = CStr(nVcatg)
                    sgg(2) = vcatgs
                    a0.vtxt(a0.nnv) = Join(sgg, Chr(0))
                    MainFrame.dstvw.showAllVarDist()
                    MainFrame.dstvw.showSltVarDist(CStr(a0.nnv))
                End If
            End If
        Next i
    End Sub
    Public Sub ftransform()
        var_ftransform.Show()
        var_ftransform.Focus()
    End Sub
    Public Sub categorize()
        var_categorize.Show()
        var_categorize.Focus()
    End Sub
    Public Sub valedit()
        var_edit.Show()
        var_edit.Focus()
    End Sub
    Public Sub derivenew()
        var_derive.Show()
        var_derive.Focus()
    End Sub
    ''' <summary>
    ''' Opens the label form for the first selected row. A variable row is passed by index. For a
    ''' code row, the method walks up to its variable row and passes that index plus the offset: a
    ''' variable at row 5 with its code at row 7 gives labelSltVcode(5, 2). At least one row must be
    ''' selected.
    ''' </summary>
    Public Sub labelvar()
        view_inputlabel.Show()
        view_inputlabel.Focus()
        Dim ip As Integer = SelectedIndices(0)
        Dim ipSltd As Integer = ip
        Dim tstr As String = Items(ip).SubItems(1).Text.Trim
        If Items(ip).SubItems(1).Text.Trim = "" Then
            While tstr = ""
                ip -= 1
                If ip < 0 Then Exit Sub
                tstr = Items(ip).SubItems(1).Text.Trim
            End While
            view_inputlabel.labelSltVcode(ip, ipSltd - ip)
        Else
            view_inputlabel.labelSltVidx(ipSltd)
        End If
    End Sub
    ''' <summary>
    ''' Removes the row at vidx and then every code row below it, up to the next variable row or the
    ''' end of the list. The index stays fixed because each removal shifts the next row into it.
    ''' </summary>
    Public Sub removeVarAndCode(vidx As Integer)
        Me.Items.RemoveAt(vidx)
        If vidx <> Items.Count Then
            Dim tstr As String = Me.Items(vidx).SubItems(1).Text.Trim
            While tstr = ""
                Me.Items.RemoveAt(vidx)
                If vidx = Items.Count Then Exit While
                tstr = Me.Items(vidx).SubItems(1).Text.Trim
            End While
        End If
    End Sub
    ''' <summary>
    ''' Case-insensitive whole-token search. Each match must be preceded by a character in chk1 and
    ''' followed by one in chk2, and wrapping the formula in "*" gives names at either end a
    ''' neighbour. Example: fml "bmi2=bmi*2" and vstr "bmi" give "*BMI2=BMI*2*". The match at
    ''' position 2 is followed by "2" and is rejected; the match at 7 sits between "=" and "*", so
    ''' the result is True.
    ''' </summary>
    Public Function chkvarinformula(ByVal fml As String, ByVal vstr As String) As Boolean

        Dim fmlstr, vst, vend As String
        Dim pst, ist, lng As Integer
        Dim txt1, txt2 As String
        fmlstr = "*" + UCase(fml) + "*"
        vst = UCase(Trim(vstr))
        pst = 1
        lng = Len(vst)
        txt1 = ""
        txt2 = ""
        ist = InStr(fmlstr, vst)
        chkvarinformula = False
        On Error Resume Next
        While ist > 0
            txt1 = Mid(fmlstr, ist - 1, 1)
            txt2 = Mid(fmlstr, ist + lng, 1)
            Dim chk1 As String = "/*+-( =><,^'" + Chr(34)
            Dim chk2 As String = "+-/*) =><^,'" + Chr(34)
            If (InStr(1, chk1, txt1) > 0) And (InStr(1, chk2, txt2) > 0) Then
                chkvarinformula = True
                Exit While
            Else
                ' The method stops when no text follows this match; otherwise it searches again
                ' from the end of the match.
                If ist + lng > Len(fmlstr) Then Exit While
                ist = InStr(ist + lng, fmlstr, vst)
            End If
        End While
    End Function
    ''' <summary>
    ''' Returns the name of the first record after chkvid whose formula field 3 contains chkvstr as
    ''' a token, or "" if there is none. The scan runs only when chkvid is a new variable (above
    ''' a0.nv) and below a0.nnv.
    ''' </summary>
    Public Function chkVarInNewVarFml(chkvid As Integer, chkvstr As String)
        Dim newvarname As String = ""
        If chkvid > a0.nv And chkvid < a0.nnv Then
            For j As Integer = chkvid + 1 To a0.nnv
                If a0.vtxt(j) > "" Then
                    Dim fml As String = Split(a0.vtxt(j), Chr(0))(3)
                    Dim vo As String = Split(a0.vtxt(j), Chr(0))(0)
                    If chkvarinformula(fml, chkvstr) Then
                        newvarname = vo
                        Exit For
                    End If
                End If
            Next
        End If
        Return newvarname
    End Function
    ''' <summary>
    ''' Handles the selected variable rows from last to first, so each removal affects only rows
    ''' whose indices were already used. Original variables (number ≤ a0.nv) are only hidden. A new
    ''' variable is deleted after confirmation unless another variable's formula uses it. Records
    ''' whose formula starts with "#varstat" or "#varprofile" and has more than five ";" parts go
    ''' through delvarstat as a group. Other records are blanked, pushed onto hideVars and removed.
    ''' </summary>
    Public Sub hideTheVar()
        For i As Integer = SelectedItems.Count - 1 To 0 Step -1
            If SelectedItems(i).SubItems(1).Text.Trim > "" Then
                Dim ip As Integer = SelectedIndices(i)
                Dim vid As Integer = SelectedItems(i).SubItems(1).Text.Trim
                Dim vn As String = SelectedItems(i).SubItems(2).Text.Trim
                Dim vn1 As String = ""
                If vid > a0.nv Then
                    If MsgBox("你要删除新变量: " + vn + " 吗?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        vn1 = chkVarInNewVarFml(vid, vn)
                        If vn1 = "" Then
                            Dim sst() As String = Split(Split(a0.vtxt(vid), Chr(0))(3), ";")
                            If (sst(0) = "#varstat" Or sst(0) = "#varprofile") And UBound(sst) > 4 Then
                                If MsgBox("如删除" + vn + "，还有其它新变量也将同时被删除，是否继续?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    delvarstat(vid)
                                End If
                            Else
                                a0.vtxt(vid) = ""
                                nhideRows += 1
                                hideVars(nhideRows) = vid
                                Me.removeVarAndCode(ip)
                            End If
                        Else
                            MsgBox("你不能删除 " + vn + " 因为它被用来创建另一个新变量 " + vn1)
                        End If
                    End If
                Else
                    nhideRows += 1
                    hideVars(nhideRows) = vid
                    Me.removeVarAndCode(ip)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes every record, from vid onward, whose first three ";" formula parts match vid's. It
    ''' refuses if another variable's formula uses any member of the group. Otherwise it blanks the
    ''' records, removes their rows, records them in hideVars, and deletes the file named by the
    ''' third part in a0.wkpath.
    ''' </summary>
    Public Sub delvarstat(vid As Integer)
        Dim sst() As String = Split(Split(a0.vtxt(vid), Chr(0))(3), ";")
        If UBound(sst) < 2 Then Exit Sub
        Dim ssthead As String = sst(0) + sst(1) + sst(2)
        Dim varstatfn As String = a0.wkpath + "\" + sst(2)
        Dim delVstr As String = " " + CStr(vid) + " "
        Dim suppdellist As String = ""
        For jv As Integer = vid + 1 To a0.nnv
            If a0.vtxt(jv).Trim > "" Then
                Dim sv() As String = Split(a0.vtxt(jv), Chr(0))
                Dim fmls() As String = Split(sv(3), ";")
                If UBound(fmls) >= 2 Then
                    If (fmls(0) + fmls(1) + fmls(2)) = ssthead Then
                        ' An empty result from chkVarInNewVarFml adds only a space, so the Trim
                        ' test below fails only when a real name was found.
                        suppdellist = suppdellist + " " & chkVarInNewVarFml(jv, sv(0))
                        delVstr = delVstr + CStr(jv) + " "
                    End If
                End If
            End If
        Next
        If Trim(suppdellist) > "" Then
            MsgBox("不能删除, 因为它被用来创建另一个新变量 " + suppdellist)
            Exit Sub
        End If
        ' Rows are walked bottom up so that removals never shift rows not yet visited. Each
        ' removed number is cut from delVstr, and the loop ends early once it is empty: for vid 40
        ' with members 41 and 42, it starts as " 40 41 42 ".
        For i As Integer = Items.Count - 1 To 0 Step -1
            Dim vstri As String = " " + Items.Item(i).SubItems(1).Text.Trim + " "
            If InStr(delVstr, vstri) > 0 Then
                a0.vtxt(Trim(vstri)) = ""
                nhideRows += 1
                hideVars(nhideRows) = Trim(vstri)
                removeVarAndCode(i)
                delVstr = delVstr.Replace(vstri, " ")
                If Trim(delVstr) = "" Then Exit For
            End If
        Next i
        If File.Exists(varstatfn) Then
            File.Delete(varstatfn)
        End If
    End Sub
    ''' <summary>
    ''' Points the main frame's shared open dialog at the working folder with an .ini filter. A
    ''' cancelled dialog leaves FileName empty, so nothing is imported.
    ''' </summary>
    Public Sub openderivedvars()

        MainFrame.OpenFileDialog1.FileName = ""
        MainFrame.OpenFileDialog1.InitialDirectory = a0.wkpath
        MainFrame.OpenFileDialog1.Filter = "Project .ini file |*.ini"
        MainFrame.OpenFileDialog1.ShowDialog()
        Dim inifname As String = MainFrame.OpenFileDialog1.FileName.ToString
        If inifname > "" Then importNewVariables(inifname)
    End Sub
    ''' <summary>
    ''' Reads a project .ini file in the rencode encoding, section by section. Matching records
    ''' replace existing variables, new-variable records are appended, and the table and chart
    ''' definitions are loaded. The main frame then reloads its data. With On Error Resume Next, a
    ''' bad conversion or a short file does not stop the method; it carries on at the next
    ''' statement.
    ''' </summary>
    Public Sub importNewVariables(iniFname As String)
        Dim l As String, nv As Integer
        Dim v() As String
        On Error Resume Next
        If Not File.Exists(iniFname) Then Exit Sub
        Dim sr As StreamReader = New StreamReader(iniFname, System.Text.Encoding.GetEncoding(rencode))
        l = sr.ReadLine()
        l = sr.ReadLine()
        l = sr.ReadLine() ' # of variables
        ' The third line gives the number of variable records that follow.
        nv = CType(l, Integer)
        For i As Integer = 1 To nv
            l = sr.ReadLine()
            v = Split(l, Chr(0))
            ' A record replaces the existing one only when its name maps to a number above 0, and
            ' never while a1_newproject.updatedata is set.
            Dim k As Object = varname2varid(v(0))
            If k > 0 And (Not a1_newproject.updatedata) Then
                a0.vtxt(k) = l
            End If
        Next i
        ' skip collect code information if any .
        l = sr.ReadLine()
        ' An optional block starts with a count of lines to skip. A non-numeric first field
        ' instead jumps straight to closing the file, and a blank line moves directly on to the
        ' data section.
        If Trim(l) > "" Then
            v = Split(l, Chr(0))
            If IsNumeric(v(0)) Then
                nv = CType(v(0), Integer)
                For i As Integer = 1 To nv
                    l = sr.ReadLine()
                Next
            Else
                GoTo 100
            End If
        End If
        ' import data information.
        l = sr.ReadLine()
        v = Split(l, Chr(0))
        If UBound(v) > 0 Then
            If (IsNumeric(v(0)) And IsNumeric(v(1))) Then
                ' The two numbers bracket the new-variable records. For example, "120", "125"
                ' means 5 records. The third field says whether they are added or only skipped.
                nv = CInt(v(1) - v(0))
                Dim nrcds As Integer = 0
                Dim overwrite As Boolean
                Dim noldvarnotimp As String = ""
                Dim overwriteinfo As String
                If UBound(v) > 1 Then
                    overwrite = CBool(v(2))
                Else
                    overwrite = False
                End If
                ' Records are appended through addNewVariable with distributions updated. Names
                ' that IsVNameExist finds are collected for the message instead.
                If overwrite Then
                    For i As Integer = 1 To nv
                        l = sr.ReadLine()
                        v = Split(l, Chr(0))
                        If Not IsVNameExist(v(0)) Then
                            a0.nnv = a0.nnv + 1
                            a0.vtxt(a0.nnv) = l
                            addNewVariable(a0.nnv, True)
                            nrcds = nrcds + 1
                        Else
                            noldvarnotimp += " " + v(0)
                        End If
                    Next
                Else
                    ' Without the flag, the records are still read so that the file position
                    ' reaches the following sections.
                    For i As Integer = 1 To nv
                        l = sr.ReadLine()
                    Next
                End If
                overwriteinfo = "无新变量/分析图表被引入"
                If nrcds > 0 Then overwriteinfo = CStr(nrcds) + " 变量被引入!"
                noldvarnotimp = Trim(noldvarnotimp)
                If noldvarnotimp > "" Then
                    overwriteinfo = overwriteinfo + vbCrLf + "下列变量已存在，没有再被引入: " + noldvarnotimp
                End If
                ' The summary message is suppressed during a data update.
                If Not a1_newproject.updatedata Then
                    MsgBox(overwriteinfo)
                End If
                ' Eleven lines are skipped, and the next line holds the table count and chart
                ' count, separated by a tab.
                For j As Integer = 1 To 11
                    l = sr.ReadLine()
                Next j
                v = Split(sr.ReadLine, Chr(9))
                a0.ntable = CType(v(0), Integer)
                a0.ndtmg = CType(v(1), Integer)
                ' Each table or chart takes three lines (title, parameters, variable set), stored
                ' from index 1.
                For i As Integer = 1 To a0.ntable
                    a0.strtbtitle(i) = sr.ReadLine()
                    a0.strtbparm(i) = sr.ReadLine()
                    a0.strtbvset(i) = sr.ReadLine()
                Next
                For i As Integer = 1 To a0.ndtmg
                    a0.strtdtitle(i) = sr.ReadLine()
                    a0.strtdparm(i) = sr.ReadLine()
                    a0.strtdvset(i) = sr.ReadLine()
                Next
            End If
        End If
100:
        sr.Close()
        MainFrame.mainframe_getdata()
    End Sub
    ''' <summary>
    ''' When rows are marked, every unmarked row is removed. Code rows have a blank mark, so all of
    ''' them go too, which is why the code counters reset. Removed variable rows are recorded in
    ''' hideVars. With nothing marked, the method only moves the tree selection from the first child
    ''' of node 1 to node 1 itself.
    ''' </summary>
    Public Sub showSltVars()
        If sltrows = 0 Then
            If MainFrame.trvw.SelectedNode Is MainFrame.trvw.Nodes(1).Nodes(0) Then
                MainFrame.trvw.SelectedNode = MainFrame.trvw.Nodes(1)
                Exit Sub
            End If
        Else
            For i As Integer = Items.Count - 1 To 0 Step -1
                If Items(i).SubItems(0).Text.Trim <> "S" Then
                    If Items(i).SubItems(1).Text.Trim > "" Then
                        nhideRows += 1
                        hideVars(nhideRows) = Items(i).SubItems(1).Text.Trim
                    End If
                    Items.RemoveAt(i)
                End If
            Next i
            nVarCodeShow = 0
            AllCodeShown = False
        End If
    End Sub
    ''' <summary>
    ''' Removes every code row, bottom up, and then scrolls back to the selection.
    ''' </summary>
    Public Sub dropAllCCode()
        For i As Integer = Items.Count - 1 To 0 Step -1
            If Items(i).SubItems(1).Text.Trim = "" Then Items.RemoveAt(i)
        Next
        AllCodeShown = False
        nVarCodeShow = 0
        If SelectedItems.Count > 0 Then SelectedItems(0).EnsureVisible()
    End Sub
    ''' <summary>
    ''' Acts only with one row selected. It removes the run of code rows that starts just below the
    ''' selected variable row. When a code row is selected, ip steps back one, so the removal starts
    ''' at that selected code row.
    ''' </summary>
    Public Sub dropVarCCode()
        If SelectedItems.Count = 1 Then
            Dim ip As Integer = SelectedIndices(0)
            Dim tstr As String = SelectedItems(0).SubItems(1).Text.Trim
            If tstr = "" Then
                ip -= 1
                If ip < 0 Then Exit Sub
                tstr = Items(ip).SubItems(1).Text.Trim
            End If
            Dim idx As Integer = ip + 1
            If idx < Items.Count Then
                tstr = Items(idx).SubItems(1).Text.Trim
                While tstr = ""
                    Items.RemoveAt(idx)
                    If idx >= Items.Count Then Exit Sub
                    tstr = Items(idx).SubItems(1).Text.Trim
                End While
            End If
            AllCodeShown = False
            nVarCodeShow -= 1
            If SelectedItems.Count > 0 Then
                SelectedItems(0).EnsureVisible()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles code rows under the single selected variable row. It expands only when field 1 is
    ''' above 0 and the next row is not already a code row. Each code row shows a field 2 value in
    ''' the name column and the matching field 5 entry in the label column, indented four spaces.
    ''' Inserting at ip+1 from last to first keeps the original order. If the codes are already
    ''' shown, dropVarCCode collapses them.
    ''' </summary>
    Public Sub showVarCCode()
        If SelectedItems.Count = 1 Then
            Dim ip As Integer = SelectedIndices(0)
            Dim hasCCode As Boolean = False
            If ip < Items.Count - 1 Then
                If Items(ip + 1).SubItems(1).Text.Trim = "" Then hasCCode = True
            End If
            Dim tstr As String = Items(ip).SubItems(1).Text.Trim
            If tstr <> "" Then
                Dim rcds() As String
                rcds = Split(a0.vtxt(CType(tstr, Integer)), Chr(0))
                If rcds(1) > 0 And (Not hasCCode) Then
                    Dim nsvs() As String = Split(rcds(2), Chr(9))
                    Dim ovs() As String = Split(rcds(5), Chr(9))
                    For j As Integer = UBound(nsvs) To 0 Step -1
                        Dim LstItm As New ListViewItem(" ")
                        LstItm.SubItems.Add(" ")
                        LstItm.SubItems.Add("    " + nsvs(j))
                        LstItm.SubItems.Add("    " + ovs(j))
                        LstItm.SubItems.Add("")
                        Me.Items.Insert(ip + 1, LstItm)
                    Next j
                    nVarCodeShow += 1
                ElseIf rcds(1) > 0 And hasCCode Then
                    dropVarCCode()
                End If
                If SelectedItems.Count > 0 Then
                    SelectedItems(0).EnsureVisible()
                End If
            End If
        End If
    End Sub
    Public Sub showHideAllCCode()
        If nVarCodeShow > 0 Then
            dropAllCCode()
        Else
            showAllCCode()
        End If
    End Sub
    ''' <summary>
    ''' Walks rows bottom up so that rows inserted below row i do not disturb rows still to visit.
    ''' At the end of each pass, hasCCode records whether row i is a code row, so on the next pass
    ''' it says whether the row below is one; variables already expanded are not expanded twice.
    ''' nVarCodeShow counts every variable that has categories.
    ''' </summary>
    Public Sub showAllCCode()
        Dim tstr As String
        Dim rcds(), nsvs(), ovs() As String
        Dim LstItm As ListViewItem
        Dim hasCCode As Boolean = False
        nVarCodeShow = 0
        For i As Integer = Me.Items.Count - 1 To 0 Step -1
            tstr = Items(i).SubItems(1).Text.Trim
            If tstr > "" Then
                rcds = Split(a0.vtxt(CType(tstr, Integer)), Chr(0))
                If rcds(1) > 0 Then nVarCodeShow += 1
                If rcds(1) > 0 And (Not hasCCode) Then
                    nsvs = Split(rcds(2), Chr(9))
                    ovs = Split(rcds(5), Chr(9))
                    For j As Integer = UBound(nsvs) To 0 Step -1
                        LstItm = New ListViewItem(" ")
                        LstItm.SubItems.Add(" ")
                        LstItm.SubItems.Add("    " + nsvs(j))
                        LstItm.SubItems.Add("    " + ovs(j))
                        LstItm.SubItems.Add("")
                        Me.Items.Insert(i + 1, LstItm)
                    Next j
                End If
            End If
            If Items(i).SubItems(1).Text.Trim = "" Then
                hasCCode = True
            Else
                hasCCode = False
            End If
        Next
        AllCodeShown = True
        If SelectedItems.Count > 0 Then
            SelectedItems(0).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Builds a derived record from varname. catg 0 gives a continuous copy with the suffix
    ''' "_cont". catg 2 to 5 use the var_categorize builders with the suffixes _D2, _T3, _Q4 and
    ''' _Q5. If a new variable with the same formula field already exists, its number is returned;
    ''' otherwise the record is appended and its new number returned.
    ''' </summary>
    Public Function chkaddnewvariable(varname As String, catg As Integer, varlbl As String)
        Dim vlab0 As String = ""
        Dim newvarname As String = ""
        Dim newvar As String = ""
        If catg = 0 Then
            newvarname = varname + "_cont"
            ' Six fields: name, "0", "0", formula "name_cont=varname;", the label plus a suffix,
            ' and " ". That is the exact field count addNewVariable requires.
            newvar = newvarname + Chr(0) + "0" + Chr(0) + "0" + Chr(0) + newvarname + "=" + varname + ";" + Chr(0) + varlbl + " 连续型" + Chr(0) + " "
        ElseIf catg = 2 Then
            newvarname = varname + "_D2"
            newvar = var_categorize.d2var(newvarname, vlab0, varname, varlbl)
        ElseIf catg = 3 Then
            newvarname = varname + "_T3"
            newvar = var_categorize.t3var(newvarname, vlab0, varname, varlbl)
        ElseIf catg = 4 Then
            newvarname = varname + "_Q4"
            newvar = var_categorize.q4var(newvarname, vlab0, varname, varlbl)
        ElseIf catg = 5 Then
            newvarname = varname + "_Q5"
            newvar = var_categorize.q5var(newvarname, vlab0, varname, varlbl)
        End If
        Dim nwvl() As String = Split(newvar, Chr(0))
        Dim vst() As String
        Dim dupvarid As Integer = 0
        ' Duplicates are looked for only among new variables, comparing field 3 without regard to
        ' case; blank records are skipped.
        For iv As Integer = a0.nv + 1 To a0.nnv
            vst = Split(a0.vtxt(iv), Chr(0))
            If a0.vtxt(iv) > "" AndAlso StrComp(nwvl(3), vst(3), vbTextCompare) = 0 Then
                dupvarid = iv
                Exit For
            End If
        Next
        If dupvarid = 0 Then
            a0.nnv = a0.nnv + 1
            a0.vtxt(a0.nnv) = newvar
            dupvarid = a0.nnv
            addNewVariable(dupvarid, True)
        End If
        Return dupvarid
    End Function
    ''' <summary>
    ''' Double-clicks on code rows are ignored. When a target list is active and named in
    ''' availctrls, the variable is added to it once, with extra columns that depend on the list's
    ''' role and the variable's type value. With no target list, a double-click right of the mark
    ''' column toggles code rows.
    ''' </summary>
    Private Sub lstvar_mouseDclick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        On Error Resume Next

        Dim ctrlnm As String
        Dim lstItem As ListViewItem
        Dim labl As String
        Dim xlab As String, ylab As String
        lstItem = Me.GetItemAt(e.X, e.Y)
        labl = lstItem.SubItems(2).Text.Trim

        If lstItem.SubItems(1).Text.Trim = "" Then
            Exit Sub
        End If
        If MainFrame.curLstObj IsNot Nothing Then
            If lstItem.SubItems(3).Text.Trim = "" Then lstItem.SubItems(3).Text = lstItem.SubItems(2).Text
            xlab = lstItem.SubItems(3).Text.Trim
            ' ylab is the hidden type column: 0 for continuous, otherwise the category count.
            ylab = lstItem.SubItems(4).Text.Trim
            ctrlnm = MainFrame.curLstObj.name
            Dim availctrls As String = "-lstyvar-lstxvar-lstcovf-lstcovp-lstadj1-lstadj2-lstadj3-lstsvar-"

            If InStr(1, availctrls, "-" + ctrlnm + "-", vbTextCompare) <= 0 Then Exit Sub

            Dim tstr As String = "*" + joinListViewVarName(MainFrame.curLstObj, 0, "*", False) + "*"
            ' Numbers are matched between "*" delimiters, so 1 does not match 12 in the target
            ' list.
            If InStr(tstr, "*" + lstItem.SubItems(1).Text.Trim + "*") > 0 Then Exit Sub

            Dim varusage1 As String = ""
            ' The last four characters, upper-cased, give the role: for example, "lstyvar" gives
            ' "YVAR" and "lstadj1" gives "ADJ1".
            If Len(ctrlnm) > 3 Then varusage1 = UCase(Mid(ctrlnm, Len(ctrlnm) - 3))
            ' A "$" as the first character of the source field marks a string variable. New
            ' variables (above a0.nv) are never treated as strings, and only the XVAR role may
            ' take a string variable, after confirmation.
            Dim vtype As String = Mid(Trim(Split(a0.vtxt(CType(lstItem.SubItems(1).Text.Trim, Integer)), Chr(0))(3)), 1, 1)
            If CDbl(lstItem.SubItems(1).Text.Trim) > a0.nv Then vtype = ""
            If vtype = "$" Then
                If varusage1 = "XVAR" Then
                    If MsgBox(lstItem.SubItems(2).Text + " 是字符型, 确定要使用它吗?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    MsgBox(lstItem.SubItems(2).Text + " 是字符型，需要转换成数字型才能分析！")
                    Exit Sub
                End If
            End If
            Dim lstItm2 As ListViewItem
            lstItm2 = New ListViewItem(lstItem.SubItems(1).Text)
            lstItm2.SubItems.Add(lstItem.SubItems(2).Text)
            lstItm2.SubItems.Add(xlab)
            lstItm2.SubItems.Add(ylab)
            Dim curObjNm As String = MainFrame.curFormObj.name.ToString.ToUpper
            ' For an outcome list on VAR_ADJUSTING, only types 0 and 2 are accepted, with
            ' predicted and residual names added. On a form showing chkcox: when cox is set, types
            ' 1 and 2 get Breslow and others are refused; when it is not, type 2 gets
            ' Binomial/Logit and other types Gaussian/Identity. Elsewhere, with ylstidx 2, types 3
            ' to 5 get Ordinal, 0 or above 5 Gaussian, and 1 nothing extra.
            If varusage1 = "YVAR" Then
                If curObjNm = "VAR_ADJUSTING" Then
                    If ylab <> 0 And ylab <> 2 Then Exit Sub
                    If ylab = "2" Then
                        lstItm2.SubItems.Add("0/1")
                    Else
                        lstItm2.SubItems.Add("continuous")
                    End If
                    lstItm2.SubItems.Add(labl + "_PRED")
                    lstItm2.SubItems.Add(labl + "_RESID")
                ElseIf MainFrame.curFormObj.chkcox.visible Then
                    If MainFrame.curFormObj.cox Then
                        If ylab = "2" Or ylab = "1" Then
                            lstItm2.SubItems.Add("Breslow")
                            lstItm2.SubItems.Add(" ")
                        Else
                            Exit Sub
                        End If
                    Else
                        If ylab <> "2" Then
                            lstItm2.SubItems.Add("Gaussian")
                            lstItm2.SubItems.Add("Identity")
                        Else
                            lstItm2.SubItems.Add("Binomial")
                            lstItm2.SubItems.Add("Logit")
                        End If
                    End If
                Else
                    If ylab <> "2" Then
                        If MainFrame.curFormObj.ylstidx = 2 Then
                            If ylab <= 5 And ylab > 2 Then
                                lstItm2.SubItems.Add("Ordinal")
                                lstItm2.SubItems.Add(" ")
                            End If
                            If ylab = 0 Or ylab > 5 Then
                                lstItm2.SubItems.Add("Gaussian")
                                lstItm2.SubItems.Add("Identity")
                            End If
                        Else
                            lstItm2.SubItems.Add("Gaussian")
                            lstItm2.SubItems.Add("Identity")
                        End If
                    Else
                        lstItm2.SubItems.Add("Binomial")
                        lstItm2.SubItems.Add("Logit")
                    End If
                End If
            ElseIf varusage1 = "SVAR" And (curObjNm = "WINPUT" Or curObjNm = "VAR_ADJUSTING") Then
                ' SVAR rows on WINPUT or VAR_ADJUSTING get "." as an extra column.
                lstItm2.SubItems.Add(".")
            End If
            MainFrame.curLstObj.items.add(lstItm2)
            MainFrame.curLstObj.items(MainFrame.curLstObj.items.count - 1).EnsureVisible()
        ElseIf e.X > Me.Columns(0).Width Then
            showVarCCode()
        End If
    End Sub
    ''' <summary>
    ''' Summarises the selected variable rows and skips code rows. It returns 0 when all are
    ''' continuous, 2 when all are categorical with identical field 2 code lists, 1 when they are
    ''' categorical with different lists, and -1 when types are mixed or nothing is selected.
    ''' Example: codes "1\t2" twice give 2; "1\t2" with "1\t2\t3" gives 1. It also sets a0.vvidx to
    ''' the numbers and a0.vidx to the last one.
    ''' </summary>
    Public Function getVtypeShown() As Integer
        Dim j As Integer = SelectedItems.Count
        Dim vty As Integer = -1
        Dim A1 As Integer
        Dim catg1 As String = ""
        a0.vvidx = ""
        For i As Integer = 0 To j - 1
            Dim vi As String = SelectedItems(i).SubItems(1).Text.ToString.Trim
            If vi <= "" Then Continue For
            a0.vvidx = Trim(a0.vvidx + " " + vi)
            a0.vidx = CInt(vi - 0)
            If SelectedItems(i).SubItems(4).Text.Trim = "0" Then
                A1 = 0
            Else
                A1 = 1
            End If
            If A1 = 1 Then
                Dim vtyp0() As String = Split(a0.vtxt(CType(vi, Integer)), Chr(0))
                Dim vtyp As String = vtyp0(2)
                If (vtyp = catg1 Or catg1 = "") Then
                    catg1 = vtyp
                Else
                    catg1 = "-"
                End If
            End If
            If A1 = vty Or vty = -1 Then
                vty = A1
            Else
                vty = 2
            End If
        Next
        If vty = 2 Then vty = -1
        If vty = 1 And catg1 <> "-" Then vty = 2
        Return vty
    End Function
    ''' <summary>
    ''' Builds the right-click menu from getVtypeShown. Recode appears only for 2. Continuous
    ''' conversion appears for 1 or 2, and categorize and categorical conversion for 0; transform
    ''' and edit appear in both cases. The code toggle needs a single categorical selection,
    ''' show-all needs hidden rows, and the distribution entry is left out when MainFrame.curNode is
    ''' 1.
    ''' </summary>
    Private Sub lstvar_mouseRclick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim contextmenu1 As New ContextMenuStrip
            Dim vtype As Integer = getVtypeShown
            contextmenu1.Items.Add("删除/隐藏", Nothing,
                Sub() hideTheVar())
            contextmenu1.Items.Add(New ToolStripSeparator)

            If SelectedIndices.Count = 1 Then
                If vtype >= 1 Then
                    contextmenu1.Items.Add("显示/隐藏编码", Nothing,
                        Sub() showVarCCode())
                End If
                contextmenu1.Items.Add("取值编码与注解", Nothing,
                    Sub() labelvar())
            End If
            If vtype >= 1 Then
                If vtype = 2 Then
                    contextmenu1.Items.Add("分类变量取值重编码", Nothing,
                        Sub() recode())
                End If
                contextmenu1.Items.Add("按连续型变量处理", Nothing,
                    Sub() set2cont())
                contextmenu1.Items.Add("函数转换", Nothing,
                    Sub() ftransform())
                contextmenu1.Items.Add("赋值错误更正", Nothing,
                    Sub() valedit())
            ElseIf vtype = 0 Then
                contextmenu1.Items.Add("连续性变量分组", Nothing,
                    Sub() categorize())
                contextmenu1.Items.Add("按分类型变量处理", Nothing,
                    Sub() set2catg())
                contextmenu1.Items.Add("函数转换", Nothing,
                    Sub() ftransform())
                contextmenu1.Items.Add("赋值错误更正", Nothing,
                    Sub() valedit())
            End If
            contextmenu1.Items.Add(New ToolStripSeparator)

            contextmenu1.Items.Add("复制变量清单", Nothing,
                Sub() copySltLstItemVname1())
            If nhideRows > 0 Then
                contextmenu1.Items.Add("显示所有变量", Nothing,
                Sub() unHideAllVars())
            End If
            contextmenu1.Items.Add("显示/隐藏所有编码", Nothing,
                Sub() showHideAllCCode())

            contextmenu1.Items.Add(New ToolStripSeparator)
            contextmenu1.Items.Add("创建新变量", Nothing,
                Sub() derivenew())
            contextmenu1.Items.Add("引入新变量", Nothing,
                Sub() openderivedvars())
            If MainFrame.curNode <> 1 Then
                contextmenu1.Items.Add("查看数据分布", Nothing,
                    Sub() viewdatadistribution())
            End If
            contextmenu1.Show(Cursor.Position, ToolStripDropDownDirection.Right)
        End If
    End Sub
    Public Sub viewdatadistribution()
        MainFrame.viewdstvw()
    End Sub
    ''' <summary>
    ''' Acts only with one row selected and ignores code rows. A click in the mark column toggles
    ''' "S" and adjusts sltrows; a click anywhere else shows that variable's distribution.
    ''' </summary>
    Private Sub lstvar_mouseclick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If SelectedIndices.Count = 1 Then
            Dim lstItem As ListViewItem
            lstItem = Me.GetItemAt(e.X, e.Y)
            lstItem.Selected = True
            Dim ip As Integer = Items.IndexOf(lstItem)
            Dim tstr As String = lstItem.SubItems(1).Text.ToString.Trim
            If tstr <> "" Then
                a0.vidx = CInt(tstr - 0)
                If e.X <= Me.Columns.Item(0).Width Then
                    ip = Items.IndexOf(lstItem)
                    If Items.Item(ip).SubItems(0).Text = "S" Then
                        Items.Item(ip).SubItems(0).Text = " "
                        sltrows = sltrows - 1
                    Else
                        Items.Item(ip).SubItems(0).Text = "S"
                        sltrows = sltrows + 1
                    End If
                Else
                    MainFrame.dstvw.showSltVarDist(tstr)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the first four columns count as visible, so the zero-width type column never affects
    ''' "hide" or "show all". The select-all and select-none entries appear on the mark column only
    ''' when they would change something.
    ''' </summary>
    Private Sub lvw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick
        sltcolumn = e.Column
        Dim contextmenu1 As New ContextMenuStrip
        If sltcolumn = 0 Then
            If sltrows < Items.Count Then contextmenu1.Items.Add("选择所有变量", Nothing,
                Sub() selectall())
            If sltrows > 0 Then contextmenu1.Items.Add("不选任何变量", Nothing,
                Sub() selectnone())
        End If
        contextmenu1.Items.Add("排序", Nothing,
            Sub() sortcolumn())
        Dim j As Integer = 0
        For i As Integer = 0 To 3
            If Me.Columns(i).Width > 0 Then j += 1
        Next i
        If j > 1 Then contextmenu1.Items.Add("隐藏本列", Nothing,
            Sub() hidecolumn())
        If j < 4 Then contextmenu1.Items.Add("显示所有列", Nothing,
            Sub() unhidecolumn())
        contextmenu1.Show(Cursor.Position, ToolStripDropDownDirection.Default)
    End Sub
    Private Sub sortcolumn()
        On Error Resume Next
        ' Code rows are removed first, since sorting would separate them from their variable rows.
        If nVarCodeShow > 0 Then dropAllCCode()
        Call SortMyListView(Me, sltcolumn, False, True, "")
        MainFrame.dstvw.showAllVarDist()
    End Sub
    Private Sub hidecolumn()
        Me.Columns(sltcolumn).Width = 0
    End Sub
    ''' <summary>
    ''' Restores the constructor's widths for the four visible columns; the type column stays at
    ''' zero.
    ''' </summary>
    Private Sub unhidecolumn()
        Dim pnlw As Integer = MainFrame.SplitContainer1.Panel2.Width
        Me.Columns(0).Width = 40
        Me.Columns(1).Width = 40
        Me.Columns(2).Width = 100
        Me.Columns(3).Width = pnlw
    End Sub
    ''' <summary>
    ''' Marks every row, code rows included, and sets sltrows to the full row count.
    ''' </summary>
    Private Sub selectall()
        For i As Integer = 0 To Items.Count - 1
            Items(i).SubItems(0).Text = "S"
        Next
        sltrows = Items.Count
    End Sub
    Private Sub selectnone()
        For i As Integer = 0 To Items.Count - 1
            Items(i).SubItems(0).Text = " "
        Next
        sltrows = 0
    End Sub
    ''' <summary>
    ''' Records the first selected row's index on the main frame, then starts a move drag carrying
    ''' the selected-item collection.
    ''' </summary>
    Private Sub listView1_drag(sender As Object, e As EventArgs) Handles Me.ItemDrag
        If SelectedItems.Count = 0 Then
            Exit Sub
        End If
        MainFrame.dragVarToTable = SelectedIndices(0)
        DoDragDrop(SelectedItems, DragDropEffects.Move)
    End Sub
    ''' <summary>
    ''' Only data in the ListView selected-item collection format gets the Move effect; other drags
    ''' show none.
    ''' </summary>
    Private Sub listView1_dragenter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        For i As Integer = 0 To e.Data.GetFormats.Length - 1
            If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
                e.Effect = DragDropEffects.Move
            End If
        Next
    End Sub
    ''' <summary>
    ''' Moves the selected rows to the drop point. Dropping on a code row does nothing. Dropping on
    ''' a variable row first removes that variable's code rows, and dropping on empty space appends
    ''' at the end. Each row is cloned, inserted, selected, and its original removed.
    ''' </summary>
    Private Sub listView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim point As Point = Me.PointToClient(New Point(e.X, e.Y))

        Dim dragToItem As ListViewItem = Me.GetItemAt(point.X, point.Y)

        Dim dropIndex As Integer
        If dragToItem Is Nothing Then
            dropIndex = Me.Items.Count
        Else
            dropIndex = dragToItem.Index
            If dragToItem.SubItems(1).Text.Trim = "" Then Exit Sub
            If dropIndex + 1 < Me.Items.Count Then
                Dim txt As String = Me.Items(dropIndex + 1).SubItems(1).Text.Trim
                While txt = ""
                    Me.Items.RemoveAt(dropIndex + 1)
                    If dropIndex + 1 >= Me.Items.Count Then Exit While
                    txt = Me.Items(dropIndex + 1).SubItems(1).Text.Trim
                End While
            End If
        End If

        ' The selection is copied because inserting, selecting and removing rows changes
        ' SelectedItems during the loop.
        Dim draggedItem(Me.SelectedItems.Count) As ListViewItem

        Dim i As Integer
        For i = 0 To Me.SelectedItems.Count - 1
            draggedItem(i) = Me.SelectedItems(i)
        Next

        For i = 0 To Me.SelectedItems.Count - 1
            Dim dragged As ListViewItem = draggedItem(i)
            Dim dropIndexReference As Integer = dropIndex
            ' Dropping a row onto itself stops moving the remaining rows.
            If dropIndexReference = dragged.Index Then
                Exit For
            ElseIf dragged.Index < dropIndexReference Then
                dropIndexReference += 1
            Else
                dropIndexReference = dropIndex + i
            End If

            If dropIndexReference > Me.Items.Count Then
                dropIndexReference = Me.Items.Count
            End If

            Dim insertedItem As ListViewItem = dragged.Clone
            Me.Items.Insert(dropIndexReference, insertedItem)

            insertedItem.Selected = True

            Me.Items.Remove(dragged)
        Next
    End Sub
    Public Sub varstat()
        d8_varstat.Show()
        d8_varstat.Focus()
    End Sub
    ''' <summary>
    ''' Reuses datastep\_fullview.xls when it was created no earlier than a0.ssdname and the user
    ''' answers No to the update prompt. Otherwise it writes an R script with wrtRDataSteps, appends
    ''' a write.table of LanveRenR to that path, runs it, and opens the viewer only if the file
    ''' exists and R returned 0.
    ''' </summary>
    Public Sub viewAllData()
        Dim tbfn As String = a0.wkpath + "\datastep\_fullview.xls"
        If File.Exists(tbfn) Then
            If File.GetCreationTime(tbfn) >= File.GetCreationTime(a0.ssdname) Then
                If MsgBox("数据更新过吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    dataview.Show()
                    dataview.Focus()
                    dataview.formload(tbfn, False, a0.ssdname)
                    Exit Sub
                End If
            End If
        End If
        If Not Directory.Exists(a0.wkpath + "\datastep") Then
            Directory.CreateDirectory(a0.wkpath + "\datastep")
        End If
        Dim rfn As String = a0.wkpath + "\datastep\_fullview.R"
        all_Rfunction.wrtRDataSteps("datastep", rfn, False, False, False, "0")
        Dim sw As StreamWriter = New StreamWriter(rfn, True, System.Text.Encoding.GetEncoding(rencode))
        ' The path uses forward slashes because backslashes inside an R string literal would be
        ' read as escapes.
        Dim tfn1 As String = tbfn.Replace("\", "/")
        sw.WriteLine("write.table(LanveRenR,file=""" + tfn1 + """,append=FALSE,quote=FALSE,sep='\t',row.names=FALSE)")
        sw.Close()
        Dim rcd As Object = MainFrame.runRprogram(rfn, False, "")
        If File.Exists(tbfn) And rcd = 0 Then
            dataview.Show()
            dataview.Focus()
            dataview.formload(tbfn, True, a0.ssdname)
        End If
    End Sub
    ''' <summary>
    ''' Copies the names of the selected variable rows to the clipboard, joined by commas, and
    ''' ignores clipboard errors.
    ''' </summary>
    Public Sub copySltLstItemVname1()
        On Error Resume Next
        Clipboard.Clear()
        Clipboard.SetText(joinSltVarName(2, ","))
    End Sub
    ''' <summary>
    ''' Joins column theCol of the selected rows with delim, skipping code rows, whose number column
    ''' is blank.
    ''' </summary>
    Public Function joinSltVarName(theCol As Integer, delim As String)
        Dim rtnstr As String = ""
        Dim jterm As String = ""
        Dim tmp As String = ""
        For i As Integer = 0 To SelectedItems.Count - 1
            tmp = SelectedItems(i).SubItems(1).Text.Trim
            jterm = SelectedItems(i).SubItems(theCol).Text.Trim
            If tmp > " " Then
                If rtnstr = "" Then
                    rtnstr = jterm
                Else
                    rtnstr = rtnstr + delim + jterm
                End If
            End If
        Next i
        Return Trim(rtnstr)
    End Function
End Class
