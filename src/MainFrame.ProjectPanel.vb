' Project-panel code for the main form: it edits and saves the project name, description and
' data-file folder, removes unlisted files and folders from the project workspace after asking,
' and builds the project website. writeMenuHTML is the main path: it writes a tab-delimited
' variable list, regenerates the data description page through R via createDataDstHTM, copies
' result files into the _website folder and writes a JavaScript menu into a template page. Project
' settings live in the shared a0 object, and saving goes through saveProject1 and
' a1_openproject.writemsd. New, open and exit prompt to save first only when a project is loaded
' and iniChanged reports changes.
Imports System.IO

Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    Private Sub cleanProject()
        On Error Resume Next
        ' Names are kept as "|name|" tokens, and InStr with vbTextCompare searches for "|" & name
        ' & "|", so only a whole, case-insensitive name matches: "|datastep|a|" matches "A" but
        ' not "dat".
        Dim strproj As String = "|datastep|" & a0.projname & "_website|" & a0.projname & "_wbtools|"
        Dim i As Integer
        Dim snames() As String
        ' On Error Resume Next lets a failed delete or lookup skip to the next item instead of
        ' stopping the cleanup.
        If a0.ndtmg > 0 And Directory.Exists(a0.wkpath & "\datastep") Then
            Dim strdatastep = "|"
            For i = 1 To a0.ndtmg
                ' Each title is split on vbNullChar, and field 1 holds the data-step name kept as
                ' a file name in the datastep folder.
                snames = Split(a0.strtdtitle(i), vbNullChar)
                strdatastep = strdatastep & snames(1) & "|"
            Next i
            Dim files() As String = Directory.GetFiles(a0.wkpath & "\datastep")
            For Each fname In files
                If InStr(strdatastep, "|" & fname2name(fname) & "|", vbTextCompare) <= 0 Then
                    Dim res = MsgBox("要删除 " & fname & "吗？", MsgBoxStyle.YesNoCancel)
                    If res = MsgBoxResult.Yes Then File.Delete(fname)
                    ' Cancel ends the whole cleanup, including the folder and root-file passes
                    ' below; No keeps only this file.
                    If res = MsgBoxResult.Cancel Then Exit Sub
                End If
            Next
        End If

        For i = 1 To a0.ntable
            snames = Split(a0.strtbtitle(i), vbNullChar)
            strproj = strproj & snames(1) & "|"
        Next i
        ' Besides datastep, _website and _wbtools, only folders named after a table (field 1 of
        ' strtbtitle) are kept; Directory.Delete with True removes a folder with all its contents.
        Dim dnames() As String = Directory.GetDirectories(a0.wkpath)
        For Each dname In dnames
            Dim dnn = fname2fname(dname)
            If InStr(strproj, "|" & dnn & "|", vbTextCompare) <= 0 Then
                Dim res = MsgBox("要删除目录 " & dnn & "吗？", MsgBoxStyle.YesNoCancel)
                If res = MsgBoxResult.Yes Then Directory.Delete(dname, True)
                If res = MsgBoxResult.Cancel Then Exit Sub
            End If
        Next
        Dim projfiles() As String = Directory.GetFiles(a0.wkpath)
        For Each fname In projfiles
            Dim fn = fname2name(fname)
            ' A root file is kept when its name equals dstname or ssdname or starts with projname
            ' (InStr returns 1); with projname "P", "P_menu.R" is kept and "old.R" is offered for
            ' deletion.
            If StrComp(fn, a0.dstname, vbTextCompare) <> 0 And
                StrComp(fn, a0.ssdname, vbTextCompare) <> 0 And
                InStr(1, fn, a0.projname, vbTextCompare) <> 1 Then
                Dim res = MsgBox("要删除 " & fname & "吗？", MsgBoxStyle.YesNoCancel)
                If res = MsgBoxResult.Yes Then File.Delete(fname)
                If res = MsgBoxResult.Cancel Then Exit Sub
            End If
        Next
        ' Reached only when no prompt was cancelled.
        txtview.Text = "清理项目文件目录已完成！"
    End Sub
    Private Sub btnSaveChange_Click(sender As Object, e As EventArgs) Handles btnSaveChange.Click
        If Not IsValidPName(txtprojname.Text.ToString) Then
            MsgBox("项目名称无效！")
            txtprojname.Text = a0.projname
            Exit Sub
        End If

        ' Name and description are stored before the data-folder check below, so when that check
        ' exits they are already in a0 but writemsd is not called and lblsaved stays hidden.
        a0.projname = txtprojname.Text.Trim
        trvw.Nodes(0).Text = a0.projname
        a0.projdesp = txtprojdesp.Text.Trim

        ' The folder is accepted only if it holds "<ssdname>.Rdata"; otherwise the text box goes
        ' back to the stored ssdpath.
        If Not File.Exists(txtssdpath.Text.Trim & "\" & a0.ssdname & ".Rdata") Then
            MsgBox(a0.ssdname & ".Rdata 数据文件未找到！" & txtssdpath.Text.Trim)
            txtssdpath.Text = a0.ssdpath
            Exit Sub
        End If

        a0.ssdpath = txtssdpath.Text.Trim
        ' lblsaved marks that the fields match what was last written; every TextChanged handler
        ' below hides it again.
        lblsaved.Visible = True
        a1_openproject.writemsd()
    End Sub
    Private Sub txtssdpath_dClick(sender As Object, e As EventArgs) Handles txtssdpath.DoubleClick
        ' FileName is cleared first so a cancelled dialog leaves it empty and the test below
        ' fails.
        a0.OpenFileDialog1.FileName = ""
        a0.OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        a0.OpenFileDialog1.ShowDialog()
        Dim fname As String = a0.OpenFileDialog1.FileName.ToString
        ' Only a file whose path contains "\<ssdname>.Rdata" (any case) is accepted, and only its
        ' folder is kept.
        If fname > "" AndAlso InStr(fname, "\" & a0.ssdname & ".Rdata", vbTextCompare) > 0 Then
            txtssdpath.Text = fname2path(fname)
        End If
    End Sub
    Private Sub txtssdpath_TextChanged(sender As Object, e As EventArgs) Handles txtssdpath.TextChanged
        lblsaved.Visible = False
    End Sub
    Private Sub txtprojdesp_TextChanged(sender As Object, e As EventArgs) Handles txtprojdesp.TextChanged
        lblsaved.Visible = False
    End Sub
    Private Sub txtprojname_TextChanged(sender As Object, e As EventArgs) Handles txtprojname.TextChanged
        lblsaved.Visible = False
    End Sub
    Private Sub btncleanproject_Click(sender As Object, e As EventArgs) Handles btncleanproject.Click
        Call cleanProject()
    End Sub

    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped; in the other order the backslash added
    ''' before each quote would be doubled too. Example: a"b\ becomes a\"b\\.
    ''' </summary>
    Private Function jsEsc(s As String) As String
        Return s.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34))
    End Function

    Sub writeMenuHTML()
        Dim htmpath = a0.wkpath & "\" & a0.projname & "_website\"
        On Error Resume Next
        Dim xlsName = htmpath & a0.projname & "_variables.xls"
        Dim vname, vvc As String
        ' Tab-separated text under an .xls name, in the rencode encoding; each variable gets a row
        ' with its name and label (fields 0 and 4), then, when field 1 is above zero, one row per
        ' code from field 2 paired with the meaning at the same position in field 5.
        Dim sw As StreamWriter = New StreamWriter(xlsName, False, System.Text.Encoding.GetEncoding(rencode))
        sw.WriteLine("变量名" & vbTab & "取值编码" & vbTab & "意义")
        For i = 1 To a0.nnv
            If a0.vtxt(i).Trim > "" Then
                Dim txt = Split(a0.vtxt(i), vbNullChar)
                sw.WriteLine(txt(0) & vbTab & vbTab & txt(4))
                If txt(1) > 0 Then
                    Dim vacs = Split(txt(2), vbTab), vals = Split(txt(5), vbTab)
                    For j = 0 To UBound(vacs)
                        sw.WriteLine(vbTab & vacs(j) & vbTab & vals(j))
                    Next
                End If
            End If
        Next
        sw.Close()
        ' The menu is built as JavaScript: [[group title, file, ...], [group title, file, ...],
        ' ...]; the first group is "数据" with the variable list, data description page, data-step
        ' listing and data-step outputs.
        Dim menu As String = "var projName=" & Chr(34) & jsEsc(a0.projname) & Chr(34) & ";"
        menu = menu & vbNewLine & "var projDesp = " & Chr(34) & jsEsc(a0.projdesp) & Chr(34) & ";"
        menu = menu & vbNewLine & "var menu=[[" & Chr(34) & "数据" & Chr(34) & "," & Chr(34) & jsEsc(a0.projname) & "_variables.xls" & Chr(34)
        ' createDataDstHTM deletes the old page before running R, so the File.Exists test below
        ' only adds the page when this run produced it.
        Call createDataDstHTM()
        xlsName = a0.wkpath & "\" & a0.projname & "_datadst.htm"
        If File.Exists(xlsName) Then
            menu = menu & "," & Chr(34) & a0.projname & "_datadst.htm" & Chr(34)
            File.Copy(xlsName, htmpath & a0.projname & "_datadst.htm", True)
        End If
        xlsName = a0.wkpath & "\datastep\" & a0.projname & "_datastep.lst"
        If File.Exists(xlsName) Then
            menu = menu & "," & Chr(34) & a0.projname & "_datastep.lst" & Chr(34)
            File.Copy(xlsName, htmpath & a0.projname & "_datastep.lst", True)
        End If
        If a0.ndtmg > 0 Then
            For i = 1 To a0.ndtmg
                Dim snames As String
                snames = Split(a0.strtdtitle(i), vbNullChar)(1).Trim
                Dim datafiles() As String = Directory.GetFiles(a0.wkpath & "\datastep", snames & "*.*")
                For Each fname In datafiles
                    vname = fname2fname(fname)
                    Dim fext = "." & fname2extension(vname) & "."
                    ' The extension is wrapped in dots and looked up in the dotted list, so only
                    ' whole extensions match; ".html." does not occur in this list, so .html files
                    ' are not added to the data group.
                    If InStr(1, ".htm.txt.R.xls.lst.png.", fext, vbTextCompare) > 0 Then
                        File.Copy(fname, htmpath & vname, True)
                        menu = menu & "," & Chr(34) & vname & Chr(34)
                    End If
                Next
            Next i
        End If
        menu = menu & "]"
        For i = 1 To a0.ntable
            Dim txt = Split(a0.strtbtitle(i), vbNullChar)
            Dim snames As String
            snames = txt(1).Trim
            ' Each table whose folder exists becomes its own group titled with field 0 of
            ' strtbtitle.
            If Directory.Exists(a0.wkpath & "\" & snames) Then
                vvc = ""
                Dim fg_html As Integer = 0
                Dim datafiles() As String = Directory.GetFiles(a0.wkpath & "\" & snames, snames & "*.*")
                For Each fname In datafiles
                    vname = fname2fname(fname)
                    Dim fext = "." & fname2extension(fname) & "."
                    If fext = ".html." Then fg_html = 1
                    If InStr(1, ".html.htm.txt.R.xls.lst.png.", fext, vbTextCompare) > 0 Then
                        If vvc = "" Then
                            vvc = vname
                        Else
                            ' .html and .htm files are put at the front of the list so they come
                            ' first in the group; other files keep folder order after them.
                            If fext = ".html." Or fext = ".htm." Then
                                vvc = vname & "," & vvc
                            Else
                                vvc = vvc & "," & vname
                            End If
                        End If
                        ' Every matching file is copied, including .png files that the menu may
                        ' leave out below.
                        File.Copy(fname, htmpath & vname, True)
                    End If
                Next
                If vvc > "" Then
                    menu = menu & ",[" & Chr(34) & txt(0).Trim & Chr(34)
                    Dim vns() As String = Split(vvc, ",")
                    For j = 0 To UBound(vns)
                        ' When the folder holds a .html file, .png files are left out of the menu
                        ' entries.
                        If fg_html = 1 Then
                            If fname2extension(vns(j)).ToString.ToUpper <> "PNG" Then
                                menu = menu & "," & Chr(34) & vns(j) & Chr(34)
                            End If
                        Else
                            menu = menu & "," & Chr(34) & vns(j) & Chr(34)
                        End If
                    Next
                    menu = menu & "]"
                End If
            End If
        Next
        ' Each subfolder of _wbtools becomes a group named after the folder, with the same
        ' ordering but no .png filtering.
        If Directory.Exists(a0.wkpath & "\" & a0.projname & "_wbtools") Then
            Dim dnames() As String = Directory.GetDirectories(a0.wkpath & "\" & a0.projname & "_wbtools")
            For Each dname In dnames
                Dim dnn = fname2fname(dname), cname = dnn.Trim
                vvc = ""
                Dim tfiles() As String = Directory.GetFiles(dname)
                For Each fname In tfiles
                    vname = fname2fname(fname)
                    Dim fext = "." & fname2extension(fname) & "."
                    If InStr(1, ".html.htm.txt.R.xls.lst.png.", fext, vbTextCompare) > 0 Then
                        If vvc = "" Then
                            vvc = vname
                        Else
                            If fext = ".html." Or fext = ".htm." Then
                                vvc = vname & "," & vvc
                            Else
                                vvc = vvc & "," & vname
                            End If
                        End If
                        File.Copy(fname, htmpath & vname, True)
                    End If
                Next
                If vvc > "" Then
                    menu = menu & ",[" & Chr(34) & cname & Chr(34)
                    Dim vns() As String = Split(vvc, ",")
                    For j = 0 To UBound(vns)
                        menu = menu & "," & Chr(34) & vns(j) & Chr(34)
                    Next
                    menu = menu & "]"
                End If
            Next
        End If
        ' Closes the outer array and the statement; the text replaces the "//XXXXXX" placeholder
        ' in the projMENU template, and the result is written as _MENU.htm in the website folder.
        menu = menu & "];"

        Dim menutxt = all_Rfunction.projMENU.DocumentText.ToString()
        menutxt = menutxt.Replace("//XXXXXX", menu)

        xlsName = a0.wkpath & "\" & a0.projname & "_website\_MENU.htm"
        Dim wtr As StreamWriter = New StreamWriter(xlsName, False, System.Text.Encoding.GetEncoding(rencode))
        wtr.WriteLine(menutxt)
        wtr.Close()
    End Sub
    Private Sub createDataDstHTM()
        Dim xlsName1 = a0.wkpath & "\" & a0.projname & "_datadst.R", fname = a0.wkpath & "\" & a0.projname & "_datadst.htm"
        ' Removing the old script and page first makes sure a page found afterwards comes from
        ' this run.
        If File.Exists(xlsName1) Then File.Delete(xlsName1)
        If File.Exists(fname) Then File.Delete(fname)

        all_Rfunction.wrtRDataSteps("", xlsName1, False, True, False, "0")
        Dim datadsp = "Data for Project " & a0.projname
        Dim txt = ""
        ' tmp.dsp is built as pairs: blank and workspace path, description and blank, today's date
        ' and the output page path; backslashes become forward slashes because a backslash starts
        ' an escape in an R string.
        txt = txt & vbNewLine & "tmp.dsp<-c(" & Chr(34) & " " & Chr(34) & "," & Chr(34) & a0.wkpath.Replace("\", "/") & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.dsp<-c(tmp.dsp," & Chr(34) & datadsp & Chr(34) & "," & Chr(34) & " " & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.dsp<-c(tmp.dsp," & Chr(34) & Format(Now(), "yyyy-MM-dd") & Chr(34) & "," & Chr(34) & fname.Replace("\", "/") & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.lbl<-vnamevlabel4html(LanveRenR,vname,vlabel)"
        txt = txt & vbNewLine & "DATADSTHTM(LanveRenR,tmp.dsp,tmp.lbl)"
        ' Opened for appending (True) so the text goes after what wrtRDataSteps wrote to the same
        ' file.
        Dim tws As StreamWriter = New StreamWriter(xlsName1, True, System.Text.Encoding.GetEncoding(rencode))
        tws.WriteLine(all_Rfunction.datadsthtm.Text)
        tws.WriteLine(txt)
        tws.Close()

        runRprogram(xlsName1, True, "")
    End Sub
    ''' <summary>
    ''' Uses the same script and page names as createDataDstHTM, and so deletes that page too;
    ''' labels are passed as cbind(vname,vlabel) rather than through vnamevlabel4html.
    ''' </summary>
    Private Sub createDatastepLST()
        If Not Directory.Exists(a0.wkpath & "\datastep") Then Directory.CreateDirectory(a0.wkpath & "\datastep")
        Dim xlsName1 = a0.wkpath & "\" & a0.projname & "_datadst.R", fname = a0.wkpath & "\" & a0.projname & "_datadst.htm"
        Dim xlsName2 = a0.wkpath & "\datastep\" & a0.projname & "_datastep.lst"
        If File.Exists(xlsName1) Then File.Delete(xlsName1)
        If File.Exists(fname) Then File.Delete(fname)

        all_Rfunction.wrtRDataSteps("", xlsName1, False, True, False, "0")
        Dim datadsp = "Data for Project " & a0.projname
        Dim txt = ""
        txt = txt & vbNewLine & "tmp.dsp<-c(" & Chr(34) & " " & Chr(34) & "," & Chr(34) & a0.wkpath.Replace("\", "/") & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.dsp<-c(tmp.dsp," & Chr(34) & datadsp & Chr(34) & "," & Chr(34) & " " & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.dsp<-c(tmp.dsp," & Chr(34) & Format(Now(), "yyyy-MM-dd") & Chr(34) & "," & Chr(34) & fname.Replace("\", "/") & Chr(34) & ")"
        txt = txt & vbNewLine & "tmp.lbl<-cbind(vname,vlabel)"
        txt = txt & vbNewLine & "DATADSTHTM(LanveRenR,tmp.dsp,tmp.lbl)"
        Dim tws As StreamWriter = New StreamWriter(xlsName1, True, System.Text.Encoding.GetEncoding(rencode))
        tws.WriteLine(all_Rfunction.datadsthtm.Text)
        tws.WriteLine(txt)
        tws.Close()

        runRprogram(xlsName1, True, "")
        ' The listing is shown only if the R run left it in the datastep folder.
        If File.Exists(xlsName2) Then viewtxtfile(xlsName2)
    End Sub
    ''' <summary>
    ''' Shows the existing page without rebuilding it; updateDataDstHTM runs R first.
    ''' </summary>
    Private Sub viewDataDstHTM()
        webshow.Show()
        webshow.WebBrowser1.Navigate(a0.wkpath & "\" & a0.projname & "_datadst.htm")
    End Sub
    Private Sub updateDataDstHTM()
        Call createDataDstHTM()
        webshow.Show()
        webshow.WebBrowser1.Navigate(a0.wkpath & "\" & a0.projname & "_datadst.htm")
    End Sub

    Sub newproject()
        ' Yes saves then continues, No continues without saving, Cancel stops; no prompt when
        ' nothing is open or nothing changed.
        If Not openBlank Then
            If iniChanged() Then
                Dim res = MsgBox("你要保存当前分析项目吗？", MsgBoxStyle.YesNoCancel, "创建新项目")
                If res = MsgBoxResult.Yes Then saveProject1(False)
                If res = MsgBoxResult.Cancel Then Exit Sub
            End If
        End If
        a1_newproject.Show()
        a1_newproject.Focus()
    End Sub
    Sub openproject()
        Dim at
        If Not openBlank Then
            If iniChanged() Then
                at = MsgBox("你要保存当前分析项目吗？", MsgBoxStyle.YesNoCancel, "打开新项目")
                If at = MsgBoxResult.Yes Then saveProject1(False)
                If at = MsgBoxResult.Cancel Then Exit Sub
            End If
        End If
        a1_openproject.Show()
        a1_openproject.Focus()
        ' formload(0) is called after Show, on the form already shown.
        a1_openproject.formload(0)
    End Sub
    Sub importini()
        Call varvw.openderivedvars()
    End Sub
    Sub importvlbl()
        OpenFileDialog1.FileName = ""
        Dim strfilter As String = "Tab delimited text file(*.csv,*.txt,*.xls,*.xlsx)" & "|*.xls;*.xlsx;*.csv;*.txt"
        OpenFileDialog1.Filter = strfilter
        OpenFileDialog1.ShowDialog()
        Dim fname As String = OpenFileDialog1.FileName.ToString
        ' A cancelled dialog leaves FileName empty, so readvlbl is then not called.
        If fname <> "" Then readvlbl(fname)
        Exit Sub
    End Sub
    Sub saveproject()
        ' The result of iniChanged is passed on to saveProject1, and writemsd runs whether or not
        ' anything changed.
        If iniChanged() Then
            Call saveProject1(True)
        Else
            Call saveProject1(False)
        End If
        a1_openproject.writemsd()
        Exit Sub
    End Sub
    Sub exitproject()
        If Not openBlank Then
            If iniChanged() Then
                Dim res As Integer = MsgBox("你要保存当前分析项目吗？", MsgBoxStyle.YesNoCancel, "退出")
                If res = MsgBoxResult.Yes Then saveProject1(False)
                If res = MsgBoxResult.Cancel Then Exit Sub
            End If
        End If
        Dim msg As String
        ' After the save prompt the logout request is sent by navigating the a0.wblogin browser,
        ' with the table name a0.tabl in the query.
        msg = a0.wb3w & "?p=logout&dd=" & transEmailPassword(ssid, 31) & "&tbl=" & a0.tabl
        a0.wblogin.Navigate(msg)
    End Sub

    Private Sub menuVariable_dropDownOpening(sender As Object, e As EventArgs) Handles menuVariable.DropDownOpening
        Dim iany As Integer
        ' All items start disabled, so each item stays off unless a case below enables it; items 8
        ' and 13 are never enabled here.
        For i = 0 To Me.menuVariable.DropDownItems.Count - 1
            Me.menuVariable.DropDownItems(i).Enabled = False
        Next
        ' getVtypeShown picks the set: 1 or more enables 0, 1, 3, 11 and 12, and 2 also adds item
        ' 2; 0 enables 4 to 7 plus 11 and 12; a negative value enables none of these.
        iany = Me.varvw.getVtypeShown()
        If iany >= 1 Then
            Me.menuVariable.DropDownItems(0).Enabled = True
            Me.menuVariable.DropDownItems(1).Enabled = True
            If iany = 2 Then
                Me.menuVariable.DropDownItems(2).Enabled = True
            End If
            Me.menuVariable.DropDownItems(3).Enabled = True
            Me.menuVariable.DropDownItems(11).Enabled = True

            Me.menuVariable.DropDownItems(12).Enabled = True
        Else
            If iany = 0 Then
                Me.menuVariable.DropDownItems(4).Enabled = True
                Me.menuVariable.DropDownItems(5).Enabled = True
                Me.menuVariable.DropDownItems(6).Enabled = True
                Me.menuVariable.DropDownItems(7).Enabled = True

                Me.menuVariable.DropDownItems(11).Enabled = True
                Me.menuVariable.DropDownItems(12).Enabled = True
            End If
        End If


        ' Items 9 and 10 need exactly one selected variable.
        If Me.varvw.SelectedItems.Count = 1 Then
            For i = 9 To 10
                Me.menuVariable.DropDownItems(i).Enabled = True
            Next
        End If

        If Me.varvw.nhideRows > 0 Then
            Me.menuVariable.DropDownItems(14).Enabled = True
        Else
            Me.menuVariable.DropDownItems(14).Enabled = False
        End If
    End Sub

    Sub updateData()
        ' Unlike newproject, pending changes are saved without asking before the data update form
        ' opens.
        If iniChanged() Then saveProject1(False)
        a1_newproject.Show()
        a1_newproject.Focus()
        a1_newproject.updatedataonly()
    End Sub
End Class
