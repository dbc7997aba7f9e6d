Imports System.Text
Imports System.IO

Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    'Open R with mycode.R
    Public Sub openR()
        '检查.Rprofile
        chkWrtRprofile(a0.RdefaultVersion)
        '写Rcode
        wrtMyCode()

        Dim fname As String = a0.wkpath + "\mycode\mycode.R"
        ' Rgui.exe is found by replacing the Rterm.exe file name in the configured R path. The
        ' script path goes after --args in quotes, so spaces in the working folder survive. Window
        ' style 2 opens R minimized with focus.
        Shell(a0.sasexename.Replace("\Rterm.exe", "\Rgui.exe") & " --args """ & fname & """", 2)
    End Sub

    'Whether target lies inside folder
    Private Function pathInFolder(ByVal folder As String, ByVal target As String) As Boolean
        ' The folder gets exactly one trailing backslash, so "C:\w" becomes "C:\w\" and a sibling
        ' path such as "C:\wx\f" does not match by prefix. GetFullPath also resolves ".." parts:
        ' for example "C:\w\a\..\..\x" becomes "C:\x", which then fails the test.
        Dim baseFull As String = Path.GetFullPath(folder.TrimEnd("\"c, "/"c) & "\")
        Dim targetFull As String = Path.GetFullPath(target)
        ' Case is ignored, as in Windows paths. The folder itself does not count as inside,
        ' because "C:\w" does not start with "C:\w\".
        Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    'Show PNG on wb
    Private Sub showPNG2wb(ByVal pngname As String)
        Dim activeimg As Bitmap
        ' The bitmap is opened only to read its pixel size and is disposed at once. This releases
        ' the file before the browser loads the same image.
        activeimg = New Bitmap(pngname)
        Dim i_Width, i_Height As Integer
        i_Width = activeimg.Width
        i_Height = activeimg.Height
        activeimg.Dispose()

        Dim img_Width, img_Height As Double
        ' Each side is the larger of 90% of the browser control and the image's own size. For
        ' example, an 800-wide browser and a 600-wide image give 720, while a 1000-wide image
        ' stays 1000. Width and height are chosen separately.
        img_Width = Math.Max(Math.Floor(wb.Width * 0.9), i_Width)
        img_Height = Math.Max(Math.Floor(wb.Height * 0.9), i_Height)

        Dim str As String
        ' The page holds only the image, with the full file path as its src and the computed size
        ' as inline style.
        str = "<!DOCTYPE html><html><body><img src=" & """" & pngname & """" & " style=""height: " & img_Height & "px; width: " & img_Width & "px""></body></html>"

        ' OpenNew(True) replaces the current page, so repeated calls from MainFrame_rsize redraw
        ' the image instead of appending copies.
        wb.Document.OpenNew(True)
        wb.Document.Write(str)
    End Sub

    ''' <summary>
    ''' The reply is split on "##&lt;-&gt;##". ARR(1) is a numeric code and ARR(2) is the table
    ''' position. ARR(3) names the set whose folder and script receive the output. The R code, extra
    ''' files and package list sit between their own markers in the same text.
    ''' </summary>
    Private Sub wbr_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbr.DocumentCompleted
        Dim URL, wbd, RC, ARR(), SAVEFILE, dowork(), wrtfiles() As String
        Dim i As Integer
        Dim errmsg, pkgC, pkgsC() As String
        Dim wfileC As String
        Dim appendC As String
        Dim sw As StreamWriter

        ' wbr can load other pages, and only the wrtRcode reply is handled here.
        URL = wbr.Url.ToString

        'only for p=wrtRcode
        If InStr(URL, "p=wrtRcode", vbTextCompare) <= 0 Then Exit Sub

        wbd = wbr.DocumentText.ToString

        ARR = Split(wbd, "##<->##")
        ' Fewer than five "##<->##" parts means the page is not a reply in the expected form. The
        ' user is then told either to use fewer variables, when the URL is over 2083 characters,
        ' or the page title.
        If UBound(ARR) < 4 Then   'null
            ' With a page that has no "title>", the title lookup fails, errmsg stays empty and an
            ' empty message box is shown.
            On Error Resume Next
            errmsg = ""
            Dim urllen As Integer = Len(URL)
            If urllen > 2083 Then
                errmsg = "请减少变量数重试！"
            Else
                ' For example, "<title>Server Error</title>" gives "Server Error, 请重试！".
                errmsg = Split(Split(ARR(0), "title>")(1), "<")(0) & ", 请重试！"
            End If
            MsgBox(errmsg, vbOKOnly, Nothing)
            Exit Sub
        End If

        If IsNumeric(ARR(1)) = False Then Exit Sub

        RC = ARR(1)
        ' The R code is the text between the first two "###R code###" markers, so the reply needs
        ' at least two of them.
        dowork = Split(wbd, "###R code###")
        If UBound(dowork) < 2 Then Exit Sub

        '2015-04-26 只包含"###Write File###"
        wrtfiles = Split(wbd, "###Write File###")
        ' Every piece between the first and last "###Write File###" marker is tried. Only pieces
        ' with exactly one "###FNAME###" are written, with the file name before it and the content
        ' after it.
        If UBound(wrtfiles) > 1 Then
            For i = 1 To UBound(wrtfiles) - 1
                Dim tmpS() As String
                tmpS = Split(wrtfiles(i), "###FNAME###")
                If UBound(tmpS) <> 1 Then
                    Continue For
                Else
                    '写入文件
                    wfileC = a0.wkpath & "\" & Trim(ARR(3)) & "\" & Trim(tmpS(0))
                    ' The file must resolve inside both the set folder and wkpath, otherwise it is
                    ' skipped. For example, a name "..\..\x.R" resolves outside and is dropped.
                    If Not pathInFolder(a0.wkpath & "\" & Trim(ARR(3)), wfileC) OrElse Not pathInFolder(a0.wkpath, wfileC) Then Continue For
                    ' Extra files are overwritten (append False) in the rencode encoding used for
                    ' all project text.
                    Dim swC As New StreamWriter(wfileC, False, Encoding.GetEncoding(rencode))
                    swC.WriteLine(Trim(tmpS(1)))
                    swC.Close()
                End If
            Next
        End If

        'required package 返回packages 被调用packages
        pkgC = ""
        pkgsC = Split(wbd, "##R package##")
        appendC = ""
        ' The package list is the text between the first two "##R package##" markers, separated by
        ' spaces. For example, "MASS  nlme" gives two library() lines loading from R.LibLocation;
        ' the empty item from the double space is skipped.
        If UBound(pkgsC) > 1 Then pkgC = Trim(pkgsC(1))
        If pkgC > "" Then
            pkgsC = Split(pkgC, " ")
            For i = 0 To UBound(pkgsC)
                If Trim(pkgsC(i)) > "" Then
                    appendC = appendC & vbCrLf & "library(" & pkgsC(i) & ",lib.loc=R.LibLocation)"
                End If
            Next
        End If

        appendC = appendC & vbCrLf & dowork(1).Replace(Chr(10), vbCrLf)

        ' The output is appended to <wkpath>\<set>\<set>.R, and only when that script already
        ' exists. The reply never creates it.
        SAVEFILE = a0.wkpath & "\" & Trim(ARR(3)) & "\" & ARR(3) + ".R"
        If Not pathInFolder(a0.wkpath & "\" & Trim(ARR(3)), SAVEFILE) OrElse Not pathInFolder(a0.wkpath, SAVEFILE) Then Exit Sub
        If File.Exists(SAVEFILE) = False Then Exit Sub
        sw = New StreamWriter(SAVEFILE, True, Encoding.GetEncoding(rencode))
        sw.WriteLine(appendC)
        sw.Close()

        Dim objC = fname2name(SAVEFILE)
        If IsNumeric(ARR(2)) = False Then Exit Sub

        Dim insertPos As Integer
        ' Top-level node k holds table k-1 (as in trvwSelect), so table insertPos is node
        ' insertPos+1.
        insertPos = ARR(2)

        '添加节点 start
        trvw.Nodes(insertPos + 1).Nodes.Add(objC & ".R")
        trvw.Nodes(insertPos + 1).Expand()
        ' Selecting the new last child fires trvw_AfterSelect, which displays it.
        trvw.SelectedNode = trvw.Nodes(insertPos + 1).Nodes(trvw.Nodes(insertPos + 1).Nodes.Count - 1)
        '添加节点 end

        If a0.RwrtNrun = 1 Then runCode()
    End Sub

    ''' <summary>
    ''' This parses the same reply layout as wbr_DocumentCompleted, but for wrtRdtmg. The code is
    ''' appended to wkpath\datastep\&lt;name&gt;.R, an existing node of the variables node is
    ''' selected instead of a new one being added, and the script is then run with runCode4DTMG.
    ''' </summary>
    Private Sub wbd_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbd.DocumentCompleted
        Dim URL, wbdtxt, RC, ARR(), SAVEFILE, dowork(), wrtfiles() As String
        Dim i As Integer
        Dim errmsg, pkgC, pkgsC() As String
        Dim wfileC As String
        Dim appendC As String
        Dim sw As StreamWriter

        URL = wbd.Url.ToString

        'only for p=wrtRdtmg
        If InStr(URL, "p=wrtRdtmg", vbTextCompare) <= 0 Then Exit Sub

        wbdtxt = wbd.DocumentText.ToString

        ARR = Split(wbdtxt, "##<->##")
        If UBound(ARR) < 4 Then   'null
            On Error Resume Next
            errmsg = ""
            Dim urllen As Integer = Len(URL)
            If urllen > 2083 Then
                errmsg = "请减少变量数重试！"
            Else
                errmsg = Split(Split(ARR(0), "title>")(1), "<")(0) & ", 请重试！"
            End If
            MsgBox(errmsg, vbOKOnly, Nothing)
            Exit Sub
        End If

        If IsNumeric(ARR(1)) = False Then Exit Sub

        RC = ARR(1)
        dowork = Split(wbdtxt, "###R code###")
        If UBound(dowork) < 2 Then Exit Sub

        '2015-04-26 只包含"###Write File###"
        wrtfiles = Split(wbdtxt, "###Write File###")
        If UBound(wrtfiles) > 1 Then
            For i = 1 To UBound(wrtfiles) - 1
                Dim tmpS() As String
                tmpS = Split(wrtfiles(i), "###FNAME###")
                If UBound(tmpS) <> 1 Then
                    Continue For
                Else
                    '写入文件
                    wfileC = a0.wkpath & "\" & Trim(ARR(3)) & "\" & Trim(tmpS(0))
                    If Not pathInFolder(a0.wkpath & "\" & Trim(ARR(3)), wfileC) OrElse Not pathInFolder(a0.wkpath, wfileC) Then Continue For
                    Dim swC As New StreamWriter(wfileC, False, Encoding.GetEncoding(rencode))
                    swC.WriteLine(Trim(tmpS(1)))
                    swC.Close()
                End If
            Next
        End If

        'required package 返回packages 被调用packages
        pkgC = ""
        pkgsC = Split(wbdtxt, "##R package##")
        appendC = ""
        If UBound(pkgsC) > 1 Then pkgC = Trim(pkgsC(1))
        If pkgC > "" Then
            pkgsC = Split(pkgC, " ")
            For i = 0 To UBound(pkgsC)
                If Trim(pkgsC(i)) > "" Then
                    appendC = appendC & vbCrLf & "library(" & pkgsC(i) & ",lib.loc=R.LibLocation)"
                End If
            Next
        End If

        appendC = appendC & vbCrLf & dowork(1).Replace(Chr(10), vbCrLf)

        SAVEFILE = a0.wkpath & "\datastep\" & ARR(3) & ".R"
        ' Only the datastep folder is checked here, and the script must already exist there.
        If Not pathInFolder(a0.wkpath & "\datastep", SAVEFILE) Then Exit Sub
        If File.Exists(SAVEFILE) = False Then Exit Sub
        sw = New StreamWriter(SAVEFILE, True, Encoding.GetEncoding(rencode))
        sw.WriteLine(appendC)
        sw.Close()

        Dim objC = fname2name(SAVEFILE)
        If IsNumeric(ARR(2)) = False Then Exit Sub

        Dim insertPos As Integer
        insertPos = ARR(2)

        '添加节点 start

        trvw.Nodes(1).Expand()
        ' Child n of the variables node (n >= 2) opens form n-1 in trvwSelect, so child
        ' insertPos+1 is form insertPos. The selection fires AfterSelect.
        trvw.SelectedNode = trvw.Nodes(1).Nodes(insertPos + 1)

        ' RC is the numeric code from ARR(1) of the reply.
        runCode4DTMG(SAVEFILE, ARR(3), RC)
    End Sub

    'zip项目文件
    Public Sub zipProject()
        ' A leftover archive is removed first, so the archive is built fresh.
        If File.Exists(a0.wkpath & "\" & a0.projname & ".zip") = True Then
            File.Delete(a0.wkpath & "\" & a0.projname & ".zip")
        End If

        Dim zexe As String = a0.myPath0 & "\zip.exe"
        Dim pc As System.Diagnostics.Process
        ' zip.exe runs in wkpath with "-r <projname>.zip .", which recurses over the whole working
        ' folder. The archive is written inside the folder being zipped.
        pc = System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo With
                                          {.FileName = zexe, .WorkingDirectory = a0.wkpath, .Arguments = " -r """ & a0.projname & ".zip"" ."})
        ' The UI waits until zip ends. Any nonzero exit code is reported as a failure.
        pc.WaitForExit()
        Dim exitCode As Integer = pc.ExitCode
        pc.Close()

        If exitCode <> 0 Then
            MsgBox(a0.wkpath & "\" & a0.projname & ".zip 生成失败!")
            Exit Sub
        End If

        MsgBox(a0.wkpath & "\" & a0.projname & ".zip 成功生成!")
    End Sub

    Public Sub trvw_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvw.ItemDrag

        ' Every dragged node becomes the data of a Move drag. trvw_DragDrop decides whether to act
        ' on it.
        DoDragDrop(e.Item, DragDropEffects.Move)

    End Sub

    '3.拖曳到目标控件时的反应
    Public Sub trvw_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvw.DragEnter

        e.Effect = DragDropEffects.Move

    End Sub

    '4.真正执行动作的过程
    Public Sub trvw_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvw.DragDrop

        If trvw.SelectedNode Is Nothing Then Exit Sub

        ' Both the selected node and the dragged node must be top-level. Child nodes are never
        ' moved.
        If Not trvw.SelectedNode.Parent Is Nothing Then Exit Sub

        Dim treeNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        If treeNode Is Nothing OrElse Not treeNode.Parent Is Nothing Then Exit Sub   '只允许顶层的node进行拖曳

        Dim nodeindex As Integer = 0, selectedindex As Integer = 0, targetindex As Integer = 0, nextindex As Integer = 0

        nodeindex = treeNode.Index

        '返回鼠标座标
        Dim TargetPoint As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        '确定目标节点
        Dim TargetNode As TreeNode = DirectCast(sender, TreeView).GetNodeAt(TargetPoint)
        '执行节点移动动作

        If Not TargetNode Is Nothing Then
            targetindex = TargetNode.Index
            If TargetNode.Parent Is Nothing Then

                nextindex = targetindex
                selectedindex = nodeindex

                ' The target must be a table node (index 2 or above) and differ from the source.
                If nextindex <> selectedindex And targetindex >= 2 And nodeindex >= 1 Then

                    ' The table arrays are indexed by node index minus one. The source entries are
                    ' saved before the shift overwrites them.
                    Dim curbtitle = a0.strtbtitle(nodeindex - 1)
                    Dim curbvset = a0.strtbvset(nodeindex - 1)

                    Dim curbparm = a0.strtbparm(nodeindex - 1)

                    '调整
                    If targetindex < nodeindex Then
                        ' Moving up shifts the entries in between down by one. For example, node 5
                        ' to node 2 copies slot 3 to 4, 2 to 3 and 1 to 2, then puts the saved
                        ' slot 4 into slot 1.
                        For i = nodeindex - 1 To targetindex Step -1
                            a0.strtbtitle(i) = a0.strtbtitle(i - 1)
                            a0.strtbparm(i) = a0.strtbparm(i - 1)
                            a0.strtbvset(i) = a0.strtbvset(i - 1)
                        Next
                    Else
                        ' Moving down shifts them up. For example, node 2 to node 5 copies slot 2
                        ' to 1, 3 to 2 and 4 to 3, then puts the saved slot 1 into slot 4.
                        For i = nodeindex - 1 To targetindex - 2 Step 1
                            a0.strtbtitle(i) = a0.strtbtitle(i + 1)
                            a0.strtbparm(i) = a0.strtbparm(i + 1)
                            a0.strtbvset(i) = a0.strtbvset(i + 1)
                        Next
                    End If

                    a0.strtbtitle(targetindex - 1) = curbtitle
                    a0.strtbparm(targetindex - 1) = curbparm
                    a0.strtbvset(targetindex - 1) = curbvset

                    '更新treeview

                    If targetindex > nodeindex Then targetindex = targetindex + 1

                    ' For a downward move the index was raised by one, so the copy lands after the
                    ' target. Node 2 to node 5 inserts at 6, or appends when there are only six
                    ' nodes. After the source is removed, the copy ends up at 5.
                    If targetindex >= trvw.Nodes.Count Then

                        trvw.Nodes.Add(trvw.Nodes(nodeindex).Text)

                    Else

                        trvw.Nodes.Insert(targetindex, trvw.Nodes(nodeindex).Text)

                    End If

                    ' Inserting above the source pushes it down one. For example, source 5 with
                    ' target 2 becomes source 6.
                    If targetindex < nodeindex Then
                        nodeindex = nodeindex + 1
                    End If

                    'copy child node from trvw.nodes(nodeindex) to trvw.nodes(targetindex)
                    If trvw.Nodes(nodeindex).Nodes.Count > 0 Then
                        ' Only the text of each child is copied, one level deep.
                        For i = 0 To trvw.Nodes(nodeindex).Nodes.Count - 1
                            trvw.Nodes(targetindex).Nodes.Add(trvw.Nodes(nodeindex).Nodes(i).Text)
                        Next
                        ' Children are removed from last to first so the remaining indexes stay
                        ' valid.
                        For i = trvw.Nodes(nodeindex).Nodes.Count - 1 To 0 Step -1
                            trvw.Nodes(nodeindex).Nodes.RemoveAt(i)
                        Next
                    End If

                    trvw.Nodes.RemoveAt(nodeindex)

                    ' nextindex is the original target position. Selecting it fires AfterSelect,
                    ' which opens the moved table, and the index is clamped to the last node.
                    If nextindex >= trvw.Nodes.Count Then
                        nextindex = trvw.Nodes.Count - 1
                    End If

                    trvw.SelectedNode = trvw.Nodes(nextindex)

                End If
            End If
        End If
    End Sub

    Private Sub save2group1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save2group1.Click
        ' grp1upd = 1 makes updatePlot keep this value instead of re-reading the page's "group1"
        ' element.
        grp1 = wb.Document.GetElementById("selected").InnerText
        grp1upd = 1
        If MsgBox("是否更新图形 ? ==>", vbYesNo) = MsgBoxResult.Yes Then
            updatePlot()
        End If
    End Sub

    Private Sub save2group2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save2group2.Click
        grp2 = wb.Document.GetElementById("selected").InnerText
        grp2upd = 1
        If MsgBox("是否更新图形 ? ==>", vbYesNo) = MsgBoxResult.Yes Then
            updatePlot()
        End If
    End Sub

    Private Sub cleargroup1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cleargroup1.Click
        grp1 = ""
        grp1upd = 1
        If MsgBox("是否更新图形 ? ==>", vbYesNo) = MsgBoxResult.Yes Then
            updatePlot()
        End If
    End Sub

    Private Sub cleargroup2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cleargroup2.Click
        grp2 = ""
        grp2upd = 1
        If MsgBox("是否更新图形 ? ==>", vbYesNo) = MsgBoxResult.Yes Then
            updatePlot()
        End If
    End Sub

    'update plot
    Private Sub updatePlot()
        ' A missing page element or a failed file step is skipped rather than raised.
        On Error Resume Next
        If grp1upd = 0 Then grp1 = wb.Document.GetElementById("group1").InnerText
        If grp2upd = 0 Then grp2 = wb.Document.GetElementById("group2").InnerText
        ' When only group 2 has points, they move to group 1.
        If grp1 = "" And grp2 > "" Then
            grp1 = grp2
            grp2 = ""
        End If

        ' The flags are reset, so the next update reads the groups from the page again unless a
        ' button sets them.
        grp1upd = 0
        grp2upd = 0

        Dim URLstr, objC, rfile As String
        URLstr = wb.Url.ToString
        ' The set name comes from the current page URL, and the script is <set>\<set>.R beside it.
        objC = fname2name(URLstr)
        rfile = a0.wkpath & "\" & objC & "\" & objC & ".R"
        If File.Exists(rfile) = False Then Exit Sub

        Dim sr As StreamReader
        sr = New StreamReader(rfile, System.Text.Encoding.GetEncoding(rencode))
        Dim wbd As String
        wbd = sr.ReadToEnd()
        sr.Close()

        Dim ARR() As String
        ' The script must contain "######SELECT.POINTS######" twice. Only the text between the two
        ' markers is rewritten, and the parts before and after are kept.
        ARR = Split(wbd, "######SELECT.POINTS######")
        Dim sw As StreamWriter
        sw = New StreamWriter(rfile, False, System.Text.Encoding.GetEncoding(rencode))
        sw.WriteLine(ARR(0))
        sw.WriteLine("######SELECT.POINTS######")

        sw.WriteLine(" ")
        ' slt.0 has one 0 per tmp.id. Ids in group 1 are set to 1, then ids in group 2 to 2, so an
        ' id in both groups ends as 2. The groups are pasted into c(), so "3,7" gives
        ' tmp.grp1<-c(3,7).
        sw.WriteLine("slt.0<-rep(0,length(tmp.id))")
        sw.WriteLine("tmp.grp1<-c(" & grp1 & ")")
        sw.WriteLine("tmp.grp2<-c(" & grp2 & ")")
        sw.WriteLine("slt.0[match(tmp.grp1,tmp.id)]<-1")
        sw.WriteLine("slt.0[match(tmp.grp2,tmp.id)]<-2")
        sw.WriteLine(" ")

        sw.WriteLine("######SELECT.POINTS######")
        sw.WriteLine(ARR(2))
        sw.Close()

        'run R
        runRprogram(rfile, False, "")

        ' The residual view (psmooth 0) rewrites the HTML through switchPlot. The other view only
        ' reloads the page.
        If psmooth = 0 Then
            switchPlot(0)
        Else
            wb.Refresh()
        End If

    End Sub

    Private Sub comparegroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comparegroups.Click
        updatePlot()
    End Sub

    'Modify html file to switch plot
    Private Sub plotresd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles plotresd.Click
        switchPlot(0)
    End Sub

    Private Sub plotpred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles plotpred.Click
        switchPlot(1)
    End Sub

    ''' <summary>
    ''' The text between the two "//SWITCH" markers of &lt;set&gt;\&lt;set&gt;.html is replaced by
    ''' one script line. p = 0 selects r and p = 1 selects v; any other p leaves the block empty.
    ''' </summary>
    Private Sub switchPlot(ByVal p As Integer)
        On Error Resume Next
        psmooth = p

        Dim URLstr, objC, rfile As String
        URLstr = wb.Url.ToString
        objC = fname2name(URLstr)
        rfile = a0.wkpath & "\" & objC & "\" & objC & ".html"
        If File.Exists(rfile) = False Then Exit Sub

        Dim sr As StreamReader
        sr = New StreamReader(rfile, System.Text.Encoding.GetEncoding(rencode))
        Dim wbd As String
        wbd = sr.ReadToEnd()
        sr.Close()

        Dim ARR() As String
        ARR = Split(wbd, "//SWITCH")
        Dim sw As StreamWriter
        sw = New StreamWriter(rfile, False, System.Text.Encoding.GetEncoding(rencode))
        sw.WriteLine(ARR(0))
        sw.WriteLine("//SWITCH")

        If psmooth = 0 Then
            sw.WriteLine("var y = r; var psmooth = 0;")
        End If
        If psmooth = 1 Then
            sw.WriteLine("var y = v; var psmooth = 1;")
        End If

        sw.WriteLine("//SWITCH")
        sw.WriteLine(ARR(2))
        sw.Close()

        ' The reload picks up the rewritten file, because wb shows that page.
        wb.Refresh()
    End Sub

    Private Sub setproject_grp()
        btnviewProjHtml.Text = "浏览项目网页: " & a0.projname & ".htm"
        btnviewDatadstHtml.Text = "浏览数据分布网页: " & a0.projname & "_datadst.htm"
        btnviewDatastepLst.Text = "查看新变量生成记录: " & a0.projname & "_datastep.lst"

        ' When a0.nprojhost is above 0, the caption also offers upload.
        If a0.nprojhost > 0 Then
            btnzipProjHtml.Text = "打包/上传项目网页: " & a0.projname & ".htm"
        Else
            btnzipProjHtml.Text = "打包项目网页: " & a0.projname & ".htm"
        End If

        ' The view and pack buttons are enabled only when the site's index.html exists, and the
        ' create button then reads as update.
        If File.Exists(a0.wkpath & "\" & a0.projname & "_website\index.html") = True Then
            btncreateProjHtml.Text = "更新项目网页: " & a0.projname & ".htm"
            btnviewProjHtml.Enabled = True
            btnzipProjHtml.Enabled = True
        Else
            btncreateProjHtml.Text = "创建项目网页: " & a0.projname & ".htm"
            btnviewProjHtml.Enabled = False
            btnzipProjHtml.Enabled = False
        End If

        btnzipProjPath.Text = "打包项目文件: " & a0.projname & ".zip"

        If File.Exists(a0.wkpath & "\" & a0.projname & "_datadst.htm") = True Then
            btncreateDatadstHtml.Text = "更新数据分布网页: " & a0.projname & "_datadst.htm"
            btnviewDatadstHtml.Enabled = True
        Else
            btncreateDatadstHtml.Text = "创建数据分布网页: " & a0.projname & "_datadst.htm"
            btnviewDatadstHtml.Enabled = False
        End If

        ' The datastep log button is enabled only while a0.nnv exceeds a0.nv.
        If a0.nnv > a0.nv Then
            btnviewDatastepLst.Enabled = True
        Else
            btnviewDatastepLst.Enabled = False
        End If
    End Sub

    Private Sub btncreateProjHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreateProjHtml.Click
        updateProjectHTM()
    End Sub

    Private Sub btnviewProjHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnviewProjHtml.Click
        viewProjectHTM()
    End Sub

    Private Sub btnzipProjHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnzipProjHtml.Click
        zipWebsite()
    End Sub

    Private Sub btncreateDatadstHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreateDatadstHtml.Click
        updateDataDstHTM()
    End Sub

    Private Sub btnviewDatadstHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnviewDatadstHtml.Click
        viewDataDstHTM()
    End Sub

    Private Sub btnviewDatastepLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnviewDatastepLst.Click
        createDatastepLST()
    End Sub

    Private Sub btnzipProjPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnzipProjPath.Click
        zipProject()
    End Sub

    Private Sub wb_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles wb.DocumentTitleChanged
        ' A page in wb can start a new project or open one by setting its title. The request goes
        ' through the "S" case of act2menuItemName as a method call on this form.
        If Trim(wb.DocumentTitle.ToString) = "createNew" Then act2menuItemName("S_Me_newproject")
        If Trim(wb.DocumentTitle.ToString) = "openProject" Then act2menuItemName("S_Me_openproject")
    End Sub

End Class
