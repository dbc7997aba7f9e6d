' Hosts table forms inside the main window's split panels, writes R scripts for tables and
' data-management steps, builds and zips a project web page folder, and opens scripts in the R
' GUI. openTableByIndex sends indexes below 700 to openTableForm and the rest to openwebtools. The
' code-writing methods rebuild or reuse a folder under a0.wkpath, write the .R file through
' all_Rfunction.wrtRDataSteps, then point a browser control at a server page. curNode is shared
' state: the table slot used by wrtCode4theTable and runCode is curNode - 1, and editCode reads
' the first child of node curNode.
Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the right side from scratch: SplitContainer2 goes into SplitContainer1.Panel2,
    ''' formObj fills its left panel and varvw its right panel. formObj is late-bound, so name,
    ''' loadform and the size properties are resolved only at run time.
    ''' </summary>
    Public Sub openTableForm(ByVal importTableNumber As Integer, ByRef formObj As Object, ByVal tableidx As Integer)

        a0.checkRpackage4theTable(tableidx, "")
        menuGraph.Visible = False
        curNode = 2
        menuVariable.Enabled = False

        ' Clearing all three panels first leaves exactly one hosted form and one varvw, dropping
        ' whatever table was shown before.
        SplitContainer1.Panel2.Controls.Clear()
        SplitContainer2.Panel1.Controls.Clear()
        SplitContainer2.Panel2.Controls.Clear()
        SplitContainer1.Panel2.Controls.Add(SplitContainer2)

        SplitContainer2.Dock = DockStyle.Fill

        ' In the panel before it loads, so that its Load leaves it there rather than making it an MDI child.
        formObj.TopLevel = False
        SplitContainer2.Panel1.Controls.Add(formObj)
        formObj.Visible = True
        ' The form's own name is read after hosting and handed to loadform as its current name.
        Dim curName As String = formObj.name.ToString.Trim
        SplitContainer2.Panel1.AutoScroll = True

        formObj.autosize = False
        formObj.Dock = DockStyle.Left
        formObj.loadform(importTableNumber, curName, tableidx)

        ' Set after loadform so the loaded width counts: the splitter goes at the larger of form
        ' width plus 8 pixels and half the container, e.g. 300 wide in 1000 gives 500, while 600
        ' wide gives 608.
        SplitContainer2.SplitterDistance = Math.Max((formObj.Width + 8), SplitContainer2.Width / 2)
        curFormObj = formObj
        project_grp.Visible = False

        SplitContainer2.Panel2.Controls.Add(varvw)

        ' Zero width hides the first two columns of varvw in this view.
        varvw.Columns(0).Width = 0
        varvw.Columns(1).Width = 0

        ' Selected variables are redrawn only when varvw reports at least one selected row.
        If varvw.sltrows > 0 Then
            varvw.showSltVars()
        End If

    End Sub

    Public Sub openTableByIndex(ByVal theTableIndex As Integer, ByRef formObj As Object)
        Dim theNode As TreeNode

        ' The root node is selected before either branch runs.
        theNode = trvw.Nodes(0)
        trvw.SelectedNode = theNode
        If theTableIndex < 700 Then  '是数据集或者变量体系
            openTableForm(0, formObj, theTableIndex)
        Else
            openwebtools(theTableIndex)
        End If
    End Sub

    ''' <summary>
    ''' theTableIndex is untyped, so it arrives as Object. webToolsidx is set before navigation, and
    ''' the ss parameter carries a "&gt;&gt;"-joined string of user category, "CH", the index,
    ''' client IP, ssid and the first character of markch, encoded by transEmailPassword.
    ''' </summary>
    Public Sub openwebtools(ByVal theTableIndex)
        webtools.Show()
        webtools.Focus()
        webtools.webToolsidx = theTableIndex
        Dim pwd As String = allsubs.transEmailPassword(a0.userCatg & ">>CH>>" & theTableIndex & ">>" & a0.ipclient & ">>" & allsubs.ssid & ">>" & Mid(a0.markch, 1, 1), 31)
        Dim url As String = a0.wb3w + "?p=webtools&ss=" + pwd
        webtools.wb.Navigate(url)
    End Sub

    Public Sub viewdstvw()
        ' Any failure in the steps below is skipped, so the window still opens even if adding or
        ' filling dstvw fails.
        On Error Resume Next

        view_list.Controls.Add(dstvw)
        dstvw.Dock = DockStyle.Fill

        view_list.Show()
        view_list.Focus()
        view_list.Text = "数据分布"
        ' Distribution details are shown only when a0.vidx is above zero.
        If a0.vidx > 0 Then  '已经创建了 dstvw  变量的分布信息
            dstvw.showSltVarDist(a0.vidx)
        End If
    End Sub

    Public Sub viewtxtfile(fname As String)
        view_text.Show()
        view_text.Focus()
        If System.IO.File.Exists(fname) Then
            view_text.Text = fname
            Dim sr = New System.IO.StreamReader(fname, System.Text.Encoding.GetEncoding(rencode))
            ' Every LF gains a preceding vbNewLine, so "a" LF "b" becomes "a" CR LF LF "b" in the
            ' text box.
            view_text.txt.Text = sr.ReadToEnd().Replace(vbLf, vbNewLine + vbLf)
            sr.Close()
        Else
            view_text.Text = "文件未找到"
        End If
    End Sub

    Public Sub wrtCode4theTable0()
        ' wrtCode4theTable itself never touches RwrtNrun, so this entry point is what resets it to
        ' 0.
        a0.RwrtNrun = 0
        wrtCode4theTable()
    End Sub

    Public Sub wrtCode4theTable()
        ' Each strtbtitle entry is NUL-separated: field 0 data file, 1 folder and base name, 2
        ' index, and optionally 5 an R version; fewer than three fields fail here, before error
        ' skipping starts.
        Dim itmtb As Integer = curNode - 1
        Dim values() As String = Split(a0.strtbtitle(itmtb), Chr(0))
        Dim RdataFile As String = values(0)
        Dim ifbn As String = values(1)
        Dim tbidx As String = values(2)
        ' Takes characters 2 to 4 of the default, e.g. "A123" gives "123".
        Dim RrelVersion As String = Mid(a0.RdefaultVersion, 2, 3)

        ' UBound above 4 means at least six fields; a non-blank sixth overrides the default
        ' version.
        If UBound(values) > 4 Then
            If Trim(values(5)) > "" Then '对应特定R版本的数据集
                RrelVersion = values(5)
            End If
        End If

        ' Node itmtb + 1 is node curNode, whose children are dropped before the script is
        ' regenerated.
        trvw.Nodes(itmtb + 1).Nodes().Clear()

        On Error Resume Next

        ' A missing folder is created; an existing one has its files, but not subfolders, deleted,
        ' so only freshly written output remains.
        If System.IO.Directory.Exists(a0.wkpath + "\" + ifbn) = False Then 'This path is a file
            System.IO.Directory.CreateDirectory(a0.wkpath + "\" + ifbn)
        Else
            Dim fileIn As String
            Dim filelist As String()
            filelist = System.IO.Directory.GetFiles(a0.wkpath + "\" + ifbn, "*.*")
            For Each fileIn In filelist
                System.IO.File.Delete(fileIn)
            Next
        End If

        Dim frpgmname As String = a0.wkpath + "\" + ifbn + "\" + ifbn + ".R"
        all_Rfunction.wrtRDataSteps(ifbn, frpgmname, 0, 1, 0, RrelVersion)
        Dim url As String = a0.wb3w + "?p=wrtRcode" + "&sr=CH&dd=" + ssid
        url = url + "&idx=" + tbidx + "&tbn=" + itmtb.ToString

        url = url + "&fnm=" + System.Web.HttpUtility.UrlEncode(ifbn)
        ' Existing "$" signs are removed before NUL separators become "$", so "a" NUL "b$c" turns
        ' into "a$bc" and "$" only ever separates items.
        Dim varseti As String = a0.strtbvset(itmtb).Replace("$", "")
        varseti = varseti.Replace(Chr(0), "$")
        url = url + "&pm=" + System.Web.HttpUtility.UrlEncode(varseti)

        wbr.Navigate(url)
    End Sub

    ''' <summary>
    ''' Follows wrtCode4theTable but reads strtdtitle and strtdvset by the given number, writes into
    ''' the shared datastep folder without clearing it, passes "0" as the version and navigates wbd.
    ''' </summary>
    Public Sub wrtCode4theDtmgNumber(ByVal theDtmgNumber As Integer)
        Dim values() As String = Split(a0.strtdtitle(theDtmgNumber), Chr(0))
        Dim RdataFile As String = values(0)
        Dim ifbn As String = values(1)
        Dim tbidx As String = values(2)
        Dim RrelVersion As String = Mid(a0.RdefaultVersion, 2, 3)

        If UBound(values) > 4 Then
            If Trim(values(5)) > "" Then '对应特定R版本的数据集
                RrelVersion = values(5)
            End If
        End If

        On Error Resume Next

        Dim frpgmname As String = a0.wkpath + "\datastep\" + ifbn + ".R"
        all_Rfunction.wrtRDataSteps("datastep", frpgmname, 0, 0, 0, "0")
        Dim url As String = a0.wb3w + "?p=wrtRdtmg" + "&sr=CH&dd=" + ssid
        url = url + "&idx=" + tbidx + "&tbn=" + theDtmgNumber.ToString
        url = url + "&fnm=" + System.Web.HttpUtility.UrlEncode(ifbn)
        Dim varseti As String = a0.strtdvset(theDtmgNumber).Replace("$", "")
        varseti = varseti.Replace(Chr(0), "$")
        url = url + "&pm=" + System.Web.HttpUtility.UrlEncode(varseti)

        wbd.Navigate(url)
    End Sub

    Public Sub writeProjectHTML()

        On Error Resume Next

        ' Deleting the whole folder and recreating it removes pages left from earlier builds; with
        ' errors skipped, a failed delete just leaves the old folder in use.
        Dim htmldir As String = a0.wkpath + "\" + a0.projname + "_website"
        If System.IO.Directory.Exists(htmldir) Then
            System.IO.Directory.Delete(htmldir, True)
        End If
        If System.IO.Directory.Exists(htmldir) = False Then 'This path is a file
            System.IO.Directory.CreateDirectory(htmldir)
        End If

        Dim homename As String = a0.wkpath + "\" + a0.projname + "_website\index.html"
        ' The projHTML document is a template whose xx...xx placeholders and empty title are
        ' filled from the project fields.
        Dim ht As String = all_Rfunction.projHTML.DocumentText.ToString
        ht = Replace(ht, "<title></title>", "<title>" + a0.projname + "</title>")
        ht = Replace(ht, "xxPROJNAMExx", a0.projname)
        ht = Replace(ht, "xxPROJDESPxx", a0.projdesp)
        ht = Replace(ht, "xxPROJSSDNAMExx", a0.ssdname)
        ht = Replace(ht, "xxPROJSSDPATHxx", a0.ssdpath)

        Dim sw As New IO.StreamWriter(homename, False, System.Text.Encoding.GetEncoding(rencode))
        sw.WriteLine(ht)
        sw.Close()

        Dim aboutname As String = a0.wkpath + "\" + a0.projname + "_website\" + a0.projname + ".htm"
        Dim swA As New IO.StreamWriter(aboutname, False, System.Text.Encoding.GetEncoding(rencode))
        Dim prjdsp As String = a0.projdesp
        ' A blank description falls back to the project name as the page heading.
        If prjdsp.Trim = "" Then prjdsp = a0.projname

        Dim ssdfname As String = a0.ssdpath + "\" + a0.ssdname + ".Rdata"
        Dim userstr As String = a0.username
        ' A non-empty user name becomes "name (email)"; otherwise the email stands alone.
        If userstr > "" Then
            userstr = userstr + " (" + a0.useremail + ")"
        Else
            userstr = a0.useremail
        End If

        swA.WriteLine("<!DOCTYPE html><HTML><head><meta http-equiv=Content-Type content=""text/html; charset=gb2312""></head><BODY>")
        swA.WriteLine("<font size=+1>" + prjdsp + "</font>")
        swA.WriteLine("<table width=99%>")
        swA.WriteLine("<tr><td align=""left"">Data: </td>" + "<td>" + ssdfname + "</td></tr>")
        swA.WriteLine("<tr><td align=""left"">By: </td>" + "<td>" + userstr + "</td></tr>")
        ' The date is taken when the page is written, not when the project changed.
        swA.WriteLine("<tr><td align=""left"">Date: </td>" + "<td>" + Format(Now, "yyyy-MM-dd") + "</td></tr>")
        swA.WriteLine("<tr><td align=""left"">Software: </td>" + "<td>EmpowerStats(易侕统计) http://www.analysis-suite.example </td></tr>")
        swA.WriteLine("<tr><td align=""left"">  </td>" + "<td>R (https://www.r-project.org/about.html)</td></tr>")
        swA.WriteLine("</table></body></html>")
        swA.Close()
    End Sub

    Public Sub viewProjectHTM()
        Dim homename As String = a0.wkpath + "\" + a0.projname + "_website\index.html"
        Dim inifname As String = a0.wkpath + "\" + a0.projname + ".ini"
        ' A missing index.html yields the earliest default time from GetLastWriteTime, so it
        ' counts as older and triggers regeneration.
        If System.IO.File.GetLastWriteTime(homename) < System.IO.File.GetLastWriteTime(inifname) Then
            writeProjectHTML()
            writeMenuHTML()
        End If
        If System.IO.File.Exists(homename) Then
            ShellStart(homename)
        End If
    End Sub

    Public Sub updateProjectHTM()
        ' Unlike viewProjectHTM, this regenerates every time before opening.
        writeProjectHTML()
        writeMenuHTML()
        Dim homename As String = a0.wkpath + "\" + a0.projname + "_website\index.html"
        If System.IO.File.Exists(homename) Then
            ShellStart(homename)
        End If
    End Sub

    Public Sub zipWebsite()

        On Error Resume Next
        Dim strzip As String = a0.myPath0 + "\zip.exe"
        ' Without zip.exe beside the program, a message is shown and nothing is packed.
        If System.IO.File.Exists(strzip) = False Then
            txtview.Text = "未发现 zip 程序！"
            Exit Sub
        End If
        Dim p As New ProcessStartInfo
        p.FileName = strzip
        ' Working from inside the website folder keeps paths in the archive relative, and the .zip
        ' is written one level up so it does not pack itself.
        p.Arguments = " -r """ + a0.wkpath + "\" + a0.projname + "_website.zip"" *.*"
        p.WorkingDirectory = a0.wkpath + "\" + a0.projname + "_website"

        Dim f As Process = Process.Start(p)
        ' Blocks until zip finishes so the existence check below sees the result.
        f.WaitForExit()
        f.Close()
        If System.IO.File.Exists(a0.wkpath + "\" + a0.projname + "_website.zip") Then
            Dim msg_uploadzip As String = a0.wkpath + "\" + a0.projname + "_website.zip 成功生成！"
            If a0.nprojhost > 0 Then
                Dim E_secu As MsgBoxResult = MsgBox(msg_uploadzip + vbNewLine + "你要上传.zip文件并发布项目网页吗?", MsgBoxStyle.YesNo)
                Dim fifo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(a0.wkpath + "\" + a0.projname + "_website.zip")
                Dim fsz As Long = (fifo.Length())
                ' The upload token encodes the user code, project name and zip size, and is built
                ' before the answer is checked.
                Dim wb3ssidpwd As String = transEmailPassword(a0.empowerUcode + ">>" + a0.projname + ">>" & fsz, 31)
                If E_secu = MsgBoxResult.Yes Then
                    ShellStart(a0.wb3w + "?p=uploadHtmlZip" + "&zz=" + wb3ssidpwd)
                End If
            Else
                MsgBox(msg_uploadzip)
            End If
        End If
    End Sub

    Public Sub runCode()
        Dim itmtb As Integer = curNode - 1
        ' Runs only when curNode is at least 2.
        If itmtb > 0 Then runCode4theTable(itmtb)
    End Sub

    Public Sub editCode()

        ' The current node's first child holds the script file name; fname2name turns it into the
        ' folder and base name used to locate the .R file.
        Dim base As Object = fname2name(trvw.Nodes(curNode).Nodes(0).Text.ToString.Trim)
        Dim frpgmname As String = a0.wkpath + "\" & base & "\" & base & ".R"
        Dim RVersion As Object = RFname2RVersion(frpgmname)

        chkWrtRprofile(RVersion)
        ' The quoted script path survives spaces; Shell does not wait, so this returns as soon as
        ' the R GUI starts.
        Shell(a0.msdpath + "\" & RVersion & "\bin\" & a0.osbitstr & "\Rgui.exe" & " --args " & Chr(34) & frpgmname & Chr(34), AppWinStyle.MinimizedFocus, False)

    End Sub

    Public Sub editCode2()
        ' Data-management scripts sit under node 1, picked by curNodeChild, and live in the shared
        ' datastep folder.
        Dim ifbn As Object = fname2name(trvw.Nodes(1).Nodes(curNodeChild).Text.ToString.Trim)
        Dim frpgmname As String = a0.wkpath + "\datastep\" & ifbn & ".R"
        Dim RVersion As Object = RFname2RVersion(frpgmname)

        chkWrtRprofile(RVersion)
        Shell(a0.msdpath + "\" & RVersion & "\bin\" & a0.osbitstr & "\Rgui.exe" & " --args " & Chr(34) & frpgmname & Chr(34), AppWinStyle.MinimizedFocus, False)
    End Sub

End Class
