' Builds and drives the main window's menus and its navigation tree. On load the form sizes itself
' and registers the eight top-level menus in menuObj. It rebuilds them from a0.addMenu through
' showMenu and searches the Program Files office folder for EXCEL.EXE. Each generated menu entry
' sends its click through menuItemClick to act2menuItemName, which decodes the entry's Name to
' open a form, call a method by name or open a web page. Tree selection sets the shared curNode
' and curNodeChild, which the resize handler reads, and trvwSelect swaps the right-hand panel
' between the text view and the browser.
Imports AlviVio.allsubs
Partial Public Class MainFrame
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches depth first: each immediate subfolder of sDir is checked for EXCEL.EXE, and a hit
    ''' is stored in excelExe and ends the current call; otherwise the search descends into that
    ''' subfolder before moving to the next sibling. A missing sDir ends that branch without error.
    ''' </summary>
    Public Sub getExcelEXE(ByVal sDir As String)
        Dim folder, strFilename As String

        Dim file As String
        Dim bRun As Boolean = False
        ' Get a list of subdirectories
        If System.IO.Directory.Exists(sDir) = False Then
            Exit Sub
        End If

        For Each folder In System.IO.Directory.GetDirectories(sDir)
            For Each file In System.IO.Directory.GetFiles(folder, "EXCEL.EXE")
                strFilename = file
                bRun = True
                excelExe = strFilename
                Exit Sub
            Next file
            If bRun = False Then
                getExcelEXE(folder)
            End If
        Next folder
    End Sub

    Private Sub MainFrame_rsize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Runs only when a node below index 1 is current and its child at index 1 is selected; the
        ' image is redrawn only if it is a PNG or GIF named in the browser's current document, so
        ' the display follows the new window size.
        If curNode > 1 And curNodeChild = 1 Then
            Dim shortname As String
            shortname = trvw.Nodes(curNode).Nodes(1).Text.ToString()
            Dim setname = fname2name(shortname)
            Dim extname As String = fname2extension(shortname).ToString.ToUpper
            If (extname = "PNG" Or extname = "GIF") And InStr(wb.DocumentText.ToString, shortname, CompareMethod.Text) > 0 Then
                Dim tname As String = a0.wkpath & "\" & setname & "\" & shortname
                showPNG2wb(tname)
            End If
        End If
    End Sub

    Private Sub MainFrame_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lastActDiaglogue = False
        Me.Text = a0.headline(0)
        ' Appends a new-release notice to the title when empowerDate is later than myVerDate.
        If a0.empowerDate > a0.myVerDate Then
            Me.Text = Me.Text + "  （新版本已发布）"
        End If

        ' The window takes 90% of the working area and is raised to 1050x750 only if the screen
        ' can hold it; for example, a 1280-wide area gives 1152, and an 1100-wide area gives 990,
        ' which is then raised to 1050.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width * 0.9
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Width < 1050 And Screen.PrimaryScreen.WorkingArea.Width >= 1050 Then Me.Width = 1050
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then Me.Height = 750

        openBlank = False
        ' The slot order matters: showMenu rebuilds menuObj(k) from the k-th "#####:#####" segment
        ' of a0.addMenu.
        menuObj(0) = menuProject
        menuObj(1) = menuData
        menuObj(2) = menuVariable
        menuObj(3) = menuAnalyze
        menuObj(4) = menuStatistics
        menuObj(5) = menuTools
        menuObj(6) = menuHelp
        menuObj(7) = menuMyAccount
        If a0.addMenu > "" Then showMenu()
        If a0.addForm > "" Then frmSet = Split(a0.addForm, "#####:#####")
        ' The folder search runs only while no Excel path is known.
        If excelExe = "" Then
            getExcelEXE(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToString + "\Microsoft Office")
        End If
    End Sub

    Public Sub showMenu()
        Dim subNum As Integer = 0
        Dim tt As String = ""
        ' Format: one segment per top menu. In a segment, ";" separates entries, the first being
        ' "x:Caption" for the menu text; each later entry is "Name:Caption", optionally followed
        ' by "Name:Caption" pairs for a submenu, and "~" as a name adds a separator. For example,
        ' "h:Help;O_about:About;~;W_p:Online:D_dl:Download" gives the caption Help, the item
        ' About, a separator and the item Online with the sub-item Download.
        Dim addmennum() As String = Split(Trim(a0.addMenu), "#####:#####")
        Dim k As Integer
        ' Segments past index 7 are ignored, and a blank segment leaves that menu as designed.
        For k = 0 To System.Math.Min(UBound(addmennum), 7)
            If Trim(addmennum(k)) > "" Then
                menuObj(k).DropDownItems.Clear()
                Dim dropMenuList() As String = Split(Trim(addmennum(k)), ";")
                menuObj(k).Text = Split(dropMenuList(0), ":")(1)
                Dim i As Integer
                For i = 1 To UBound(dropMenuList)
                    Dim innerAddnum() As String = Split(dropMenuList(i), ":")
                    If innerAddnum(0) = "~" Then
                        Dim tsp As New ToolStripSeparator()
                        menuObj(k).DropDownItems.Add(tsp)
                    Else
                        Dim tsmi As New ToolStripMenuItem
                        tsmi.Text = innerAddnum(1)
                        tsmi.Name = Trim(innerAddnum(0))
                        menuObj(k).DropDownItems.Add(tsmi)
                        AddHandler tsmi.Click, AddressOf menuItemClick
                        tt = Split(innerAddnum(0), "_", -1, CompareMethod.Binary)(0).ToUpper.Trim
                        ' The prefix before the first underscore sets availability: X always
                        ' disables the item, and T disables it when empowerUcode compares as a
                        ' string at or below "00000".
                        If tt = "X" Or (tt = "T" And a0.empowerUcode <= "00000") Then tsmi.Enabled = False
                        If UBound(innerAddnum) > 1 Then
                            Dim j As Integer
                            For j = 2 To UBound(innerAddnum) Step 2
                                If innerAddnum(j) = "~" Then
                                    Dim itsp As New ToolStripSeparator()
                                    tsmi.DropDownItems.Add(itsp)
                                Else
                                    tsmi.DropDownItems.Add(innerAddnum(j + 1), Nothing, AddressOf menuItemClick)
                                    ' Maps the pair position to the drop-down index: j=2 gives 0
                                    ' and j=4 gives 1.
                                    subNum = j / 2 - 1
                                    tsmi.DropDownItems(subNum).Name = innerAddnum(j)
                                    tt = Split(innerAddnum(j), "_", -1, CompareMethod.Binary)(0).ToUpper.Trim
                                    If tt = "X" Or (tt = "T" And a0.empowerUcode <= "00000") Then tsmi.DropDownItems(subNum).Enabled = False
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' A single handler serves every generated item and sub-item; the Name set in showMenu carries
    ''' the whole action.
    ''' </summary>
    Private Sub menuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tsmi As ToolStripMenuItem = sender
        Dim itemName As String = tsmi.Name.ToString.Trim
        act2menuItemName(itemName)
    End Sub

    ''' <summary>
    ''' The first underscore field picks the action: U opens a form, optionally through a numeric
    ''' table index; S calls a method by name; W and D open a web page; O shows the about dialog. A
    ''' name with no underscore is ignored.
    ''' </summary>
    Public Sub act2menuItemName(ByVal itemName As String)
        Dim tbl As Integer

        Dim CName() As String = Split(itemName, "_", -1, CompareMethod.Binary)
        If UBound(CName) < 1 Then Exit Sub
        ' From here on, a failing step, such as an unknown form or method name, is skipped and
        ' execution continues with the next statement.
        On Error Resume Next

        Dim act As String = ""
        Dim controlFile As Object = Nothing
        Dim wdType As String = CName(0).ToUpper.Trim
        If InStr("USWDO", wdType, CompareMethod.Text) < 0 Then Exit Sub

        Select Case wdType
            Case "U"
                ' Each U action advances the title to the next headline and wraps to 0 after the
                ' last.
                curHeadline += 1
                If curHeadline > UBound(a0.headline) Then curHeadline = 0
                Me.Text = a0.headline(curHeadline)
                Me.Refresh()
                If IsNumeric(CName(1)) Then
                    tbl = CName(1)
                    ' For "U_3_frmX", tbl is 3 and "_frmX" is found at position 4, so Mid from 5
                    ' yields "frmX".
                    act = Trim(Mid(itemName, InStr(itemName, "_" + CName(2), CompareMethod.Binary) + 1))
                    controlFile = ObjectFinder.CreateForm(act)
                    openTableByIndex(tbl, controlFile)
                Else
                    ' For "U_frmX", "_frmX" is found at position 2, so Mid from 3 yields "frmX".
                    act = Trim(Mid(itemName, InStr(itemName, "_" + CName(1), CompareMethod.Binary) + 1))
                    controlFile = ObjectFinder.CreateForm(act)
                    controlFile.show()
                    controlFile.focus()
                End If
                Exit Sub
            Case "S"
                act = Trim(Mid(itemName, InStr(itemName, "_" + CName(2), CompareMethod.Binary) + 1))
                ' For example, "S_Me_saveAll" calls Me.saveAll; a target other than Me, varvw or
                ' a0 does nothing.
                If CName(1) = "Me" Then CallByName(Me, act, CallType.Method)
                If CName(1) = "varvw" Then CallByName(varvw, act, CallType.Method)
                If CName(1) = "a0" Then CallByName(a0, act, CallType.Method)
                Exit Sub
            Case "W"
                ' W and D build the same URL: p is the second name field and ss is the email,
                ' password and ssid passed through transEmailPassword with 31. W shows the page in
                ' webshow, and D passes it to ShellStart.
                Dim tssid = transEmailPassword(a0.useremail & ">>" & a0.userpwd & ">>" & ssid, 31)
                Dim checkurl As String = a0.wb3w + "?p=" & CName(1) + "&sr=CH" + "&ss=" + tssid
                webshow.Show()
                webshow.Focus()
                webshow.WebBrowser1.Navigate(checkurl)
                Exit Sub
            Case "D"
                Dim tssid = transEmailPassword(a0.useremail & ">>" & a0.userpwd & ">>" & ssid, 31)
                Dim checkurl As String = a0.wb3w + "?p=" & CName(1) + "&sr=CH" + "&ss=" + tssid
                ShellStart(checkurl)
                Exit Sub
            Case "O"
                aboutme.ShowDialog()
                Exit Sub
        End Select
    End Sub

    Private Sub MainFrame_closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel is set before anything else, so the form stays open whichever button is chosen
        ' below.
        e.Cancel = True
        ' The prompt appears only for an open project with changes; Yes saves and continues,
        ' Cancel returns before logout, and No goes straight to logout.
        If openBlank = False And iniChanged() = True Then
            Dim kk As MsgBoxResult = MsgBox("你要保存项目吗？", MsgBoxStyle.YesNoCancel)
            If kk = vbYes Then saveProject1(False)
            If kk = vbCancel Then Exit Sub
        End If
        Dim logoutCheckurl As String = a0.wb3w + "?p=logout&dd=" + transEmailPassword(ssid, 31) + "&tbl=" + a0.tabl
        a0.wblogin.Navigate(logoutCheckurl)
    End Sub
    ''' <summary>
    ''' AfterSelect does not fire again for a node that is already selected, so a double-click is
    ''' how a top-level node is reloaded while the text view is showing.
    ''' </summary>
    Private Sub trvw_Select(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvw.NodeMouseDoubleClick
        If txtview.Visible = True And e.Node.Parent Is Nothing Then
            trvwSelect(e.Node)
        End If
    End Sub

    Private Sub trvw_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles trvw.AfterSelect
        menuGraph.Visible = False
        If e.Node Is Nothing Then
            Exit Sub
        End If
        ' curNode always holds a top-level index, and curNodeChild is -1 when the top-level node
        ' itself is selected.
        If e.Node.Parent Is Nothing Then
            curNode = e.Node.Index
            curNodeChild = -1
        Else
            curNode = e.Node.Parent.Index
            curNodeChild = e.Node.Index
        End If
        If curNode = 1 Then menuVariable.Enabled = True Else menuVariable.Enabled = False
        On Error Resume Next
        trvwSelect(e.Node)
    End Sub

    Private Sub trvwSelect(ByRef tt As TreeNode)

        If Not tt Is Nothing Then
            Dim rownum, tagNum As Integer
            If tt.Parent Is Nothing Then
                rownum = tt.Index
                ' For top-level nodes, 0 is the project, 1 moves the selection to its second
                ' child, which raises AfterSelect again, and any other index opens table form
                ' index-1, so node 2 opens table 1.
                Select Case rownum
                    Case 0
                        nodeProjectSelected()
                        varshow = 0
                        Exit Sub
                    Case 1
                        trvw.SelectedNode = trvw.Nodes(1).Nodes(1)
                        Exit Sub
                    Case Else
                        tagNum = tt.Index - 1
                        recallTableForm(tagNum)
                        varshow = 0
                        Exit Sub
                End Select

            End If

            tagNum = tt.Parent.Index

            ' Children of node 1 show variables: index 0 passes True, index 1 passes False, and
            ' index 2 and above open dtmg form index-1.
            If tagNum = 1 Then
                If tt.Index = 0 Then nodeVariablesSelected(True)
                If tt.Index = 1 Then nodeVariablesSelected(False)
                If tt.Index >= 2 Then
                    Dim nnmm As Integer = tt.Index - 1
                    recallDtmgForm(nnmm)
                    varshow = 0
                    Exit Sub
                End If
            Else
                SplitContainer1.Panel2.Controls.Clear()
                Dim nm = fname2name(tt.Text).trim
                Dim tname As String = a0.wkpath & "\" & nm & "\" & tt.Text
                ' The first child is read as text in encoding rencode; the others load in the
                ' browser, and menuGraph appears only for a lowercase "html" extension.
                If tt.Index = 0 Then
                    SplitContainer1.Panel2.Controls.Add(txtview)
                    txtview.Dock = DockStyle.Fill
                    If System.IO.File.Exists(tname) Then
                        Dim objReader As New System.IO.StreamReader(tname, System.Text.Encoding.GetEncoding(rencode))
                        txtview.Text = objReader.ReadToEnd()
                        objReader.Close()
                    Else
                        txtview.Text = "文件未找到"
                    End If
                Else
                    If Not System.IO.File.Exists(tname) Then
                        MsgBox("文件未找到")
                        Exit Sub
                    End If
                    SplitContainer1.Panel2.Controls.Add(wb)
                    wb.Dock = DockStyle.Fill
                    wb.Navigate(tname)
                    If fname2extension(tname) = "html" Then menuGraph.Visible = True

                End If
                statusMessage.Text = tname
                varshow = 0
            End If
        End If
    End Sub
End Class
