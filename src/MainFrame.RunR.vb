' Runs generated R scripts for analysis tables and data-manipulation steps, then shows their
' outputs in the main form. runCode4theTable and runCode4DTMG both call runRprogram, which picks
' an R version through RFname2RVersion, writes a one-line R.bat that runs R CMD BATCH, starts it
' and blocks until it exits. Afterwards they look for output files named after the script and pass
' them to the web viewer or to ShowOutputFile, which chooses a viewer by extension. Tree node
' theTableNumber+1 is paired with entry theTableNumber of the a0 table arrays, and the delete
' procedures shift those arrays down and remove the matching node. After a run, the table key is
' added to the colon-separated list a0.tabl before a0.ChkSSID runs.
Imports System.IO
Imports System.Web
Imports System.Text

Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    '-------------T R V W   procedures ------------
    Public Sub runCode4theTable(theTableNumber As Integer)
        ' The first child node holds the script name, and its fname2name result serves as both the
        ' subfolder name and the base name of every file in it.
        Dim curFolder As Object = fname2name(trvw.Nodes(theTableNumber + 1).Nodes(0).Text.ToString.Trim())
        Dim tbtitle As String
        ' From here to the end of the procedure, a failing statement is skipped and execution
        ' carries on with the next one.
        On Error Resume Next
        ' strtbtitle entries are fields separated by Chr(0); field index 2 is the key later
        ' appended to a0.tabl.
        tbtitle = Split(a0.strtbtitle(theTableNumber), Chr(0))(2)

        '--在运行前-----------------
        If trvw.Nodes(theTableNumber + 1).Nodes(0).NextNode IsNot Nothing Then trvw.Nodes(theTableNumber + 1).Nodes(0).NextNode.Remove()
        wb.Navigate("")
        trvw.SelectedNode = trvw.Nodes(theTableNumber + 1).Nodes(0)


        ' Removes every file in the folder that starts with the folder name and is not the .R
        ' script, so output from an earlier run cannot be shown as new output. The curFolder > " "
        ' test is false for an empty name.
        For Each fname As String In Directory.GetFiles(a0.wkpath & "\" & curFolder, curFolder & "*.*")
            If fname2extension(fname).ToString.ToUpper.Trim() <> "R" And curFolder > " " Then
                File.Delete(fname)
            End If
        Next
        Dim curR As Object = a0.wkpath & "\" & curFolder & "\" & curFolder & ".R"
        Dim rstatus As Object
        ' Passing True makes runRprogram reset the right panel to the text view before the run.
        rstatus = runRprogram(curR, True)
        Dim isOK As Boolean = True
        ' Outputs are checked in the order htm, html, png, txt, and only the first one found
        ' becomes child node 1. If both .png and .txt exist, only .png is added.
        If File.Exists(a0.wkpath & "\" & curFolder & "\" & curFolder & ".htm") Then
            trvw.Nodes(theTableNumber + 1).Nodes.Add(curFolder & ".htm")
            trvw.SelectedNode = trvw.Nodes(theTableNumber + 1).Nodes(1)
        ElseIf File.Exists(a0.wkpath & "\" & curFolder & "\" & curFolder & ".html") Then
            trvw.Nodes(theTableNumber + 1).Nodes.Add(curFolder & ".html")
            trvw.SelectedNode = trvw.Nodes(theTableNumber + 1).Nodes(1)
        ElseIf File.Exists(a0.wkpath & "\" & curFolder & "\" & curFolder & ".png") Then
            trvw.Nodes(theTableNumber + 1).Nodes.Add(curFolder & ".png")
            trvw.SelectedNode = trvw.Nodes(theTableNumber + 1).Nodes(1)
        ElseIf File.Exists(a0.wkpath & "\" & curFolder & "\" & curFolder & ".txt") Then
            trvw.Nodes(theTableNumber + 1).Nodes.Add(curFolder & ".txt")
            trvw.SelectedNode = trvw.Nodes(theTableNumber + 1).Nodes(1)
        Else
            isOK = False
            If txtview.Visible Then
                txtview.Text = "Done! but there are errors in input setting, please revise it and run again!"
            End If
        End If

        ' AndAlso keeps Nodes(1) from being read when no output node was added. Html outputs are
        ' not opened here; htm, png and txt outputs are passed to showOutputs by folder name.
        If isOK AndAlso fname2extension(trvw.Nodes(theTableNumber + 1).Nodes(1).Text) <> "html" Then
            view_webshow.Show()
            view_webshow.Focus()
            view_webshow.showOutputs(curFolder, "", "")
        End If
        ' Or evaluates both sides, so the key is recorded when R exits with 0 or an output file
        ' was found.
        If rstatus = 0 Or (isOK = True) Then
            ' Colons on both sides make only whole entries match. With tabl ":T1:T12", a check for
            ' "T1" searches ":T1:T12:" for ":T1:" and finds it, while "T2" is not found and gets
            ' appended. The comparison ignores case.
            If tbtitle > "" AndAlso InStr(a0.tabl & ":", ":" & tbtitle & ":", CompareMethod.Text) <= 0 Then
                a0.tabl = a0.tabl & ":" & tbtitle
            End If
            a0.ChkSSID()
        End If
    End Sub

    '--------------------------------------------------------------
    Public Sub viewCodeLog()
        ' curNode selects the table node whose script log is shown.
        Dim curFolder As Object = fname2name(trvw.Nodes(curNode).Nodes(0).Text.ToString.Trim())

        Dim curlog As String = a0.wkpath & "\" & curFolder & "\" & curFolder & ".log"
        '---------------
        SplitContainer1.Panel2.Controls.Clear()
        SplitContainer1.Panel2.Controls.Add(txtview)
        txtview.Dock = DockStyle.Fill
        Me.Refresh()
        If Not File.Exists(curlog) Then
            txtview.Text = ""
            Exit Sub
        End If
        Dim str As StreamReader = New StreamReader(curlog, Encoding.GetEncoding(rencode))
        ' Each LF becomes CR LF LF, so logs with LF-only line ends still break lines in the text
        ' box.
        txtview.Text = str.ReadToEnd().Replace(vbLf, vbCrLf & vbLf)
        str.Close()
    End Sub
    ''' <summary>
    ''' Reads only the first line of the script. For "R.Version4RUN &lt;- 4.1.2 # ggplot2 #" the
    ''' version becomes "R4.1", and the text between the first two '#' gives rpacks "ggplot2".
    ''' Without a second '#', no packages are read.
    ''' </summary>
    Public Function RFname2RVersion(Rfname As String) As Object
        Dim Rversion As String = a0.RdefaultVersion, rpacks As String = ""
        If Not File.Exists(Rfname) Then
            RFname2RVersion = Rversion
            Exit Function
        End If
        Dim srr As StreamReader = New StreamReader(Rfname, Encoding.GetEncoding(rencode))
        ' An empty file splits into a single element, so UBound is 0 and the default version is
        ' kept.
        Dim brr As String() = Split(srr.ReadLine(), "<-")
        srr.Close()
        If UBound(brr) > 0 Then
            If Trim(brr(0)) = "R.Version4RUN" Then Rversion = "R" & Mid(Trim(brr(1)), 1, 3)
            Dim rpackage As String() = Split(brr(1), "#")
            If UBound(rpackage) > 1 Then rpacks = Trim(rpackage(1))
        End If
        Dim mysasbatfilename As String = a0.sasexename
        ' For the default version the a0.sasexename path is checked. For any other version,
        ' Rterm.exe under that version's bin folder is checked.
        If Rversion <> a0.RdefaultVersion Then mysasbatfilename = a0.msdpath & "\" & Rversion & "\bin\" & a0.osbitstr & "\Rterm.exe"
        ' Mid(Rversion, 2, 3) drops the leading "R", so "R4.1" is passed as "4.1".
        If (Not File.Exists(mysasbatfilename)) Or rpacks > "" Then a0.GetRpackage(rpacks, "", Mid(Rversion, 2, 3))
        RFname2RVersion = Rversion
    End Function
    Public Function runRprogram(Rfname As String, refreshme As Boolean, Optional showtxt As String = "") As Object
        savetmpini()
        Dim Rversion As Object = RFname2RVersion(Rfname)
        Dim cmdtxt As Object = """" & a0.msdpath & "\" & Rversion & "\bin\" & a0.osbitstr & "\R"" CMD BATCH --vanilla "
        Dim rbatfilename As String = a0.myPath0 & "\R.bat"
        If File.Exists(rbatfilename) Then File.Delete(rbatfilename)
        Dim mteepath As String = a0.myPath0 & "\mtee"
        Dim rLogfilename As String = fname2pname(Rfname) & ".log"
        ' Removing the old log means a failed run cannot leave a previous run's log on display.
        If File.Exists(rLogfilename) Then File.Delete(rLogfilename)
        If refreshme Then
            SplitContainer1.Panel2.Controls.Clear()
            SplitContainer1.Panel2.Controls.Add(txtview)
            txtview.Dock = DockStyle.Fill
            txtview.Text = "R 正在运行 " & Rfname & ",  请等待......"
        Else
            txtview.Text = txtview.Text & vbNewLine & "R 正在运行 " & Rfname & ",  请等待......"
        End If
        Me.Refresh()
        ' False overwrites the batch file, and it is written in the same rencode encoding used to
        ' read R files.
        Dim ssw4run As StreamWriter = New StreamWriter(rbatfilename, False, Encoding.GetEncoding(rencode))
        ssw4run.WriteLine(cmdtxt & """" & Rfname & """ """ & rLogfilename & """")
        ssw4run.Close()

        Dim p As Process

        p = ShellStart(rbatfilename)

        ' WaitForExit blocks the form until the batch process ends, which is why Refresh was
        ' called beforehand to paint the waiting message.
        p.WaitForExit()
        runRprogram = p.ExitCode

        p.Close()
        ' The message is set to "Done!" whatever the exit code was.
        txtview.Text = "Done!" & vbNewLine & showtxt
    End Function
    Public Sub runCode4DTMG(theTableRFName As String, outfile As String, theTableIndex As String)
        Dim rc As Object = runRprogram(theTableRFName, True)
        ' Outputs are looked for only when the exit code is 0. They live in the shared datastep
        ' folder, and htm is preferred over txt.
        If rc = 0 Then
            Dim outhtmfilename As String = a0.wkpath & "\datastep" & "\" & outfile & ".htm"
            Dim outtxtfilename As String = a0.wkpath & "\datastep" & "\" & outfile & ".txt"
            If File.Exists(outhtmfilename) Then
                ShowOutputFile(outhtmfilename)
            ElseIf File.Exists(outtxtfilename) Then
                Dim str As StreamReader = New StreamReader(outtxtfilename, Encoding.GetEncoding(rencode))
                txtview.Text = str.ReadToEnd().Replace(vbLf, vbCrLf & vbLf)
                str.Close()
            ElseIf txtview.Visible Then
                txtview.Text = "Done! but there are errors in input setting, please revise it and run again!"
            End If
            If InStr(a0.tabl & ":", ":" & theTableIndex & ":", CompareMethod.Text) <= 0 Then
                a0.tabl = a0.tabl & ":" & theTableIndex
            End If
            a0.ChkSSID()
        End If

    End Sub

    Public Sub deleteCode()
        If MsgBox("你要删除它吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim node As TreeNode = trvw.SelectedNode
        Dim curFolder As String = fname2name(node.Text.ToString)
        ' Deletes every file starting with the node's name, including the .R script. All children
        ' of the parent node are then cleared.
        For Each fname In Directory.GetFiles(a0.wkpath & "\" & curFolder, curFolder & "*.*")
            File.Delete(fname)
        Next
        node.Parent.Nodes.Clear()
    End Sub

    Public Sub deleteSelectedDtmg()
        On Error Resume Next
        ' The selected node's index minus 1 is the array index, matching the removal of child
        ' theTableIndex+1 at the end.
        Dim theTableIndex = trvw.SelectedNode.Index - 1
        Dim aa As String() = Split(a0.strtdtitle(theTableIndex), Chr(0))
        ' Field 1 of the Chr(0)-separated title is the file base name, so the pattern matches all
        ' of its extensions.
        Dim bb As String = (aa(1) & ".*")
        If MsgBox("你要删除该数据操作吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Shifts later entries down by one. With ndtmg 3 and index 1, slot 1 takes slot 2, slot 2
        ' takes slot 3, slot 3 is blanked and ndtmg becomes 2. This reads element ndtmg, so the
        ' arrays must reach that index.
        For i = theTableIndex To a0.ndtmg - 1
            a0.strtdtitle(i) = a0.strtdtitle(i + 1)
            a0.strtdparm(i) = a0.strtdparm(i + 1)
            a0.strtdvset(i) = a0.strtdvset(i + 1)
        Next
        a0.strtdtitle(a0.ndtmg) = ""
        a0.strtdparm(a0.ndtmg) = ""
        a0.strtdvset(a0.ndtmg) = ""
        a0.ndtmg = a0.ndtmg - 1
        For Each fname In Directory.GetFiles(a0.wkpath & "\datastep", bb)
            Dim ssdsetpname As Object = a0.ssdpath & "\" &
                                                                        fname2name(a0.ssdname)
            ' Files whose path without extension equals the current data set's path are kept; the
            ' comparison ignores case.
            If StrComp(fname2pname(fname), ssdsetpname, vbTextCompare) <> 0 Then
                File.Delete(fname)
            End If
        Next
        trvw.Nodes(1).Nodes(theTableIndex + 1).Remove()
    End Sub

    Public Sub deleteSelectedTable()
        On Error Resume Next
        Dim theTableIndex = trvw.SelectedNode.Index - 1
        ' Field 1 of the table's title entry is its folder name. The whole folder is deleted
        ' recursively below.
        Dim curFolder As Object = Split(a0.strtbtitle(theTableIndex), Chr(0))(1).Trim
        If MsgBox("你要删除该分析图表吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        For i = theTableIndex To a0.ntable - 1
            a0.strtbtitle(i) = a0.strtbtitle(i + 1)
            a0.strtbparm(i) = a0.strtbparm(i + 1)
            a0.strtbvset(i) = a0.strtbvset(i + 1)
        Next
        a0.strtbtitle(a0.ntable) = ""
        a0.strtbparm(a0.ntable) = ""
        a0.strtbvset(a0.ntable) = ""
        a0.ntable = a0.ntable - 1
        If Directory.Exists(a0.wkpath & "\" & curFolder) Then
            Directory.Delete(a0.wkpath & "\" & curFolder, True)
        End If
        trvw.Nodes(theTableIndex + 1).Remove()
    End Sub
    Public Sub viewdatastepOutputFile(sender As Object, e As EventArgs)
        Dim mnuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim fname As String = a0.wkpath & "\datastep\" & mnuItem.Text.Trim()
        ShowOutputFile(fname)
    End Sub
    Public Sub viewOutputFile(sender As Object, e As EventArgs)
        Dim mnuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The folder is taken from the output node, child 1, of the current table node.
        Dim curFolder As Object = fname2name(trvw.Nodes(curNode).Nodes(1).Text.ToString)
        Dim fname As Object = a0.wkpath & "\" & curFolder & "\" & mnuItem.Text.Trim()
        ShowOutputFile(fname)
    End Sub
    Public Sub ShowOutputFile(fName As String, Optional fpath As String = "", Optional ftable As String = "")
        If Not File.Exists(fName) Then
            Exit Sub
        End If
        ' Padding the extension with spaces makes InStr match whole tokens only, so " R " cannot
        ' match inside "SASERR". Extensions not listed are ignored.
        Dim fend As String = " " & fname2extension(fName).ToString.ToUpper & " "
        If InStr(1, " R LST LOG TXT SASLOG SASERR ", fend, CompareMethod.Text) > 0 Then
            viewtxtfile(fName)
        ElseIf InStr(1, " PNG GIF JPG ", fend, CompareMethod.Text) > 0 Then
            view_webshow.Show()
            view_webshow.showPng(fName, fpath, ftable)
            view_webshow.Focus()
        ElseIf InStr(1, " HTM HTML ", fend, CompareMethod.Text) > 0 Then
            view_webshow.Show()
            view_webshow.showhtmfile(fName)
            view_webshow.Focus()
        ElseIf InStr(1, " PDF ", fend, CompareMethod.Text) > 0 Then
            ShellStart(fName)
        ElseIf InStr(1, " XLS EPD ", fend, CompareMethod.Text) > 0 Then
            ' Excel is offered only when excelExe is set. Otherwise chkxlsformat decides between
            ' the associated program and the built-in data viewer.
            If excelExe > "" AndAlso MsgBox("Open with Excel?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start(excelExe, fName)
            ElseIf a1_newproject.chkxlsformat(fName) Then
                ShellStart(fName)
            Else
                dataview.Show()
                dataview.Focus()
                dataview.formload(fName, False, "")
            End If
        End If
    End Sub
    Private Sub txtwkpath_dClick(sender As Object, e As EventArgs) Handles txtwkpath.DoubleClick
        ' Both double-click handlers open the working folder shown in txtwkpath.
        ShellStart(txtwkpath.Text.ToString)
    End Sub
    Private Sub lblwkpath_dClick(sender As Object, e As EventArgs) Handles lblwkpath.DoubleClick
        ShellStart(txtwkpath.Text.ToString)
    End Sub
End Class
