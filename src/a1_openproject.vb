''' <summary>
''' A dialog that lets the user pick a project settings (.ini) file and loads it into the shared a0
''' fields. The file can come from a typed path, a file browser, the recent-project list or the
''' example folder. openProject drives the load: it resets a0, has openProjectIniFile parse the .ini
''' and find the data and .dst files, then calls a0.Readdst, and hides the dialog only if both
''' succeed. iniloadindex records which list is on screen, and writemsd uses it to decide whether
''' the current project heads the saved recent list. writemsd and readmsdProjects share a hidden
''' file at a0.msdFName: five header lines, then one project path per line.
''' </summary>
Public Class a1_openproject
    ''' <summary>
    ''' Holds 0 while the recent-project list is shown and 1 while the example list is shown;
    ''' addExampleProjects and addOldProjects switch it.
    ''' </summary>
    Dim iniloadindex As Integer
    Sub openProject()

        a0.a0_refresh(False)
        MainFrame.formload(0)
        ' A False return means the .ini is missing or malformed, or its data or .dst file was not
        ' found; the form stays open so another file can be chosen.
        If openProjectIniFile(txtprojectname.Text.Trim()) = False Then
            '打开失败
            Exit Sub
        End If
        If (a0.Readdst(False) = False) Then

            Exit Sub
        End If

        MainFrame.formload(1)
        Me.Hide()
        ' chkNewVar returns non-empty text only when it has something to report, and that text is
        ' shown after the dialog is hidden.
        Dim x = allsubs.chkNewVar()
        If (x > "") Then
            MsgBox(x, , )
        End If
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnopen.Click

        openProject()
        Exit Sub
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
        MainFrame.Focus()

    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Empower (*.ini)|*.ini"
        OpenFileDialog1.ShowDialog()
        Dim marr = OpenFileDialog1.FileName

        ' Cancelling the dialog leaves FileName empty, so the text box keeps its previous value.
        If Trim(marr) > "" Then
            txtprojectname.Text = marr
            ' The caret goes to the end so the tail of a long path stays visible.
            txtprojectname.Select(txtprojectname.Text.Length, 0)

        End If
    End Sub

    Private Sub txtprojectname_lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtprojectname.LostFocus
        ' An empty box is let through; only a non-empty path to a missing file is rejected and
        ' cleared.
        If Not IO.File.Exists(txtprojectname.Text.ToString) And txtprojectname.Text.ToString.Trim > "" Then
            MsgBox("文件未找到！")
            txtprojectname.Text = ""
            Exit Sub

        End If
        Exit Sub
    End Sub
    Public Function openProjectIniFile(iniFname As String) As Boolean
        ' An empty name passes this check, skips the temp-file recovery and is rejected further
        ' down before any reading.
        If Not IO.File.Exists(iniFname) And iniFname.Trim > "" Then
            MsgBox("文件不存在！")
            Return False
        End If

        Dim mynewpath As String = fname2path(iniFname)

        ' A leftover _tmp.inm in the project folder that is newer than the .ini is offered for
        ' recovery only when MainFrame.compare2ini returns 1; if accepted, it is read in place of
        ' the .ini.
        Dim tmpini = mynewpath & "\_tmp.inm"
        If IO.File.Exists(tmpini) Then
            If IO.File.GetLastWriteTime(tmpini) > IO.File.GetLastWriteTime(iniFname) Then
                Dim fcheck = MainFrame.compare2ini(iniFname, tmpini)
                If fcheck = 1 Then
                    If MsgBox("发现未保存的项目设置文件，你要恢复它吗?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        iniFname = tmpini
                    End If

                End If
            End If
        End If

        a0.a0_refresh(False)
        ' The result stays False until every read has succeeded, so any early exit or error jump
        ' reports failure.
        openProjectIniFile = False
        Dim testF = False
        ' Projects inside the examples folder take their data from that folder and skip the
        ' moved-project checks.
        If StrComp(a0.myPath0 & "\AlviVio_examples", mynewpath, CompareMethod.Text) = 0 Then
            testF = True
        End If
        If iniFname = "" Then
            Return False
        End If
        Dim FILE = New IO.StreamReader(iniFname, System.Text.Encoding.GetEncoding(rencode))
        Dim in1 As String

        Dim delimited() As String
        Dim delimiter As String = ChrW(0)
        Dim v As Integer = 0
        ' From here any runtime error, such as a short line leaving delimited(1) out of range or a
        ' non-numeric count, jumps to label 100 with the result still False.
        On Error GoTo 100
        in1 = FILE.ReadLine()
        delimited = Split(in1, delimiter)
        a0.projname = delimited(0)
        a0.projdesp = delimited(1)
        in1 = FILE.ReadLine()
        delimited = Split(in1, delimiter)
        ' The working path comes from where the .ini now sits, not from the directory recorded in
        ' its second line.
        a0.wkpath = mynewpath
        If Not IsValidString(a0.wkpath, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.:\/_-") Then
            MsgBox("Invalid project path: " & a0.wkpath)
            GoTo 100
        End If

        ' delimited(1) is the data file path without extension; if it has no directory part, the
        ' data is taken to sit beside the .ini.
        a0.ssdpath = fname2path(delimited(1))
        If a0.ssdpath = "" Then
            a0.ssdpath = a0.wkpath
        End If

        a0.ssdname = fname2name(delimited(1))
        a0.dstname = fname2fname(delimited(2))
        Dim statusCD0 As Boolean
        If testF Then
            a0.ssdpath = a0.myPath0 & "\AlviVio_examples"
            GoTo line2
        End If
        ' The folder differs from the recorded delimited(0), so the project was moved: the .Rdata
        ' file is looked for first in the new folder, then in the recorded one.
        If StrComp(mynewpath, delimited(0), CompareMethod.Text) <> 0 Then
            If a0.runpcR Then
                If IO.File.Exists(a0.wkpath & "\" & a0.ssdname & ".Rdata") Then
                    ' If the recorded data folder no longer exists, the copy in the new folder is
                    ' used without asking.
                    If Not IO.Directory.Exists(fname2path(delimited(1))) Then
                        a0.ssdpath = a0.wkpath
                        GoTo line2
                    End If
                    Dim outi = iniFname & " 来自 " & delimited(0) & ", 但 "
                    outi &= a0.ssdname & ".Rdata 发现在 " & mynewpath
                    outi &= vbNewLine & "你是要分析 " & a0.wkpath & "\" & a0.ssdname & ".Rdata 吗？"
                    If MsgBox(outi, MsgBoxStyle.YesNo, "数据文件路径已改变") = MsgBoxResult.Yes Then
                        a0.ssdpath = a0.wkpath
                    End If
                    GoTo line2

                End If
                If Not IO.File.Exists(delimited(0) & "\" & a0.ssdname & ".Rdata") Then
                    If IO.File.Exists(delimited(1) & ".Rdata") Then 'backward compartibale
                        IO.File.Copy(delimited(1) & ".Rdata", a0.wkpath & "\" & a0.ssdname & ".Rdata")
                    End If

                End If
                ' Leaving here skips the .ini error message at label 100, so the user sees only
                ' this data-file message.
                If Not IO.File.Exists(delimited(0) & "\" & a0.ssdname & ".Rdata") AndAlso Not IO.File.Exists(a0.wkpath & "\" & a0.ssdname & ".Rdata") Then
                    MsgBox("请将原始的数据文件: " & delimited(1) & ".Rdata 复制到：" & a0.wkpath, , "数据文件未找到")
                    FILE.Close()
                    Exit Function
                End If
            End If
        End If


line2:
        If a0.runpcR Then
            If Not IO.File.Exists(a0.ssdpath & "\" & a0.ssdname & ".Rdata") Then
                MsgBox("数据文件: " & a0.ssdpath & "\" & a0.ssdname & ".Rdata 未找到！", , "数据文件未找到")
                FILE.Close()
                Exit Function
            End If
        End If
        If Not IO.File.Exists(a0.wkpath & "\" & a0.dstname) Then
            MsgBox("请将数据分布文件（.dst）: " & delimited(0) & "\" & delimited(2) & " 移到 " & a0.wkpath, , ".dst 文件未找到")
            FILE.Close()
            Exit Function
        End If

        in1 = FILE.ReadLine()
        v = CInt(in1)
        a0.nv = 0
        For x1 As Integer = 1 To v
            in1 = Trim(FILE.ReadLine())
            If in1 > "" Then
                a0.nv += 1
                a0.vtxt(a0.nv) = in1
            End If
        Next
        ' statusCD0 stays True only if no block with a non-zero count was skipped; otherwise the
        ' analysis settings below are not read, yet the load still reports success.
        statusCD0 = True  'reading original variables
        in1 = FILE.ReadLine()
        delimited = Split(in1, delimiter)
        ' The second field is optional, and a line without it reads as False.
        If UBound(delimited) > 0 Then
            a0.createNewVarbyR = CBool(delimited(1))
        Else
            a0.createNewVarbyR = False
        End If

        a0.npopslt = 0
        v = delimited(0)
        If a0.createNewVarbyR Then
            For x1 As Integer = 1 To v
                in1 = Trim(FILE.ReadLine())
                If in1 > "" Then
                    a0.npopslt += 1
                    a0.popslt(a0.npopslt) = in1
                End If
            Next
        Else
            If v > 0 Then statusCD0 = False
            For x1 As Integer = 1 To v
                FILE.ReadLine()
            Next
        End If
        ' This header is start, end and an optional flag; end minus start lines follow. For
        ' example, 10, 12 and True append two names after the nv original ones.
        in1 = FILE.ReadLine()
        delimited = Split(in1, delimiter)
        If UBound(delimited) > 1 Then
            a0.createNewVarbyR = CBool(delimited(2))
        Else
            a0.createNewVarbyR = False
        End If
        Dim x As Double
        a0.nnv = a0.nv
        v = delimited(1) - delimited(0)
        Dim haveNew = False
        If a0.createNewVarbyR Then
            ' Blank lines in this block are not stored; they set haveNew, which triggers the
            ' selection rebuild below.
            For x = delimited(0) + 1 To delimited(1)
                in1 = Trim(FILE.ReadLine())
                If in1 > "" Then
                    a0.nnv += 1
                    a0.vtxt(a0.nnv) = in1
                Else
                    haveNew = True
                End If
            Next
        Else
            If v > 0 Then statusCD0 = False
            For x1 As Integer = 1 To v
                FILE.ReadLine()
            Next
        End If
        If statusCD0 Then
            a0.sltvars = Trim(FILE.ReadLine())
            ' With nv=10, nnv=12 and a saved selection of "1 5 12", indices above nv are dropped
            ' and every new index is appended, giving "1 5 11 12".
            If haveNew And a0.sltvars > "" Then
                delimited = Split(a0.sltvars, " ")
                a0.sltvars = ""
                For x1 As Integer = 0 To UBound(delimited)
                    If delimited(x1) > "" AndAlso delimited(x1) <= a0.nv Then a0.sltvars &= " " & delimited(x1)
                Next
                For x1 As Integer = a0.nv + 1 To a0.nnv
                    a0.sltvars &= " " & x1
                Next
                a0.sltvars = Trim(a0.sltvars)
            End If
            a0.yvar = FILE.ReadLine()
            a0.xvar = FILE.ReadLine()
            a0.covf = FILE.ReadLine()
            a0.covp = FILE.ReadLine()
            a0.colvar = FILE.ReadLine()
            a0.byvar = FILE.ReadLine()
            a0.geesubj = FILE.ReadLine()
            a0.geetype = FILE.ReadLine()
            Dim cov2line = FILE.ReadLine()
            Dim cov3line As String = ""
            Dim covfields() As String
            ' A numeric line here is already the table-count line; otherwise two bind.cov lines
            ' come first and the count line follows them.
            If Not IsNumeric(cov2line) Then '2 bind.cov lines
                a0.bindcov1 = cov2line
                a0.bindcov2 = FILE.ReadLine()
                cov3line = FILE.ReadLine()
            Else
                cov3line = cov2line
            End If
            ' This line is tab-separated: ntable and an optional ndtmg. For example "3<tab>1"
            ' reads three title/parameter/variable-set triples, then one more triple.
            covfields = Split(cov3line, vbTab)
            a0.ntable = CInt(covfields(0))
            If UBound(covfields) > 0 Then
                a0.ndtmg = CInt(covfields(1))
            Else
                a0.ndtmg = 0
            End If

            For x1 = 1 To a0.ntable
                a0.strtbtitle(x1) = FILE.ReadLine()
                a0.strtbparm(x1) = FILE.ReadLine()
                a0.strtbvset(x1) = FILE.ReadLine()
            Next
            For x1 = 1 To a0.ndtmg
                a0.strtdtitle(x1) = FILE.ReadLine()
                a0.strtdparm(x1) = FILE.ReadLine()
                a0.strtdvset(x1) = FILE.ReadLine()
            Next

            a0.lastdate = FILE.ReadLine()

        End If
        openProjectIniFile = True
100:
        ' This point is reached both by falling through and by an error jump; only the jump leaves
        ' the result False, and then a0 is reset with a0_refresh(True).
        If Not openProjectIniFile Then
            MsgBox("项目设置文件(.ini) 错误！")
            a0.a0_refresh(True)
        End If
        FILE.Close()
    End Function
    ''' <summary>
    ''' Rewrites the hidden settings file: a date line, a header line and three lines encoded by
    ''' transEmailPassword form the five lines readmsdProjects skips, and the recent-project paths
    ''' follow.
    ''' </summary>
    Sub writemsd()

        ' Errors are ignored silently, so a failed write can leave the file partial or unchanged.
        On Error Resume Next

        ' A start date later than the current clock clears rememberme; otherwise the start date is
        ' moved to now.
        If a0.startdatetime > Now Then
            a0.rememberme = False
        Else
            a0.startdatetime = Now
        End If
        ' The hidden attribute is removed before the file is opened for overwrite and restored
        ' after it is closed.
        System.IO.File.SetAttributes(a0.msdFName, IO.FileAttributes.Normal)
        Dim FILE As New System.IO.StreamWriter(a0.msdFName, False, System.Text.Encoding.GetEncoding(rencode))
        FILE.WriteLine(Format(a0.startdatetime, "yyyy-MM-dd"))

        FILE.WriteLine(a0.osbitstr & "@@" & a0.RdefaultVersion & "@@SAS/RAddon@@-A-B-C123DEF456GHI789@@100@@2011-12-31@@ZaltaVoInc")
        ' Only with rememberme are the user's own details stored; otherwise fixed lines fill the
        ' same three slots, which keeps the header at five lines.
        If a0.rememberme Then
            FILE.WriteLine(transEmailPassword("SAS/RAddon@@" & a0.userid & "@@0@@" & a0.expireDate & "@@ZaltaVoInc", 29))
            FILE.WriteLine(transEmailPassword("EmpowerStatsR@@" & a0.useremail & "@@ZaltaVo", 29))
            FILE.WriteLine(transEmailPassword("ZaltaVoInc@@" & a0.userpwd & "@@" & a0.userCatg & "@@SAS/RAddon", 29))
        Else
            FILE.WriteLine(transEmailPassword("SAS/RAddon@@-A-B-C123DEF456GHI789@@100@@2011-12-31@@ZaltaVoInc", 29))
            FILE.WriteLine(transEmailPassword("EmpowerStatsR@@guest@stats.example@@ZaltaVo", 29))
            FILE.WriteLine(transEmailPassword("ZaltaVoInc@@mypassword@@3@@SAS/RAddon", 29))
        End If

        Dim currini As String
        ' In recent-list mode the current project goes first and any case-insensitive duplicate is
        ' dropped: with list A, B, C and current B, the file gets B, A, C. In example mode the old
        ' list is written unchanged.
        If iniloadindex = 0 Then
            currini = a0.wkpath & "\" & a0.projname & ".ini"
            If a0.wkpath > "" Then FILE.WriteLine(currini)
            For x1 As Integer = 1 To a0.noldproject
                If StrComp(a0.oldproject(x1), currini, CompareMethod.Text) <> 0 Then FILE.WriteLine(a0.oldproject(x1))
            Next
        Else
            For x1 As Integer = 1 To a0.noldproject
                FILE.WriteLine(a0.oldproject(x1))
            Next
        End If

        FILE.Close()
        System.IO.File.SetAttributes(a0.msdFName, IO.FileAttributes.Hidden)
    End Sub
    ''' <summary>
    ''' Paths that no longer exist are dropped, and reading stops once 40 are kept.
    ''' </summary>
    Sub readmsdProjects()
        On Error Resume Next
        ' With no settings file, the recent list is simply empty.
        If Not IO.File.Exists(a0.msdFName) Then a0.noldproject = 0 : Exit Sub
        Dim currentini As String = ""
        Dim FILE As New System.IO.StreamReader(a0.msdFName, System.Text.Encoding.GetEncoding(rencode))
        For x1 As Integer = 1 To 5
            FILE.ReadLine()
        Next
        a0.noldproject = 0

        Do While FILE.Peek <> -1

            currentini = FILE.ReadLine()
            If IO.File.Exists(currentini) Then
                a0.noldproject += 1
                a0.oldproject(a0.noldproject) = currentini
                If a0.noldproject >= 40 Then Exit Do
            End If
        Loop
        FILE.Close()

    End Sub

    Private Sub lstrecentprojects_slt(sender As Object, e As EventArgs) Handles lstrecentprojects.SelectedIndexChanged
        If lstrecentprojects.SelectedIndex < 0 Then Exit Sub
        txtprojectname.Text = lstrecentprojects.SelectedItem.ToString

    End Sub
    ''' <summary>
    ''' idx 0 reloads the recent list from the settings file and idx 1 switches to the examples; any
    ''' other value leaves the list cleared.
    ''' </summary>
    Sub formload(idx As Integer)
        lstrecentprojects.Items.Clear()
        If idx = 0 Then
            iniloadindex = idx
            readmsdProjects()
            lstrecentprojects.Items.Clear()
            For x1 As Integer = 1 To a0.noldproject
                lstrecentprojects.Items.Add(a0.oldproject(x1))
            Next
        ElseIf idx = 1 Then
            addExampleProjects()
        End If
    End Sub

    Private Sub txtprojectname_click(sender As Object, e As EventArgs) Handles txtprojectname.Click
        txtprojectname.Select(txtprojectname.Text.Length, 0)
    End Sub

    Sub addExampleProjects()

        lstrecentprojects.Items.Clear()
        Dim curr1 = a0.myPath0 & "\AlviVio_examples", curr2 As String
        If Not IO.Directory.Exists(curr1) Then
            IO.Directory.CreateDirectory(curr1)
        End If
        ' Both dates are yyyy-MM-dd strings, so comparing them as strings orders them as dates.
        curr2 = Format(IO.Directory.GetCreationTime(curr1), "yyyy-MM-dd")

        If a0.exampleProjDate > curr2 Then
            If MsgBox("新版练习用的分析项目已发布，你要更新吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' Deleting the folder means it is recreated below with today's creation date, and
                ' the empty folder then triggers a fresh download.
                IO.Directory.Delete(curr1, True)
            End If
        End If
        If Not IO.Directory.Exists(curr1) Then
            IO.Directory.CreateDirectory(curr1)
        End If

        Dim n1 = 0

        For Each dFile As String In System.IO.Directory.GetFiles(curr1, "*.ini")
            n1 += 1
            lstrecentprojects.Items.Add(dFile)
        Next
        ' Only an empty folder triggers the download; if the download fails, the list stays empty.
        If n1 = 0 Then
            Dim rc = downloadfiles("AlviVio_examples.zip", "\AlviVio_examples", True, False, True)
            If rc Then
                For Each dFile As String In System.IO.Directory.GetFiles(curr1, "*.ini")
                    lstrecentprojects.Items.Add(dFile)
                Next
            End If
        End If
        iniloadindex = 1
        ' The button now offers the switch back to the user's own projects.
        btnsampleproject.Text = "我的分析项目"
    End Sub
    Private Sub addOldProjects()
        lstrecentprojects.Items.Clear()
        For x1 As Integer = 1 To a0.noldproject
            lstrecentprojects.Items.Add(a0.oldproject(x1))
        Next
        iniloadindex = 0
        btnsampleproject.Text = "练习用的分析项目"
    End Sub

    ''' <summary>
    ''' The button toggles between the two lists according to the current mode.
    ''' </summary>
    Private Sub btnsampleproject_Click(sender As Object, e As EventArgs) Handles btnsampleproject.Click
        If iniloadindex = 0 Then
            addExampleProjects()
        Else
            addOldProjects()
        End If
    End Sub

    Private Sub a1_openproject_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Each time the form loads it starts in recent-list mode, so the current project is put
        ' first when writemsd runs.
        iniloadindex = 0
    End Sub
End Class
