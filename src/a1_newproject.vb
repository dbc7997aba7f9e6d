''' <summary>
''' Collects a data file, a working folder and a project name, turns the data file into a .dst
''' distribution file by writing and running an R script, and then opens the resulting project.
''' Browsing fills txtssdname, and the open button checks the paths, offers to reuse an existing
''' .dst, or else calls getData2dst. That method detects the format with getssdFormat, has
''' createDSTprogram write the script from values it first copies into a0, runs it through
''' MainFrame.runRprogram, and then either calls openProject or shows the R log. The fields
''' ssdformat and dstprogramfname carry state between these steps, so the order getssdFormat, then
''' the a0 assignments, then createDSTprogram is required. updatedataonly must be called after the
''' Load handler, because Load resets updatedata to False and re-enables every field.
''' </summary>
Public Class a1_newproject

    ''' <summary>
    ''' Script name "&lt;ssdname&gt;_dst.R", set in getData2dst and used by createDSTprogram and the
    ''' log fallback; it is empty until getData2dst has run.
    ''' </summary>
    Dim dstprogramfname As String
    ''' <summary>
    ''' Upper-case format code set by getssdFormat ("EPD", "RDATA", "SAV", "SAS7BDAT", "XPT", "TAB"
    ''' or the result of getDLM); an empty value makes getData2dst stop.
    ''' </summary>
    Public ssdformat As String
    ''' <summary>
    ''' True only after updatedataonly; it skips the overwrite prompt in btnopen_Click and makes
    ''' openProject import new variables.
    ''' </summary>
    Public updatedata As Boolean

    ''' <summary>
    ''' Tries PROJ1, PROJ2, … and returns the first name that matches no old project name, ignoring
    ''' case; with old projects PROJ1 and PROJ2 it returns PROJ3, and with noldproject = 0 the inner
    ''' loop never runs, so it returns PROJ1.
    ''' </summary>
    Function getProjName()
        Dim itmp, i As Integer
        Dim projname_duplicated As Boolean
        itmp = 1
        getProjName = "PROJ" & CStr(itmp)
        Do
            projname_duplicated = False
            For i = 1 To a0.noldproject
                ' vbTextCompare makes "proj1" a duplicate of "PROJ1"; old entries go through
                ' fname2name before the comparison.
                If StrComp(getProjName, fname2name(a0.oldproject(i)), vbTextCompare) = 0 Then
                    projname_duplicated = True
                    Exit For
                End If
            Next i
            If projname_duplicated Then
                itmp = itmp + 1
                getProjName = "PROJ" & CStr(itmp)
            Else
                Exit Do
            End If
        Loop While True
        Return getProjName
    End Function
    ''' <summary>
    ''' Resets the form to new-project mode with every field editable, which undoes any earlier
    ''' updatedataonly call.
    ''' </summary>
    Private Sub a1_newproject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblRrun.Visible = False
        txtprojname.Text = getProjName()
        btntxtformat.Enabled = False
        btncreate.Enabled = True
        btnbrowsedata.Enabled = True
        lblprojdesp.Enabled = True
        txtprojdesp.Enabled = True
        lblprojname.Enabled = True
        txtprojname.Enabled = True
        btnbrowsewkpath.Enabled = True
        txtwkpath.Enabled = True
        lblwkpath.Enabled = True
        updatedata = False
    End Sub
    ''' <summary>
    ''' Fills the fields from the current project, locks everything except the data file and sets
    ''' update mode; openProject later imports new variables instead of starting a fresh project.
    ''' </summary>
    Public Sub updatedataonly()
        txtprojname.Text = a0.projname
        txtprojdesp.Text = a0.projdesp
        txtwkpath.Text = a0.wkpath
        lblprojdesp.Enabled = False
        txtprojdesp.Enabled = False
        lblprojname.Enabled = False
        txtprojname.Enabled = False
        btnbrowsewkpath.Enabled = False
        txtwkpath.Enabled = False
        lblwkpath.Enabled = False
        Me.Text = "更新源数据文件"
        updatedata = True
    End Sub
  
    ''' <summary>
    ''' Runs on LostFocus, not TextChanged, so the name is rewritten by str2ssdname with "P" only
    ''' when the user leaves the box; the caret is then put at the end.
    ''' </summary>
    Private Sub txtprojname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtprojname.LostFocus
        txtprojname.Text = str2ssdname(txtprojname.Text.Trim, "P")
        txtprojname.Select(txtprojname.Text.Length, 0)
    End Sub

    Private Sub btnbrowsewkpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowsewkpath.Click
        Dim tmppath As String

        FolderBrowserDialog1.ShowDialog()
        tmppath = FolderBrowserDialog1.SelectedPath.ToString()
        ' A string comparison with "" is true for any non-empty path; an empty path returns
        ' without touching the file list.
        If tmppath > "" Then
            ' The path must consist of the characters in this list as judged by IsValidString; a
            ' rejected path leaves txtwkpath unchanged.
            If Not IsValidString(tmppath, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.:\/_-") Then
                MsgBox("Invalid data file path: " & tmppath)
                Exit Sub
            End If
            txtwkpath.Text = tmppath
            txtwkpath.Select(txtwkpath.Text.Length, 0)
        Else
            Exit Sub
        End If
        ' The list is rebuilt on each browse and filled one extension at a time in this order, so
        ' item 0 is an .epd file if the folder has one, then .Rdata, and so on.
        txtssdname.Items.Clear()
        Dim files As String()
        Dim file As String
        files = System.IO.Directory.GetFiles(tmppath, "*.epd")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.Rdata")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.xls")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.csv")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.sav")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.txt")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.dat")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.sas7bdat")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        files = System.IO.Directory.GetFiles(tmppath, "*.xpt")
        For Each file In files
            txtssdname.Items.Add(file)
        Next
        ' The first listed file is filled in only when the box is empty, so a file the user
        ' already chose is kept.
        If txtssdname.Items.Count > 0 And txtssdname.Text.Trim() = "" Then
            txtssdname.Text = txtssdname.Items(0).ToString
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Runs the whole conversion: detect the format, copy the form values into a0, remove the old
    ''' .dst, write and run the R script, then open the project or show what went wrong.
    ''' </summary>
    Sub getData2dst()
        getssdFormat(txtssdname.Text.Trim)
        ' An empty format means getssdFormat failed, the user declined the Excel conversion, or
        ' dlm2Data was opened for manual loading.
        If ssdformat = "" Then Exit Sub
        a0.ssdname = str2ssdname(fname2name(txtssdname.Text.Trim), "D")
        ' For an ssdname of STUDY the output is STUDY.dst and the script is STUDY_dst.R, both in
        ' the working folder.
        a0.dstname = a0.ssdname & ".dst"
        dstprogramfname = a0.ssdname & "_dst.R"
        a0.wkpath = txtwkpath.Text.Trim
        a0.projname = txtprojname.Text.Trim
        a0.projdesp = txtprojdesp.Text.Trim
        a0.ssdpath = fname2path(txtssdname.Text.Trim)
        ' The old .dst is deleted first, so if the file exists afterwards this run produced it;
        ' that existence, not the run's return code, is the test of success below.
        IO.File.Delete(a0.wkpath & "\" & a0.dstname)

        If createDSTprogram() Then
            lblRrun.Visible = True
            ' Repaints so the "running" label shows before the call blocks while R runs.
            Refresh()
            Dim rtn As Integer = MainFrame.runRprogram(a0.wkpath & "\" & dstprogramfname, True, "")
            ' The script is deleted only on success, when both files exist; after a failure it is
            ' kept so it can be shown below.
            If IO.File.Exists(a0.wkpath & "\" & dstprogramfname) AndAlso IO.File.Exists(a0.wkpath & "\" & a0.dstname) Then IO.File.Delete(a0.wkpath & "\" & dstprogramfname)
        End If
        lblRrun.Visible = False
        Refresh()
        If IO.File.Exists(a0.wkpath & "\" & a0.dstname) Then
            openProject()
        Else
            Dim tmptext As String = ""
            ' The R log is looked up in the working folder under the script's base name with a
            ' .log extension.
            Dim logfname As String = a0.wkpath & "\" & fname2name(dstprogramfname) & ".log"
            Dim readjunk As IO.StreamReader
            If IO.File.Exists(logfname) Then
                readjunk = New System.IO.StreamReader(logfname, System.Text.Encoding.GetEncoding(rencode))
                tmptext = readjunk.ReadToEnd
                readjunk.Close()
            Else
                ' With no log present, the script itself is shown so the user can inspect what was
                ' run.
                readjunk = New System.IO.StreamReader(a0.wkpath & "\" & dstprogramfname, System.Text.Encoding.GetEncoding(rencode))
                tmptext = readjunk.ReadToEnd
                readjunk.Close()
            End If
            view_text.Show()
            view_text.Focus()
            ' R output uses bare LF line ends; they are turned into CRLF so the text box shows the
            ' line breaks.
            view_text.txt.Text = tmptext.Replace(Chr(10), vbCrLf)
        End If

    End Sub

    Private Sub btnopen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnopen.Click
        Dim dstFilename As String
        ' Line breaks are removed from the description here as well, since LostFocus may not have
        ' fired before the click.
        removeCRLF(txtprojdesp)
        If Not (IO.File.Exists(txtssdname.Text.Trim)) Then
            MsgBox("数据文件不存在！")
            txtssdname.Text = ""
            Exit Sub
        End If
        If IO.Directory.Exists(txtwkpath.Text.Trim) Then
            a0.wkpath = txtwkpath.Text.Trim
        Else
            MsgBox("工作目录不存在！")
            txtwkpath.Text = ""
            Exit Sub
        End If
        ' Builds the .dst path the same way getData2dst does, so the existence check refers to the
        ' file that would be regenerated.
        dstFilename = txtwkpath.Text.Trim & "\" & str2ssdname(fname2name(txtssdname.Text.Trim), "D") & ".dst"
        ' In update mode this prompt is skipped and the .dst is always rebuilt from the new data
        ' file.
        If IO.File.Exists(dstFilename) And Not (updatedata) Then
            ' Answering No reuses the existing .dst: the same a0 values getData2dst would set are
            ' stored, and the project opens without running R; Yes falls through to regeneration.
            If MsgBox(dstFilename & " 数据分布文件存在，是否覆盖它？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                a0.ssdname = str2ssdname(fname2name(txtssdname.Text.Trim), "D")
                a0.dstname = a0.ssdname & ".dst"
                a0.wkpath = txtwkpath.Text.Trim
                a0.projname = txtprojname.Text.Trim
                a0.projdesp = txtprojdesp.Text.Trim
                a0.ssdpath = fname2path(txtssdname.Text.Trim)
                openProject()
                Exit Sub
            End If
        End If

        Me.TopMost = False

        getData2dst()

    End Sub

    Function createDSTprogram()
        ' Any runtime error moves on to the next statement, so the function still reaches Return
        ' True; callers decide success by whether the .dst exists.
        On Error Resume Next
        ' With no data-file folder set, the R script reads its data from the working folder.
        If a0.ssdpath = "" Then a0.ssdpath = a0.wkpath
        chkdirexist(a0.wkpath)
        ' R string literal: backslashes become forward slashes and the path is wrapped in double
        ' quotes.
        Dim ssdDir As String = """" & Replace(a0.ssdpath, "\", "/") & """"
        Dim ssdObjR As String = """" & a0.ssdname & ".Rdata" & """"

        Dim writejunk As IO.StreamWriter
        ' Both branches open the file with append False, so an existing script is always
        ' overwritten.
        If IO.File.Exists(a0.wkpath & "\" & dstprogramfname) Then
            writejunk = New IO.StreamWriter(a0.wkpath & "\" & dstprogramfname, False, System.Text.Encoding.GetEncoding(rencode))
        Else
            writejunk = New IO.StreamWriter(a0.wkpath & "\" & dstprogramfname, False, System.Text.Encoding.GetEncoding(rencode))
        End If
        Dim rver, tmpstring As String
        ' Takes three characters starting at the second: a default version "R400" gives rver
        ' "400", which selects the library folder R400/library under myPath.
        rver = Mid(a0.RdefaultVersion, 2, 3)

        Dim rlib2 As String = a0.myPath & "/R" & rver & "/library"
        tmpstring = "R.Version4RUN<-" & rver & "; #doBy R.oo#;"
        writejunk.WriteLine(tmpstring)
        writejunk.WriteLine("R.LibLocation <- """ & rlib2 & """")

        writejunk.WriteLine("#***************** Regarding ALL Following R Functions ********************")
        writejunk.WriteLine("#***** COPYRIGHT (c) 2010 Contoso Stats, ALL RIGHT RESERVED ***************")
        writejunk.WriteLine("#**************************************************************************")

        writejunk.WriteLine("library(doBy,lib.loc=R.LibLocation)")
        writejunk.WriteLine("library(R.oo,lib.loc=R.LibLocation)")
        writejunk.WriteLine("library(foreign,lib.loc=R.LibLocation)")
        writejunk.WriteLine("library(Hmisc,lib.loc=R.LibLocation)")
        writejunk.WriteLine("library(stringi,lib.loc=R.LibLocation)")
        writejunk.WriteLine("setwd(" & ssdDir & ")")
        ' Binary StrComp is enough here because getssdFormat stores the codes in upper case.
        If StrComp(ssdformat, "RDATA") = 0 Then ' 读入R data文件
            ' The .Rdata is loaded from the folder set by setwd, under the ssdname-based file
            ' name, and its first object as listed by ls() becomes EmpowerStatsR.
            writejunk.WriteLine("load(""" & Replace(a0.ssdname & ".Rdata", "\", "/") & """)")

            writejunk.WriteLine("EmpowerStatsR<-get(ls()[1])")
        Else
            ' For other formats the text of readEPD is embedded, the file is read with the format
            ' code, and the result is saved as "<ssdname>.Rdata" in the data folder set by setwd.
            writejunk.WriteLine(all_Rfunction.readEPD.Text)
            writejunk.WriteLine("inFile<-""" & Replace(txtssdname.Text.Trim, "\", "/") & """")
            writejunk.WriteLine("EmpowerStatsR<-readEPD(inFile,""" & ssdformat & """)")
            writejunk.WriteLine("save(EmpowerStatsR, file=" & ssdObjR & ")")
        End If
        ' Order matters: datadst is written first, then outfile, datatxt and pathtxt are defined,
        ' and only then comes createDST, which runs after those variables exist.
        writejunk.WriteLine(all_Rfunction.datadst.Text)
        Dim tmpthedst = Replace(a0.wkpath & "\" & a0.dstname, "\", "/")
        Dim tmpssdname = fname2fname(txtssdname.Text.ToString())
        Dim tmppath2 = Replace(a0.wkpath, "\", "/")
        writejunk.WriteLine("outfile<-""" & tmpthedst & """")
        writejunk.WriteLine("datatxt<-""" & tmpssdname & """")
        writejunk.WriteLine("pathtxt<-""" & tmppath2 & """")
        writejunk.WriteLine(all_Rfunction.createDST.Text)
        ' Closing the writer flushes the script to disk before getData2dst starts R on it.
        writejunk.Close()
        Return True
    End Function

    ''' <summary>
    ''' Does nothing unless dstname is set and the file exists. It then refreshes a0 and reads the
    ''' .dst. The form closes only if Readdst succeeds; otherwise it stays open so the user can try
    ''' again.
    ''' </summary>
    Sub openProject()
        If Not (a0.dstname = "") Then
            If Not IO.File.Exists(a0.wkpath & "\" & a0.dstname) Then Exit Sub
            a0.a0_refresh(True)
            If a0.Readdst(True) Then
                ' The last-date controls are hidden only for a new project; update mode keeps
                ' them.
                If Not updatedata Then
                    MainFrame.lbllastdate.Hide()
                    MainFrame.txtlastdate.Hide()
                End If
                MainFrame.formload(1)
                If updatedata Then
                    ' In update mode new variables are imported from "<wkpath>\<projname>.ini".
                    MainFrame.varvw.importNewVariables(a0.wkpath & "\" & a0.projname & ".ini")
                End If
                Me.Close()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
        MainFrame.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns False after a message when the working path is blank or missing; a missing path is
    ''' also cleared, and focus goes back to the box in both cases.
    ''' </summary>
    Function chkWKpath()
        If txtwkpath.Text.ToString.Trim = "" Then
            MsgBox("请选择工作目录！")
            txtwkpath.Focus()
            Return False
        ElseIf Not System.IO.Directory.Exists(txtwkpath.Text.ToString.Trim) Then
            MsgBox("工作目录不存在！")
            txtwkpath.Text = ""
            txtwkpath.Focus()
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns True unless the first non-blank line and the line after it split into the same
    ''' number of fields, at least two, on spaces, tabs or commas. For example, "a,b,c" over "1,2,3"
    ''' gives UBound 2 for both and returns False, meaning the file reads like delimited text. A
    ''' one-column file gives UBound 0 and stays True.
    ''' </summary>
    Function chkxlsformat(ByVal theXLSfilename As String)
        chkxlsformat = True
        Dim linestring1, linestring2 As String
        Dim words1() As String
        Dim words2() As String

        'check if the file is a tab delimited file
        Dim file As System.IO.StreamReader
        file = New System.IO.StreamReader(theXLSfilename, System.Text.Encoding.GetEncoding(rencode))
        linestring1 = Trim(file.ReadLine)
        ' Skips leading blank lines so a blank first line does not decide the result.
        While linestring1 = "" And Not file.Peek() = -1
            linestring1 = Trim(file.ReadLine)
        End While
        linestring2 = ""
        If Not file.Peek() = -1 Then
            ' The second line is not trimmed, unlike the first, so leading or trailing separators
            ' on it change its field count.
            linestring2 = file.ReadLine()
        End If
        file.Close()

        words1 = Split(linestring1, " ")
        words2 = Split(linestring2, " ")

        If UBound(words1) = UBound(words2) And UBound(words1) > 0 Then
            chkxlsformat = False
        End If

        words1 = Split(linestring1, Chr(9))
        words2 = Split(linestring2, Chr(9))
        If UBound(words1) = UBound(words2) And UBound(words1) > 0 Then
            chkxlsformat = False
        End If

        words1 = Split(linestring1, ",")
        words2 = Split(linestring2, ",")
        If UBound(words1) = UBound(words2) And UBound(words1) > 0 Then
            chkxlsformat = False
        End If
        Return chkxlsformat
    End Function
    ''' <summary>
    ''' Opens the manual delimited-text loader on the chosen file, but only if that file exists.
    ''' </summary>
    Private Sub btntxtformat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntxtformat.Click

        If IO.File.Exists(txtssdname.Text.Trim) Then
            dlm2Data.Show()
            dlm2Data.Focus()
            dlm2Data.loadTxtFile(txtssdname.Text.Trim, 0)
        End If
    End Sub

    Private Sub btnbrowsedata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowsedata.Click
        Dim tmpFilename, addFname As String
        Dim currentssdname As String = txtssdname.Text.Trim()
        OpenFileDialog1.FileName = ""
        addFname = "Text file(*.csv,*.txt,*.dat,*.xls,*.xlsx)|*.xls;*.xlsx;*.csv;*.dat;*.txt"
        addFname = addFname & "|SPSS data(*.sav)|*.sav|Empower data(*.epd)|*.epd|R data (*.Rdata)|*.Rdata"
        addFname = addFname & "|SAS dataset(*.sas7bdat,*.xpt)|*.sas7bdat;*.xpt"
        addFname = addFname & "|epidata (*.rec)|*.rec"
        addFname = addFname & "|All file (*.*)|*.*"
        OpenFileDialog1.Filter = addFname

        OpenFileDialog1.ShowDialog()

        tmpFilename = OpenFileDialog1.FileName.ToString
        ' A cancelled dialog gives an empty name, and choosing the current file again changes
        ' nothing.
        If tmpFilename = "" Or tmpFilename = currentssdname Then Exit Sub
        Dim fname As Object
        fname = fname2name(tmpFilename)
        ' The full path must pass the path character set, and the base name must use only letters,
        ' digits and underscores.
        If Not IsValidString(tmpFilename, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.:\/_-") Or Not IsValidString(fname, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_") Then
            MsgBox("Invalid data file name: " & tmpFilename)
            Exit Sub
        End If
        txtssdname.Text = tmpFilename

        ' The working folder defaults to the data file's folder only when it is still empty.
        If txtwkpath.Text.Trim = "" Then txtwkpath.Text = fname2path(txtssdname.Text)
        ' StrComp with 1 compares as text, ignoring case. Any file other than .Rdata or .epd needs
        ' format setup, so the format button is enabled and the create button disabled.
        If StrComp(fname2extension(tmpFilename), "Rdata", 1) <> 0 And StrComp(fname2extension(tmpFilename), "epd", 1) <> 0 Then
            btntxtformat.Enabled = True
            btncreate.Enabled = False
        Else
            btntxtformat.Enabled = False
        End If

    End Sub

    Private Sub txtssdname_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtssdname.Click

        txtssdname.Select(txtssdname.Text.Length, 0)

    End Sub
    Private Sub txtwkpath_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtwkpath.Click

        txtwkpath.Select(txtwkpath.Text.Length, 0)

    End Sub
    ''' <summary>
    ''' Sets ssdformat from the extension of ssdfname. Excel and .rec files are first converted to
    ''' tab-delimited .txt files and the text box is switched to the new file. If nothing fits,
    ''' dlm2Data is opened.
    ''' </summary>
    Sub getssdFormat(ByVal ssdfname As String)
        Dim tmpExtension As String
        Dim tmppname As Object
        ssdformat = ""
        tmpExtension = fname2extension(ssdfname).ToString.ToUpper
        tmppname = fname2pname(ssdfname)
        ' Excel conversion happens only when chkxlsformat returns True; an .xls that reads like
        ' delimited text skips this branch and reaches getDLM.
        If (tmpExtension = "XLS" Or tmpExtension = "XLSX") AndAlso chkxlsformat(txtssdname.Text.ToString) Then
            If MsgBox("所给数据文件是Excel文件，点击 Yes 把它转换成制表符分隔的文本文件！", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return
            Dim outputTXTfname As Object
            ' The text file is named from fname2pname's result plus ".txt".
            outputTXTfname = tmppname & ".txt"
            If IO.File.Exists(outputTXTfname) Then
                If MsgBox(outputTXTfname & " exists, do you want to overwrite it?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return
            End If
            If xls2txt(txtssdname.Text, outputTXTfname) Then
                txtssdname.Text = outputTXTfname
                ssdformat = "TAB"
            End If
            ' Returning here skips the dlm2Data fallback, even when the conversion failed and
            ' ssdformat is still empty.
            Return
        ElseIf tmpExtension = "REC" Then
            StatusStrip1.Text = "Converting " & txtssdname.Text & " to tab delimited text file ..."
            If rec2dat(txtssdname.Text.ToString, tmppname & ".txt") Then
                MsgBox("Epidata .rec file was converted to: " & tmppname & ".txt (tab delimited)")
                txtssdname.Text = tmppname & ".txt"
                ssdformat = "TAB"
            Else
                MsgBox("Epidata .rec file could not be converted to text file!")
            End If
            Return
        ElseIf tmpExtension = "EPD" Then
            ssdformat = "EPD"
        ElseIf tmpExtension = "RDATA" Then
            ssdformat = "RDATA"
        ElseIf tmpExtension = "SAV" Then
            ssdformat = "SAV"
        ElseIf tmpExtension = "SAS7BDAT" Then
            ssdformat = "SAS7BDAT"
        ElseIf tmpExtension = "XPT" Then
            ssdformat = "XPT"
        Else
            ' Any other extension is handed to getDLM, which returns "" when no delimiter is
            ' found.
            ssdformat = d3_dtadd.getDLM(ssdfname, "")
        End If
        ' The manual loader opens only when no format was found and the file still exists.
        If ssdformat = "" And IO.File.Exists(txtssdname.Text.Trim) Then
            dlm2Data.Show()
            dlm2Data.Focus()
            dlm2Data.loadTxtFile(txtssdname.Text.Trim, 0)
        End If
    End Sub
    Private Sub txtssdname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtssdname.SelectedIndexChanged
        ' Picking from the list enables format setup for every extension except .Rdata, ignoring
        ' case.
        If StrComp(fname2extension(txtssdname.Text.Trim()), "Rdata", 1) <> 0 Then
            btntxtformat.Enabled = True
        Else
            btntxtformat.Enabled = False
        End If
        txtssdname.Select(txtssdname.Text.Length, 0)
    End Sub
    Private Sub txtssdname_textChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtssdname.TextChanged
        Dim cchkfname As String
        cchkfname = txtssdname.Text.Trim
        ' An empty box disables format setup and re-enables creating data from scratch.
        If cchkfname = "" Then
            btntxtformat.Enabled = False
            btncreate.Enabled = True
            Exit Sub
        End If
        If StrComp(fname2extension(cchkfname), "Rdata", 1) <> 0 Then
            btntxtformat.Enabled = True
        Else
            btntxtformat.Enabled = False
        End If
        txtssdname.Select(txtssdname.Text.Length, 0)
    End Sub

    ''' <summary>
    ''' Creates data without a source file: the working path and project name are stored in a0, the
    ''' data box is cleared, and dlm2Data is opened with an empty file name.
    ''' </summary>
    Private Sub btncreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreate.Click
        If txtwkpath.Text = "" Then
            MsgBox("请选择工作目录！")
            Exit Sub
        Else
            a0.wkpath = txtwkpath.Text.Trim
            a0.projname = txtprojname.Text.Trim
            txtssdname.Text = ""
            dlm2Data.Show()
            dlm2Data.Focus()
            dlm2Data.loadTxtFile(txtssdname.Text.Trim, 0)
        End If
    End Sub

    Private Sub btnaboutme_mouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.MouseEnter
        ToolTip1.Show("帮助", btnaboutme)
    End Sub

    Private Sub btnaboutme_mouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.MouseLeave
        ToolTip1.Hide(btnaboutme)
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

    ''' <summary>
    ''' Runs on LostFocus despite its name; line breaks are removed from the description.
    ''' </summary>
    Private Sub txtprojdesp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtprojdesp.LostFocus
        removeCRLF(txtprojdesp)
    End Sub
End Class
