' Builds and drives the project tree and the panels beside it. Root node 0 is the project, root
' node 1 holds the dataset nodes, and each table or figure sits at root position i+1 with its R
' program and outputs as children. mainframe_getdata rebuilds those nodes from a0's null-separated
' title records. The click handler stores the clicked position in curNode and curNodeChild before
' building a context menu for that position. formload switches between the blank browser page and
' a loaded project. Saving runs in sequence: iniChanged has savetmpini write _tmp.inm and
' compare2ini compare it with the project .ini, and saveProject1 then moves _tmp.inm over the
' .ini.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports AlviVio.CrossThreadCalls
Imports AlviVio.HtmlIconv

Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles every mouse button, but only a right click gets a menu. Each menu's content depends
    ''' on the node's depth and index.
    ''' </summary>
    Private Sub Trvw_rClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvw.NodeMouseClick
        '右键打开菜单
        trvw.SelectedNode = e.Node
        ' For a root node only curNode changes, and curNodeChild keeps its previous value. For a
        ' child, curNode is the parent's index and curNodeChild is the child's index.
        If e.Node.Parent Is Nothing Then
            curNode = e.Node.Index
        Else
            curNode = e.Node.Parent.Index
            curNodeChild = e.Node.Index
        End If
        ' The position bookkeeping above has already run, so a left click also updates curNode and
        ' curNodeChild for later handlers.
        If e.Button <> MouseButtons.Right Then Exit Sub '----------------------------------------------------------------------------->>>

        Dim cms As New System.Windows.Forms.ContextMenuStrip
        Dim tbp, tplib As String
        Dim stn, nodeStrName As String
        Dim n, ndtf As Integer
        tbp = ""
        If e.Node.Parent Is Nothing Then '根结点
            '根结点
            If e.Node.Index = 0 Then
                ' When the website's index.html exists, the menu offers view, update and zip.
                ' Otherwise it only offers create, which uses the same update handler.
                If File.Exists(a0.wkpath & "\" & a0.projname & "_website\index.html") Then
                    cms.Items.Add("浏览 " & a0.projname & ".htm", Nothing, AddressOf viewProjectHTM)
                    cms.Items.Add("更新 " & a0.projname & ".htm", Nothing, AddressOf updateProjectHTM)
                    cms.Items.Add("打包网页 " & a0.projname & "_website.zip", Nothing, AddressOf zipWebsite)
                Else
                    cms.Items.Add("创建 " & a0.projname & ".htm", Nothing, AddressOf updateProjectHTM)
                End If
                cms.Items.Add("清理项目目录", Nothing, AddressOf cleanProject)
                cms.Items.Add("打包项目: " & a0.projname & ".zip", Nothing, AddressOf zipProject)
            ElseIf e.Node.Index > 1 Then
                '表图
                tbp = "表/图"
                ' Tables are placed at root position i+1 by mainframe_getdata, so subtracting 1
                ' recovers the table number; for example, node 3 is table 2.
                n = e.Node.Index - 1
                stn = Split(a0.strtbtitle(n), vbNullChar)(2)
                cms.Items.Add("编写R程序作此" & tbp, Nothing, AddressOf wrtCode4theTable0)
                cms.Items.Add("删除此" & tbp, Nothing, AddressOf deleteSelectedTable)
            End If
        ElseIf e.Node.Parent.Index = 1 Then
            '数据集结点
            If e.Node.Index = 1 Then
                ' The datasets node's child 1 gets the report menu. Children from index 2 are the
                ' data steps added by mainframe_getdata.
                If File.Exists(a0.wkpath & "\" & a0.projname & "_datadst.htm") Then
                    cms.Items.Add("浏览 " & a0.projname & "_datadst.htm", Nothing, AddressOf viewDataDstHTM)
                    cms.Items.Add("更新 " & a0.projname & "_datadst.htm", Nothing, AddressOf updateDataDstHTM)
                Else
                    cms.Items.Add("创建 " & a0.projname & "_datadst.htm", Nothing, AddressOf updateDataDstHTM)
                End If
                cms.Items.Add("查看 " & a0.projname & "_datastep.lst", Nothing, AddressOf createDatastepLST)
            ElseIf e.Node.Index >= 2 Then
                '数据处理结点
                tbp = e.Node.Text.ToString.Trim
                Dim filepath, fname As String, allfs() As String
                filepath = ""
                ' Lists every file in the datastep folder whose name is the step's node text
                ' followed by a dot and any extension. Each file becomes its own menu item, and
                ' all of them share one handler.
                allfs = Directory.GetFiles(a0.wkpath & "\datastep", tbp & ".*")
                For Each filepath In allfs  '显示已生成/改编的所有数据集文件
                    fname = allsubs.fname2fname(filepath)
                    cms.Items.Add(fname, Nothing, AddressOf viewdatastepOutputFile)
                Next filepath
                cms.Items.Add(New ToolStripSeparator)
                cms.Items.Add("调用R编改程序", Nothing, AddressOf editCode2)
                cms.Items.Add("删除此数据操作", Nothing, AddressOf deleteSelectedDtmg)

            End If
        ElseIf e.Node.Parent.Index > 1 Then
            '表图文件结点
            tbp = allsubs.fname2name(e.Node.Text.ToString.Trim)
            ' The folder name comes from allsubs.fname2name applied to the child's text, and the
            ' clicked file is looked up inside that folder.
            tplib = a0.wkpath & "\" & tbp & "\" & e.Node.Text.ToString.Trim
            ' The first child is the R program, because mainframe_getdata adds the .R node before
            ' any output. With no next sibling there are no outputs yet, so the menu says run
            ' instead of rerun.
            If e.Node.Index = 0 Then
                '第一个文件
                If e.Node.NextNode Is Nothing Then
                    cms.Items.Add("运行R程序", Nothing, AddressOf runCode)
                Else
                    cms.Items.Add("重新运行R程序", Nothing, AddressOf runCode)
                End If
                ' The log item appears only when a .log file sits beside the program, found by
                ' allsubs.fname2pname of its path.
                If File.Exists(allsubs.fname2pname(tplib) & ".log") Then cms.Items.Add("查看运行记录", Nothing, AddressOf viewCodeLog)
                cms.Items.Add("删除", Nothing, AddressOf deleteCode)
                cms.Items.Add("调用R编改程序", Nothing, AddressOf editCode)
            Else
                '输出的表图及其他文件
                Dim fname, fext, fn As String, FileArr() As String
                ' Output files are those in the table folder whose names start with the table
                ' name. The extension is upper-cased, so .sas, .SAS, .r and .R are all left out of
                ' the menu.
                FileArr = Directory.GetFiles(a0.wkpath & "\" & tbp, tbp & "*.*")
                For Each outFile As String In FileArr
                    fname = allsubs.fname2name(outFile)
                    fext = allsubs.fname2extension(outFile).ToString.ToUpper
                    fn = fname & "." & fext.ToLower
                    If fext = "SAS" Or fext = "R" Then
                    Else
                        cms.Items.Add(fn, Nothing, AddressOf viewOutputFile)
                    End If
                Next
            End If

        End If

        ' The menu opens at the mouse cursor, not at the node's bounds.
        cms.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub

    ''' <summary>
    ''' 控制目录树的展开与收起
    ''' </summary>
    Private Sub expandAll_trvw_Click(sender As System.Object, e As System.EventArgs) Handles expandAll_trvw.Click
        ' The button's caption also serves as the expanded/collapsed state. The compare ignores
        ' case.
        If StrComp(expandAll_trvw.Text, "打开全部", CompareMethod.Text) = 0 Then
            trvw.ExpandAll()
            expandAll_trvw.Text = "隐藏目录"
        Else
            trvw.CollapseAll()
            expandAll_trvw.Text = "打开全部"
        End If
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Keeps the expand button as wide as the tree panel after the splitter moves.
        expandAll_trvw.Width = SplitContainer1.SplitterDistance
    End Sub

    ''' <summary>
    ''' Field 2 of the table record must be numeric and field 3 names the form that
    ''' ObjectFinder.CreateForm builds. With On Error Resume Next, a record with too few fields does
    ''' not raise; execution just continues at the next statement.
    ''' </summary>
    Public Sub recallTableForm(theTableNumber As Integer)
        On Error Resume Next
        Dim n As Integer
        Dim st() As String, stn As String
        st = Split(a0.strtbtitle(theTableNumber), vbNullChar)
        stn = Trim(st(2))
        If Not IsNumeric(stn) Then Exit Sub
        ' Implicit string-to-Integer conversion, reached only after IsNumeric has accepted the
        ' text.
        n = stn
        Dim s As Object
        s = ObjectFinder.CreateForm(Trim(st(3)))
        openTableForm(theTableNumber, s, n)
    End Sub

    ''' <summary>
    ''' Same parsing as recallTableForm, but on the data-step records in a0.strtdtitle. The result
    ''' still goes to openTableForm.
    ''' </summary>
    Public Sub recallDtmgForm(theDtmgNumber As Integer)
        On Error Resume Next
        Dim n As Integer
        Dim st() As String, stn, stsn As String

        st = Split(a0.strtdtitle(theDtmgNumber), vbNullChar)
        stn = Trim(st(2))
        stsn = Trim(st(0))
        If Not IsNumeric(stn) Then Exit Sub
        n = stn
        Dim s As Object
        s = ObjectFinder.CreateForm(Trim(st(3)))
        openTableForm(theDtmgNumber, s, n)
    End Sub

    Public Sub nodeProjectSelected()

        Dim asltvars As Boolean
        asltvars = False
        On Error Resume Next
        setproject_grp()
        SplitContainer1.Panel2.Controls.Clear()
        SplitContainer2.Panel1.Controls.Clear()
        SplitContainer2.Panel2.Controls.Clear()
        SplitContainer1.Panel2.Controls.Add(SplitContainer2)
        SplitContainer2.Panel1.Controls.Add(project_grp)
        project_grp.Visible = True
        lblsaved.Visible = False
        ' Puts the splitter 10 pixels from the right edge, so the project group takes nearly the
        ' whole width.
        SplitContainer2.SplitterDistance = SplitContainer2.Width - 10
        statusMessage.Text = txtprojdesp.Text
    End Sub

    Public Sub nodeVariablesSelected(ByVal showSelectedOnly As Boolean)
        '各DATASTEP结点结点
        Dim s As String
        On Error Resume Next
        ' When nothing is selected in varvw, the selection moves to the dataset report node
        ' instead and the panel rebuild is skipped.
        If showSelectedOnly Then
            If varvw.sltrows <= 0 Then
                trvw.SelectedNode = trvw.Nodes(1).Nodes(1)
                Exit Sub
            End If
        End If
        ' varshow 2 means all variables are already on screen, so a request for the full view is
        ' ignored. varshow 1 is the selected-only view, and formload sets 0 for the blank state.
        If Not showSelectedOnly And varshow = 2 Then
            Exit Sub
        End If
        SplitContainer1.Panel2.Controls.Clear()
        SplitContainer2.Panel1.Controls.Clear()
        SplitContainer2.Panel2.Controls.Clear()
        SplitContainer1.Panel2.Controls.Add(SplitContainer2)
        SplitContainer2.Panel1.Controls.Add(varvw) '变量值分布钟悬分隔的左右窗体
        SplitContainer2.Panel2.Controls.Add(dstvw)
        view_list.Hide()
        varvw.Columns(0).Width = 40
        varvw.Columns(1).Width = 40
        '-----------------------------------------
        If showSelectedOnly Then
            varvw.showSltVars()
            varshow = 1
        Else
            varvw.unHideAllVars()
            varshow = 2

        End If

        dstvw.showAllVarDist()

        ' Splits the right area evenly between the variable list and the distribution view.
        SplitContainer2.SplitterDistance = Int(SplitContainer2.Width / 2)
        s = ("数据文件：") & txtssdname.Text & ".Rdata" & "   记录数：" & CStr(a0.nobs) & "，变量数：" & CStr(a0.nv)
        ' New variables are stored after the original ones, at indices nv+1 to nnv. For example,
        ' nv=10 and nnv=13 reports 3 new variables.
        If a0.nnv > a0.nv Then   '有新变量
            s &= "  新创建的变量数：" & CStr(a0.nnv - a0.nv)
        End If
        statusMessage.Text = s
        '去掉varvw上选中变量的选中状态
        Dim li As Integer
        ' Runs backwards because each deselection removes an entry from SelectedIndices, and a
        ' forward index would skip items.
        For li = varvw.SelectedIndices.Count - 1 To 0 Step -1
            varvw.Items(varvw.SelectedIndices(li)).Selected = False
        Next li
        a0.vvidx = "" '清除选中的操作
    End Sub

    ''' <summary>
    ''' loadIndicator 0 shows the start page with no project, 1 loads the current project into the
    ''' tree, and any other value does nothing.
    ''' </summary>
    Public Sub formload(ByVal loadIndicator As Integer)
        On Error Resume Next
        Dim i As Integer
        Dim se As String
        '----------------------------------------------------------------------------------------------------
        se = transEmailPassword(a0.useremail & ">>" & a0.userpwd, 31)
        If loadIndicator = 0 Then
            ' The browser is set up only on the first blank load. Later calls with 0 only reset
            ' flags and menu items.
            If Not openBlank Then
                SplitContainer1.Visible = True
                SplitContainer2.Visible = False
                trvw.Visible = False
                txtview.Visible = False
                expandAll_trvw.Visible = False
                SplitContainer1.SplitterDistance = 0
                Dim url As String
                For i = 1 To 4
                    menuObj(i).Enabled = False
                Next
                SplitContainer1.Panel2.Controls.Add(wb)
                wb.Dock = DockStyle.Fill
                url = a0.wb3w & "?p=page0&sr=CH&ss=" & se
                wb.Navigate(url)
            End If
            openBlank = True
            varshow = 0
            menuObj(0).DropDownItems(2).Enabled = False
            menuObj(0).DropDownItems(3).Enabled = False
        ElseIf loadIndicator = 1 Then

            ' Coming from the blank page, the browser is removed and the tree panel is restored to
            ' 150 pixels. Reloading over an open project instead empties the previous project's
            ' lists.
            If openBlank Then
                SplitContainer2.Visible = True
                SplitContainer1.Panel2.Controls.Remove(wb)
                expandAll_trvw.Visible = True
                expandAll_trvw.Width = 150
                SplitContainer1.SplitterDistance = 150
            Else
                varvw.Items.Clear()
                dstvw.Items.Clear()
            End If
            For i = 1 To 4
                menuObj(i).Enabled = True
            Next

            menuObj(0).DropDownItems(2).Enabled = True
            menuObj(0).DropDownItems(3).Enabled = True

            '载入该项目数据
            mainframe_getdata()
            openBlank = False
            varshow = 2
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from a0 and refreshes the project text boxes.
    ''' </summary>
    Public Sub mainframe_getdata()

        Dim i, j, n, emptyslot, lwi As Integer
        Dim lbx1() As String
        Dim lbx2, tbn, fn As String
        Dim se As String
        trvw.Visible = True
        project_grp.Visible = True
        wb.Visible = True
        txtview.Visible = True

        ' Root nodes 0 and 1 and dataset children 0 and 1 are fixed. Only the nodes added for
        ' tables and data steps are removed, walking backwards so indices stay valid.
        For j = trvw.Nodes.Count - 1 To 2 Step -1
            trvw.Nodes(j).Remove()
        Next j
        For j = trvw.Nodes(1).Nodes.Count - 1 To 2 Step -1
            trvw.Nodes(1).Nodes(j).Remove()
        Next j
        '-------------------------------------------------------
        txtprojname.Text = a0.projname
        txtwkpath.Text = a0.wkpath
        txtdstname.Text = a0.wkpath & "\" & a0.dstname
        txtssdpath.Text = a0.ssdpath
        txtssdname.Text = a0.ssdname
        txtprojdesp.Text = a0.projdesp
        txtlastdate.Text = a0.lastdate
        txtnobs.Text = CStr(a0.nobs)
        txtnvar.Text = CStr(a0.nv)
        '----------------------------------------------
        trvw.Nodes(0).Text = a0.projname
        '----------------------------------------------
        On Error Resume Next
        ' Fresh variable and distribution views replace the previous ones. Errors from here on are
        ' suppressed.
        varvw = New viewVariables
        varvw.getAllVariables()
        dstvw = New viewdatadist
        dstvw.showAllVarDist()
        '----------------------------------------------------------------------
        '数据集变量窗体调用子程序进行’初始化
        '--------------------------------------------------

        '这段子程序用于向窗体加载所有分析文件并加入择分析或文件不见了---------------------------
        For j = trvw.Nodes.Count - 1 To 2 Step -1
            trvw.Nodes(j).Remove()
        Next j
        '图表-----------------
        fn = ""
        ' Each table record splits on null characters into field 0 (node text), field 1 (folder
        ' and base file name) and field 2 (type code). Because the extra root nodes were just
        ' removed, table i lands at root index i+1.
        For i = 1 To a0.ntable
            lbx1 = Split(a0.strtbtitle(i), vbNullChar)
            '----2008.6.5添加分析结果---------------
            trvw.Nodes.Add(lbx1(0).Trim)
            fn = a0.wkpath & "\" & lbx1(1) & "\" & lbx1(1) & ".R"
            If System.IO.File.Exists(fn) Then
                trvw.Nodes(i + 1).Nodes.Add(lbx1(1) & ".R")
            End If
            '添加输出图片
            Dim fn2 As String
            lwi = 0
            ' For type codes 8, 11, 10 and 191 a .png output is looked for first. lwi records that
            ' one output child has been added.
            Select Case lbx1(2)
                'LST7坐标图 ; LST8列表；LST9直方图 ; LST10描述性统计表； LST11频数表 ; 
                Case 8, 11, 10, 191
                    fn2 = a0.wkpath & "\" & lbx1(1) & "\" & lbx1(1) & ".png"
                    If System.IO.File.Exists(fn2) Then
                        trvw.Nodes(i + 1).Nodes.Add(lbx1(1) & ".png")
                        lwi = 1
                    End If
            End Select
            '添加HTM或TXT结果
            If lwi = 0 Then
                fn2 = (a0.wkpath & "\" & lbx1(1) & "\" & lbx1(1) & ".htm")
                If System.IO.File.Exists(fn2) Then
                    trvw.Nodes(i + 1).Nodes.Add(lbx1(1) & ".htm")
                    lwi = 1
                ElseIf System.IO.File.Exists(fn2 & "l") Then
                    trvw.Nodes(i + 1).Nodes.Add(lbx1(1) & ".html")
                    lwi = 1
                End If
            End If
            If lwi = 0 Then
                fn2 = (a0.wkpath & "\" & lbx1(1) & "\" & lbx1(1) & ".txt")
                If System.IO.File.Exists(fn2) Then
                    trvw.Nodes(i + 1).Nodes.Add(lbx1(1) & ".txt")
                End If
            End If

        Next i
        '数据处理/改编
        For i = 1 To a0.ndtmg
            ' Data steps are added after the two fixed dataset children, so step i sits at child
            ' index i+1. That matches the click handler's test Index >= 2.
            lbx1 = Split(a0.strtdtitle(i), vbNullChar)
            trvw.Nodes(1).Nodes.Add(lbx1(1).Trim)
        Next i
        curNode = 1
        project_grp.Visible = False
        trvw.CollapseAll()
        trvw.Nodes(1).Expand()
        ' Selecting the root first means the final assignment changes the selection even when the
        ' dataset report node was already selected.
        trvw.SelectedNode = trvw.Nodes(0)
        trvw.SelectedNode = trvw.Nodes(1).Nodes(1)
    End Sub

    ''' <summary>
    ''' Expects _tmp.inm to exist, written by savetmpini, normally through iniChanged. Without On
    ''' Error, a missing temp file makes File.Move throw to the caller after the old .ini has
    ''' already been deleted.
    ''' </summary>
    Public Sub saveProject1(showMsgIndicator As Boolean)
        Dim fn1, fn2 As String
        If a0.wkpath = "" Or a0.projname = "" Then
            Exit Sub
        End If
        '设置或获取相关信息-----------------------------------------------------------------------------------
        fn1 = a0.wkpath & "\" & a0.projname & ".ini"
        fn2 = a0.wkpath & "\" & "_tmp.inm"
        If File.Exists(fn1) Then File.Delete(fn1)
        File.Move(fn2, fn1)
        a1_openproject.writemsd()
        If showMsgIndicator Then MsgBox(fn1 & " 已保存！")
        ' The root text is refreshed because iniChanged may have renamed a0.projname.
        trvw.Nodes(0).Text = a0.projname
    End Sub

    ''' <summary>
    ''' Besides answering, this has side effects: it may rename the project from the text box and it
    ''' always rewrites _tmp.inm when a project is open. It returns True for result 1 and also for
    ''' 2, which covers a missing .ini (for example after a rename) or a changed first field.
    ''' </summary>
    Public Function iniChanged() As Boolean
        Dim fn1, fn2, stn1 As String
        '检测项目名
        If (a0.wkpath = "") Or (a0.projname = "") Or openBlank Then
            iniChanged = False
            Exit Function
        End If
        '保存目前项目名，新的项目名存在a0.projname--------------------------------------
        If StrComp(a0.projname, txtprojname.Text.Trim, CompareMethod.Text) Then
            If Not IsValidPName(txtprojname.Text.ToString) Then
                txtprojname.Text = a0.projname
            Else
                a0.projname = txtprojname.Text.Trim
            End If
        End If
        '获取相信信息，形成新的_tmp.inm文件-----------------------------------------------------------------------------------
        fn1 = a0.wkpath & "\" & a0.projname & ".ini"
        fn2 = a0.wkpath & "\" & "_tmp.inm"
        If Not savetmpini() Then
            iniChanged = False
            Exit Function
        End If
        '检测两者否变动
        If compare2ini(fn1, fn2) = 0 Then '完全没有变动，则结束
            iniChanged = False
            Exit Function
        End If
        iniChanged = True
    End Function

    Function compare2ini(ByVal iniFname1 As String, iniFname2 As String) As Integer
        '两者是不可能全同的，因为其中显示时间。
        '但只要占存时间行之前的内容相同即为没有变化
        '保存或读取时一定忽略时间这一行
        '若没有找到其中一文件则返回2
        '返回1则是项目文件已更，有需要保存
        '返回0则是项目文件没更，没有需要保存
        Dim rng As String
        Dim st1, st2, xst1, xst2 As String
        If Not File.Exists(iniFname1) Then
            Return 2
        End If
        If Not File.Exists(iniFname2) Then
            Return 2
        End If
        ' Both files are read with the rencode encoding, the same one savetmpini writes with.
        Dim objReader As New System.IO.StreamReader(iniFname1, System.Text.Encoding.GetEncoding(rencode))
        st1 = objReader.ReadLine
        ' The first null-separated field of the first line is the project name, as written by
        ' savetmpini.
        xst1 = Split(st1, vbNullChar)(0)
        Do While objReader.Peek <> -1
            rng = objReader.ReadLine
            ' A line is appended only if more text follows it, so the last line is never added.
            ' For lines A, B, C the result is "A" & vbCrLf & "B". This drops the trailing
            ' startdatetime line written by savetmpini.
            If objReader.Peek <> -1 Then
                st1 = st1 & vbCrLf & rng
            End If
        Loop
        objReader.Close()
        '--------------------------------------------------------------------------
        Dim objReader2 As New System.IO.StreamReader(iniFname2, System.Text.Encoding.GetEncoding(rencode)) 'Gb2312,GB18030,UTF-8
        st2 = objReader2.ReadLine
        xst2 = Split(st2, vbNullChar)(0)
        Do While objReader2.Peek <> -1
            rng = objReader2.ReadLine
            If objReader2.Peek <> -1 Then
                st2 = st2 & vbCrLf & rng
            End If
        Loop
        objReader2.Close()
        '-----------------------------------------------------------------------
        If xst1 <> xst2 Then Return 2
        If st1 = st2 Then
            Return 0 '可以不保存
        Else
            Return 1 '需要保存
        End If
    End Function

    ''' <summary>
    ''' Writes the current project state to _tmp.inm and returns True; any error jumps to 100 and
    ''' returns False. The line order must match what compare2ini and the project loader expect.
    ''' </summary>
    Function savetmpini() As Boolean
        On Error GoTo 100
        Dim fn1 As String
        fn1 = a0.wkpath & "\" & "_tmp.inm"
        Dim targetsav As String
        targetsav = txtprojname.Text & vbNullChar & txtprojdesp.Text
        '目标数据集与之所在的目录
        Dim ssdp As String
        ssdp = a0.ssdpath
        ' Local R runs use backslash separators for the dataset path, otherwise a forward slash is
        ' used.
        If a0.runpcR Then
            ssdp = ssdp & "\" & a0.ssdname
        Else '将要在unix上运行的，全部文件分隔符必须为'/'
            ssdp = ssdp & "/" & a0.ssdname
        End If
        '目标数据集与之所在的目录
        targetsav = targetsav & vbCrLf & a0.wkpath & vbNullChar & ssdp & vbNullChar & a0.dstname
        '原始数据集的变量个数、名称
        targetsav = targetsav & vbCrLf & CStr(a0.nv)
        For i = 1 To a0.nv
            targetsav = targetsav & vbCrLf & a0.vtxt(i) '正式变量全转为大写——这一点一定不能改变的！！
        Next i
        '将所有分析过的数据集进行排除之操作
        targetsav = targetsav & vbCrLf & CStr(a0.npopslt) & vbNullChar & "TRUE"
        For i = 1 To a0.npopslt
            targetsav = targetsav & vbCrLf & a0.popslt(i)
        Next i
        '新增变量及数据集其他时间操作
        targetsav = targetsav & vbCrLf & CStr(a0.nv) & vbNullChar & CStr(a0.nnv) & vbNullChar & "TRUE"
        For i = a0.nv + 1 To a0.nnv
            targetsav = targetsav & vbCrLf & a0.vtxt(i) '新生变量全转为大写——这一点一定不能改变的！！
        Next i
        Dim rtxt2 As String
        rtxt2 = ""
        targetsav = targetsav & vbCrLf & Trim(rtxt2)
        '其他选项
        targetsav = targetsav & vbCrLf & a0.yvar & vbCrLf & a0.xvar
        targetsav = targetsav & vbCrLf & a0.covf & vbCrLf & a0.covp
        targetsav = targetsav & vbCrLf & a0.colvar & vbCrLf & a0.byvar
        targetsav = targetsav & vbCrLf & a0.geesubj & vbCrLf & a0.geetype
        targetsav = targetsav & vbCrLf & a0.bindcov1 & vbCrLf & a0.bindcov2

        ' The table and data-step counts are tab-separated, unlike the null-separated fields
        ' elsewhere. Each table and each data step then writes three lines: title, parameters and
        ' variable set.
        targetsav = targetsav & vbCrLf & CStr(a0.ntable) & Chr(9) & CStr(a0.ndtmg)
        For i = 1 To a0.ntable
            targetsav = targetsav & vbCrLf & a0.strtbtitle(i)
            targetsav = targetsav & vbCrLf & a0.strtbparm(i)
            targetsav = targetsav & vbCrLf & a0.strtbvset(i)
        Next i
        For i = 1 To a0.ndtmg
            targetsav = targetsav & vbCrLf & a0.strtdtitle(i)
            targetsav = targetsav & vbCrLf & a0.strtdparm(i)
            targetsav = targetsav & vbCrLf & a0.strtdvset(i)
        Next i
        ' The timestamp is written last, and compare2ini skips the last line, so a save with only
        ' a new time does not count as a change.
        targetsav = targetsav & vbCrLf & a0.startdatetime
        ' Passing False for append overwrites any previous _tmp.inm.
        Dim objWriter As New System.IO.StreamWriter(fn1, False, System.Text.Encoding.GetEncoding(rencode))
        objWriter.WriteLine(targetsav)
        objWriter.Close()
        Return True
100:
        Return False
    End Function

End Class
