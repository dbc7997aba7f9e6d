''' <summary>
''' Collects the settings for one variable-statistics step: regression (REG), one-way ANOVA (AOV),
''' profile comparison (PFL) or paired change (CHG). Variables are dropped into two variable lists,
''' and a third list holds one time or group value per first-list variable. Choosing a mode runs
''' setoptions, which sets the labels and the prefix and rebuilds the checklist of output names
''' through initialnewvar. btnOK validates the form with chkform and packs seven values, plus the
''' output name, into Chr(0)-joined strings in a fixed order. loadform reads that same order back to
''' rebuild the form before saving through saveDtmg.
''' </summary>
Public Class d8_varstat

    ''' <summary>
    ''' Step number passed to loadform; btnOK passes it to MainFrame.wrtCode4theDtmgNumber after a
    ''' successful save.
    ''' </summary>
    Public thisDtmgNumber As Integer
    Public thisTableIndex As Integer

    ''' <summary>
    ''' Values joined by Chr(0) in this order: yvar, xvar, time, vpref, chkStat, cbxtime, vkeep,
    ''' outdata. loadform reads the same positions back from a0.strtdvset.
    ''' </summary>
    Public strtdvset As String
    ''' <summary>
    ''' Parameter names matching strtdvset position by position, joined by Chr(0).
    ''' </summary>
    Public strtdparm As String

    Public sasmacLsbName As String

    ''' <summary>
    ''' Collapsed height of the output-variable checklist, taken in me_Load; btnsltnv uses it to
    ''' tell the collapsed state from the expanded one.
    ''' </summary>
    Private sltnvHt As Integer

    Private sortvname As Boolean = False
    ''' <summary>
    ''' The last context menu built for the time list, kept so it can be disposed before the next
    ''' one is made.
    ''' </summary>
    Private lastTimeMenu As ContextMenuStrip

    '重新调整位置 & 大小
    Private Sub me_sizeChange(sender As Object, e As EventArgs) Handles Me.Resize
        ' The layout assumes a form height of 708, so the three lists grow or shrink by the same
        ' amount as the form. For example, a height of 808 gives lists of 529.
        Dim shift As Integer = Me.Height - 708
        lstcovf.Height = 429 + shift
        lstxvar.Height = 429 + shift
        lsttime.Height = 429 + shift
    End Sub

    Private Sub me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When opened without a container, the form becomes an MDI child of MainFrame.
        If Parent Is Nothing Then Me.MdiParent = MainFrame
        MainFrame.curFormObj = Me

        sltnvHt = sltnv.Height
    End Sub
    Public Sub loadform(ByVal importDtmgNumber As Integer, tbname As String, tbidx As Integer)

        thisTableIndex = tbidx
        sasmacLsbName = tbname

        MainFrame.curFormObj = Me
        thisDtmgNumber = importDtmgNumber

        If importDtmgNumber > 0 Then
            On Error Resume Next

            Dim mactmpdirname As String()
            ' The fields are expected in the order btnOK writes them; at least seven (indexes 0 to
            ' 6) are required, and fewer leaves the form as it is. Because of On Error Resume
            ' Next, a failing step is skipped and the restore goes on.
            mactmpdirname = Split(a0.strtdtitle(importDtmgNumber), Chr(0))

            Dim strmacdata As String()
            strmacdata = Split(a0.strtdvset(importDtmgNumber), Chr(0))

            If UBound(strmacdata) < 6 Then
                Exit Sub
            End If

            If Trim(strmacdata(0)) > "" Then
                varname2ListviewItem(strmacdata(0), lstcovf)
            End If

            If Trim(strmacdata(1)) > "" Then
                varname2ListviewItem(strmacdata(1), lstxvar)
            End If

            If Trim(strmacdata(2)) > "" Then
                ' Time values were stored as one space-separated string, so each piece becomes one
                ' row of the time list.
                Dim tmps() As String = Split(strmacdata(2), " ")
                For i As Integer = 0 To UBound(tmps)
                    Dim lvi As New ListViewItem(tmps(i))
                    lsttime.Items.Add(lvi)
                Next
            End If

            cbxtime.Items.Clear()

            ' Checking a mode box raises its CheckedChanged and runs setoptions, which writes
            ' default text into the prefix box and the combo. The saved prefix and combo text are
            ' assigned after this so that they replace those defaults.
            If strmacdata(4) = "REG" Then chkreg.Checked = True
            If strmacdata(4) = "PFL" Then chkprofile.Checked = True
            If strmacdata(4) = "AOV" Then chkanova.Checked = True
            If strmacdata(4) = "CHG" Then chkpair.Checked = True

            txtvpref.Text = strmacdata(3)

            cbxtime.Text = strmacdata(5)
            lsttime.Columns(0).Text = strmacdata(5)

            ' The checklist is rebuilt for the restored mode and prefix, then the saved output
            ' names from field 6 are checked again.
            initialnewvar()
            setNewVarChecked(strmacdata(6))

        End If
    End Sub
    ''' <summary>
    ''' Makes the four mode boxes behave like radio buttons. Clearing the other boxes raises their
    ''' CheckedChanged and re-enters this method, but the same branch runs again because the chosen
    ''' box stays checked. Each branch enables the lists that mode uses, sets the combo choices and
    ''' the default prefix, and rebuilds the output list. If no box is checked, the X list and the
    ''' time controls stay disabled and the output list is not rebuilt.
    ''' </summary>
    Public Sub setoptions()

        cbxtime.Items.Clear()
        lblxvar.Enabled = False
        lstxvar.Enabled = False
        cbxtime.Enabled = False
        lsttime.Enabled = False

        If chkreg.Checked Then
            chkanova.Checked = False
            chkprofile.Checked = False
            chkpair.Checked = False

            lblxvar.Enabled = True
            lstxvar.Enabled = True
            cbxtime.Enabled = True
            lsttime.Enabled = True

            ' Regression only offers "Time" as the meaning of the third list.
            cbxtime.Items.Add("Time")

            cbxtime.Text = "Time"
            lsttime.Columns(0).Text = "Time"
            lblxvar.Text = "自变量 (X)"
            lblcovf.Text = "应变量 (Y)"

            txtvpref.Text = "REG"

            initialnewvar()

        ElseIf chkanova.Checked Then
            chkreg.Checked = False
            chkprofile.Checked = False
            chkpair.Checked = False

            cbxtime.Enabled = True
            lsttime.Enabled = True

            cbxtime.Items.Add("Group")

            cbxtime.Text = "Group"
            lsttime.Columns(0).Text = "Group"
            lblcovf.Text = "变量"

            txtvpref.Text = "AOV"

            initialnewvar()
        ElseIf chkprofile.Checked Then
            chkanova.Checked = False
            chkreg.Checked = False
            chkpair.Checked = False

            lblxvar.Enabled = True
            lstxvar.Enabled = True
            cbxtime.Enabled = True
            lsttime.Enabled = True

            cbxtime.Items.Add("Time")
            ' Profile mode offers "Time" (slopes over time) or "Test" (repeated measures per
            ' item). initialnewvar chooses its outputs by which of the two is selected.
            cbxtime.Items.Add("Test")

            cbxtime.Text = "Time"
            lsttime.Columns(0).Text = "Time"

            lblxvar.Text = "第二组"
            lblcovf.Text = "第一组"

            txtvpref.Text = "PFL"

            initialnewvar()
        ElseIf chkpair.Checked Then
            chkreg.Checked = False
            chkprofile.Checked = False
            chkanova.Checked = False

            lblxvar.Enabled = True
            lstxvar.Enabled = True
            ' Paired mode enables only the X list; the time controls stay disabled because nothing
            ' in this mode reads them.
            cbxtime.Items.Add("Group")

            cbxtime.Text = "Group"
            lsttime.Columns(0).Text = "Group"
            lblcovf.Text = "基线指标"
            lblxvar.Text = "随访指标"

            txtvpref.Text = "CHG"

            initialnewvar()
        End If

    End Sub

    ''' <summary>
    ''' Resets both list labels to regular weight; the handlers below then bold only the active
    ''' list's label, so exactly one label shows which list is current.
    ''' </summary>
    Sub unboldlabel()
        lblxvar.Font = New System.Drawing.Font(lblxvar.Font, FontStyle.Regular)
        lblcovf.Font = New System.Drawing.Font(lblcovf.Font, FontStyle.Regular)
    End Sub
    Private Sub lstcovf_mouseup(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstcovf.MouseUp
        If lstcovf.Visible Then
            ' Records this list as MainFrame.curLstObj before any context menu or drop acts on it.
            MainFrame.curLstObj = lstcovf
            If lblcovf.Font.Bold = False Then
                unboldlabel()
                lblcovf.Font = New System.Drawing.Font(lblcovf.Font, FontStyle.Bold)
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                showListviewContextMenu(lstcovf)
            End If
        End If
    End Sub
    Private Sub lstcovf_dClick(sender As Object, e As MouseEventArgs) Handles lstcovf.MouseDoubleClick
        If lstcovf.Visible Then
            showTableListViewTheVarCode()
        End If
    End Sub
    Private Sub lstcovf_drag(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles lstcovf.ItemDrag
        If lstcovf.Visible Then
            ' The drag source is marked with -1 before the selected items are handed to DoDragDrop
            ' as a move.
            MainFrame.dragVarToTable = -1
            Me.DoDragDrop(lstcovf.SelectedItems, DragDropEffects.Move)
        End If
    End Sub
    Private Sub lstcovf_dragenter(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragEnter
        If lstcovf.Visible Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub
    Private Sub lstcovf_DragDrop(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragDrop
        If lstcovf.Visible Then
            MainFrame.curLstObj = lstcovf
            ' Drop coordinates arrive in screen space and must be converted to the list's client
            ' space. GetItemAt then returns the row under the pointer, or Nothing over empty
            ' space, as the target for dragDropTableListView.
            Dim loc As System.Drawing.Point = lstcovf.PointToClient( _
             New System.Drawing.Point(e.X, e.Y))
            Dim lvi As ListViewItem = _
             lstcovf.GetItemAt(loc.X, loc.Y)
            dragDropTableListView(lstcovf, lvi)

            If lblcovf.Font.Bold = False Then
                unboldlabel()
                lblcovf.Font = New System.Drawing.Font(lblcovf.Font, FontStyle.Bold)
            End If
        End If
    End Sub
    Private Sub lstcovf_gotfocus(sender As Object, e As EventArgs) Handles lstcovf.GotFocus
        If lstcovf.Visible Then
            unboldlabel()
            lblcovf.Font = New System.Drawing.Font(lblcovf.Font, FontStyle.Bold)

            MainFrame.curLstObj = lstcovf
        End If
    End Sub

    Private Sub lstxvar_mouseup(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstxvar.MouseUp
        If lstxvar.Visible Then
            MainFrame.curLstObj = lstxvar
            If lblxvar.Font.Bold = False Then
                unboldlabel()
                lblxvar.Font = New System.Drawing.Font(lblxvar.Font, FontStyle.Bold)
            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then
                showListviewContextMenu(lstxvar)
            End If
        End If
    End Sub

    Private Sub lstxvar_dClick(sender As Object, e As MouseEventArgs) Handles lstxvar.MouseDoubleClick
        If lstxvar.Visible Then
            showTableListViewTheVarCode()
        End If
    End Sub
    Private Sub lstxvar_drag(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles lstxvar.ItemDrag
        If lstxvar.Visible Then
            MainFrame.dragVarToTable = -1
            Me.DoDragDrop(lstxvar.SelectedItems, DragDropEffects.Move)
        End If
    End Sub
    Private Sub lstxvar_dragenter(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragEnter
        If lstxvar.Visible Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub
    Private Sub lstxvar_DragDrop(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragDrop
        If lstxvar.Visible Then
            MainFrame.curLstObj = lstxvar
            Dim loc As System.Drawing.Point = lstxvar.PointToClient( _
             New System.Drawing.Point(e.X, e.Y))
            Dim lvi As ListViewItem = _
             lstxvar.GetItemAt(loc.X, loc.Y)
            dragDropTableListView(lstxvar, lvi)

            If lblxvar.Font.Bold = False Then
                unboldlabel()
                lblxvar.Font = New System.Drawing.Font(lblxvar.Font, FontStyle.Bold)
            End If
        End If
    End Sub
    Private Sub lstxvar_gotfocus(sender As Object, e As EventArgs) Handles lstxvar.GotFocus
        If lstxvar.Visible Then
            unboldlabel()
            lblxvar.Font = New System.Drawing.Font(lblxvar.Font, FontStyle.Bold)

            MainFrame.curLstObj = lstxvar
        End If
    End Sub

    Private Sub lbladdtime_Click(sender As Object, e As EventArgs) Handles lbladdtime.Click
        addtime()
    End Sub

    Private Sub lsttime_dbclick(sender As Object, e As EventArgs) Handles lsttime.DoubleClick
        If Me.lsttime.SelectedItems.Count = 1 Then
            changeTime()
        End If
    End Sub
    Private Sub lsttime_mouseRclick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lsttime.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Each right-click builds a new menu, so the previous one is disposed first to avoid
            ' keeping one menu alive per click.
            If lastTimeMenu IsNot Nothing Then lastTimeMenu.Dispose()
            Dim objCMS As New ContextMenuStrip
            lastTimeMenu = objCMS
            objCMS.Items.Add("添加", Nothing, Sub() addtime())
            ' Edit and delete are only offered when rows are selected; adding is always offered.
            If Me.lsttime.SelectedItems.Count >= 1 Then
                objCMS.Items.Add("修改", Nothing, Sub() changeTime())
                objCMS.Items.Add("删除", Nothing, Sub() removeTime())
            End If
            objCMS.Show(Cursor.Position, ToolStripDropDownDirection.Right)
        End If

    End Sub

    ''' <summary>
    ''' Parses the typed input into time rows. An optional "*n" repeats each value n times, commas
    ''' separate items, and "a:b" is an inclusive range that counts down when a &gt; b. For example,
    ''' "1:3 *2" adds 1,1,2,2,3,3, and "3:1" adds 3,2,1. A non-numeric start keeps the previous
    ''' item's start value.
    ''' </summary>
    Private Sub addtime()

        ' The limit of one time row per first-list variable is checked only here, before parsing.
        If lsttime.Items.Count >= lstcovf.Items.Count Then Exit Sub

        On Error Resume Next

        Dim sschall As String = Trim(InputBox("请输入数据 X (eg: 1 or 1:5 or 1,2,3,4,5 or 1:3 *4, or 1,2,3 *4) ==>", "", ""))
        Dim tmpssch As String
        Dim tmpstart As Integer = 0
        Dim tmpend As Integer = 0
        Dim tmpstep As Integer = 1
        Dim tmpnum As Integer = 1

        Dim tmpssch2() As String = Split(sschall, "*")
        If UBound(tmpssch2) = 1 Then
            If IsNumeric(tmpssch2(1)) Then
                tmpnum = CInt(tmpssch2(1))
            End If
        End If
        tmpssch = tmpssch2(0)


        Dim tmpssch3() As String = Split(tmpssch, ",")
        For j = 0 To UBound(tmpssch3)

            Dim tmpssch4() As String = Split(tmpssch3(j), ":")
            If IsNumeric(tmpssch4(0)) Then
                tmpstart = CInt(tmpssch4(0))
            End If
            If UBound(tmpssch4) > 0 AndAlso IsNumeric(tmpssch4(1)) Then
                tmpend = CInt(tmpssch4(1))
            Else
                tmpend = tmpstart
            End If
            tmpstep = 1
            If tmpstart > tmpend Then
                tmpstep = -1
            End If

            For i = tmpstart To tmpend Step tmpstep
                For k = 1 To tmpnum
                    Dim lvi As New ListViewItem(i)
                    lsttime.Items.Add(lvi)
                Next
            Next


        Next

    End Sub
    Private Sub changeTime()
        Dim sschall As String = Trim(InputBox("请输入数据 X ==>", "", ""))
        ' An empty entry passes this check and blanks the selected rows; any other non-numeric
        ' text is rejected.
        If Not (IsNumeric(sschall)) And sschall > "" Then
            MsgBox("必须是数值")
        Else
            For i = 0 To lsttime.SelectedItems.Count - 1
                lsttime.SelectedItems.Item(i).SubItems(0).Text = sschall
            Next
        End If
    End Sub
    Private Sub removeTime()
        If lsttime.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Runs backwards because each Remove shrinks SelectedItems.
        For i As Integer = lsttime.SelectedItems.Count - 1 To 0 Step -1
            lsttime.SelectedItems(i).Remove()
        Next
    End Sub

    ''' <summary>
    ''' Validates the lists for the current mode and returns False after showing a message at the
    ''' first problem. Distinct group or time counts come from sorting the time values with
    ''' SortArray and counting each place where a value is greater than the one before it. For
    ''' example, "1 1 2 3" gives 3.
    ''' </summary>
    Public Function chkform() As Boolean

        If lstcovf.Items.Count < 2 Then
            MsgBox("请选择要计算统计指标的变量！")
            Return False
        End If

        Dim nClass As Integer = 1
        If chkreg.Checked Then
            If lstcovf.Items.Count < 3 Then
                MsgBox("没有足够的数据点，不适用回归分析")
                chkform = False
                Exit Function
            End If

            ' Time or X lists whose length differs from the Y list are discarded instead of
            ' reported.
            If lsttime.Items.Count <> lstcovf.Items.Count Then
                lsttime.Items.Clear()
            End If

            If lstxvar.Items.Count <> lstcovf.Items.Count Then
                lstxvar.Items.Clear()
            End If

            ' When time values exist they take precedence, and the X list is cleared. Regression
            ' then needs at least three distinct time values.
            If lsttime.Items.Count > 0 Then
                lstxvar.Items.Clear()

                Dim tmps As String = joinListViewVarValue(lsttime, 0, " ", " ")
                Dim tmps2() As String = Split(Trim(tmps), " ")
                SortArray(tmps2, True)
                nClass = 1
                For i As Integer = 1 To UBound(tmps2)
                    If tmps2(i) > tmps2(i - 1) Then nClass += 1
                Next
                tmps = Join(tmps2)

                If nClass < 3 Then
                    MsgBox("没有足够的数据点，不适用回归分析")
                    Return False
                End If

            ElseIf lstxvar.Items.Count = 0 Then
                MsgBox("应变量与自变量不匹配")
                Return False
            End If

        ElseIf chkprofile.Checked Then
            If lstxvar.Items.Count <> lstcovf.Items.Count Then
                MsgBox("两组变量数应匹配")
                chkform = False
                Exit Function
            End If
            If lstxvar.Items.Count <> lsttime.Items.Count Then
                MsgBox("变量数与时间点(或检查项目)数应匹配")
                chkform = False
                Exit Function
            End If
            Dim tmps As String = joinListViewVarValue(lsttime, 0, " ", " ")
            Dim tmps2() As String = Split(Trim(tmps), " ")
            SortArray(tmps2, True)
            nClass = 1

            ' i2 is the length of the current run of equal time values. nrepeat keeps the first
            ' run's length, and isequal turns False when a later run has a different length. For
            ' example, "1 1 2 2 3 3" gives nrepeat 2 and nClass 3.
            Dim i2 As Integer = 1
            Dim nrepeat As Integer = 0
            Dim isequal As Boolean = True
            For i As Integer = 1 To UBound(tmps2)
                If tmps2(i) > tmps2(i - 1) Then
                    If nrepeat = 0 Then
                        nrepeat = i2
                    ElseIf nrepeat <> i2 Then
                        isequal = False
                    End If
                    i2 = 1
                    nClass = nClass + 1
                Else
                    i2 = i2 + 1
                End If
            Next

            If nClass = 1 Then
                MsgBox("应有多个时间点或多个检查项目！")
                Return False
            End If

            If Not isequal And cbxtime.Text <> "Time" Then
                MsgBox("每个时间点或检查项目应有同样的重复测量次数")
                Return False
            End If

            ' In "Test" mode, single observations per item can be accepted by switching to "Time";
            ' answering No cancels.
            If nrepeat <= 1 And cbxtime.Text <> "Time" Then
                If MsgBox("没有重复测量，改为不同的时间点！", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    cbxtime.Text = "Time"
                Else
                    Return False
                End If
            End If

        ElseIf chkanova.Checked Then
            If lsttime.Items.Count <> lstcovf.Items.Count Then
                MsgBox("应变量与自变量不匹配")
                Return False
            End If

            lstxvar.Items.Clear()

            Dim tmps As String = joinListViewVarValue(lsttime, 0, " ", " ")
            Dim tmps2() As String = Split(Trim(tmps), " ")
            SortArray(tmps2, True)
            nClass = 1

            Dim nn As Integer = 1
            ' nNmin is the smallest group size seen, updated each time a new group starts. It
            ' begins at 10, so only groups smaller than that can lower it.
            Dim nNmin As Integer = 10
            For i As Integer = 1 To UBound(tmps2)
                If tmps2(i) > tmps2(i - 1) Then
                    If nn < nNmin Then nNmin = nn
                    nn = 1
                    nClass = nClass + 1
                Else
                    nn = nn + 1
                End If
            Next

            If nNmin < 2 Then
                MsgBox("每组应有 >=2 观测值")
                Return False
            End If
        ElseIf chkpair.Checked Then
            If lstcovf.Items.Count <> lstxvar.Items.Count Then
                MsgBox("前后指标数不匹配")
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not chkform() Then
            Exit Sub
        End If

        If sltnv.CheckedItems.Count = 0 Then
            MsgBox("请选择输出变量！")
            Exit Sub
        End If


        Dim tmp_vpref As String

        tmp_vpref = txtvpref.Text.ToUpper().Trim()
        ' Only the output dataset name falls back to VSTAT. vparm(3) below keeps the typed prefix,
        ' even if it is blank.
        If tmp_vpref = "" Then tmp_vpref = "VSTAT"

        Dim newdataname As String = a0.ssdname & "_" & tmp_vpref

        Dim strparm(7) As String
        Dim vparm(7) As String

        strparm(0) = "yvar"
        vparm(0) = joinListViewVarName(lstcovf, 1, " ", False).Trim()

        strparm(1) = "xvar"
        vparm(1) = joinListViewVarName(lstxvar, 1, " ", False).Trim()

        strparm(2) = "time"
        vparm(2) = ""
        Dim j As Integer
        ' Time rows are joined with spaces, matching the split in loadform.
        For j = 0 To lsttime.Items.Count - 1
            vparm(2) = vparm(2) & " " & lsttime.Items(j).SubItems(0).Text.Trim
        Next
        vparm(2) = Trim(vparm(2))

        strparm(3) = "vpref"
        vparm(3) = txtvpref.Text.ToUpper().Trim()

        strparm(4) = "chkStat"
        If chkreg.Checked Then vparm(4) = "REG"
        If chkprofile.Checked Then vparm(4) = "PFL"
        If chkanova.Checked Then vparm(4) = "AOV"
        If chkpair.Checked Then vparm(4) = "CHG"

        strparm(5) = "cbxtime"
        vparm(5) = cbxtime.Text

        strparm(6) = "vkeep"

        vparm(6) = ""
        For i As Integer = 0 To sltnv.CheckedItems.Count - 1
            ' Checked output names are stored upper-cased. setNewVarChecked matches them without
            ' regard to case when the form is reloaded.
            vparm(6) += " " & sltnv.CheckedItems(i).ToString().ToUpper().Trim()
        Next
        vparm(6) = Trim(vparm(6))

        strparm(7) = "outdata"
        vparm(7) = newdataname

        strtdvset = Join(vparm, Chr(0))
        strtdparm = Join(strparm, Chr(0))

        If saveDtmg(newdataname) Then
            ' The step's code is only written when saveDtmg reports success.
            MainFrame.wrtCode4theDtmgNumber(thisDtmgNumber)
        End If
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnaboutme_Click(sender As Object, e As EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString().Trim())
    End Sub

    ''' <summary>
    ''' Keeps the three lists in step by row. Selecting Y rows selects the rows at the same indexes
    ''' in the X and time lists and scrolls them to the Y list's top row. Rows that do not exist in
    ''' the shorter lists are skipped.
    ''' </summary>
    Private Sub lstcovf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstcovf.SelectedIndexChanged

        If chkanova.Checked = False And chkreg.Checked = False And chkprofile.Checked = False And chkpair.Checked = False Then
            Exit Sub
        End If

        If lstcovf.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If lstxvar.SelectedItems.Count > 0 Then
            ' Runs backwards because deselecting shrinks SelectedItems.
            For i As Integer = lstxvar.SelectedItems.Count - 1 To 0 Step -1
                lstxvar.SelectedItems(i).Selected = False
            Next
        End If
        If lsttime.SelectedItems.Count > 0 Then
            For i As Integer = lsttime.SelectedItems.Count - 1 To 0 Step -1
                lsttime.SelectedItems(i).Selected = False
            Next
        End If

        For i As Integer = 0 To lstcovf.SelectedItems.Count - 1
            Dim tmpidx As Integer = lstcovf.SelectedItems(i).Index
            If lstxvar.Items.Count > tmpidx Then
                lstxvar.Items(tmpidx).Selected = True
            End If
            If lsttime.Items.Count > tmpidx Then
                lsttime.Items(tmpidx).Selected = True
            End If
        Next
        Dim idx As Integer = lstcovf.TopItem.Index
        If lstxvar.Items.Count > idx Then
            lstxvar.TopItem = lstxvar.Items(idx)
        End If
        If lsttime.Items.Count > idx Then
            lsttime.TopItem = lsttime.Items(idx)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the output checklist between its collapsed height and an expanded view. Expanding
    ''' first validates the form, then rebuilds the list so it reflects the current time groups
    ''' while keeping names that were already checked.
    ''' </summary>
    Private Sub btnsltnv_Click(sender As Object, e As EventArgs) Handles btnsltnv.Click
        If sltnv.Height > sltnvHt Then
            sltnv.Height = sltnvHt
        Else
            If Not chkform() Then
                Exit Sub
            End If

            Dim tmpss As String = getCheckedNewVar()
            initialnewvar()
            setNewVarChecked(tmpss)
            If sltnv.Items.Count > 5 Then
                sltnv.Height = 500
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames every output item when the prefix changes. The old prefix is the first item's text
    ''' before its first "." (for example, REG in "REG.SLOPE"). Names and check states are flattened
    ''' into space-separated strings, " REG." is replaced with " NEW.", and items are re-added with
    ''' their checks restored by position.
    ''' </summary>
    Private Sub txtvpref_TextChanged(sender As Object, e As EventArgs) Handles txtvpref.TextChanged
        If sltnv.Items.Count > 0 Then
            Dim ns As String = ""
            Dim cs As String = ""
            Dim tmpv1 As String = Split(sltnv.Items(0).ToString, ".")(0).ToUpper
            Dim tmpvs As String = txtvpref.Text.ToUpper.Trim
            For i As Integer = 0 To sltnv.Items.Count - 1
                ns &= " " & sltnv.Items(i).ToString
                ' Indeterminate counts as checked here, since any non-zero state is true.
                If sltnv.GetItemCheckState(i) Then
                    cs &= " 1"
                Else
                    cs &= " 0"
                End If
            Next
            If tmpv1 <> tmpvs Then
                ns = Replace(ns, " " & tmpv1 & ".", " " & tmpvs & ".")
                sltnv.Items.Clear()
                Dim tmps() As String = Split(Trim(ns), " ")
                Dim tmpc() As String = Split(Trim(cs), " ")
                For i As Integer = 0 To UBound(tmps)
                    sltnv.Items.Add(tmps(i))
                    If tmpc(i) = 1 Then
                        sltnv.SetItemChecked(i, True)
                    End If
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the checked names separated by spaces. They are rewritten to the prefix currently
    ''' typed when it differs from the one in the list, so a pending prefix edit is kept when the
    ''' list is rebuilt.
    ''' </summary>
    Public Function getCheckedNewVar() As String
        Dim ns As String = ""
        If sltnv.Items.Count > 0 Then
            For i As Integer = 0 To sltnv.Items.Count - 1
                If sltnv.GetItemCheckState(i) Then
                    ns &= " " & sltnv.Items(i).ToString
                End If
            Next
        End If
        If ns > "" Then
            Dim tmpv1 As String = Split(sltnv.Items(0).ToString, ".")(0).ToUpper
            Dim tmpvs As String = txtvpref.Text.ToUpper.Trim
            If tmpv1 <> tmpvs Then
                ns = Replace(ns, " " & tmpv1 & ".", " " & tmpvs & ".")
            End If
        End If
        Return Trim(ns)
    End Function
    ''' <summary>
    ''' Checks each item whose whole name appears in the space-separated list, ignoring case. The
    ''' spaces added on both sides prevent partial matches, so "P" does not match "REG.SLOPE". A
    ''' blank list leaves all checks unchanged.
    ''' </summary>
    Public Sub setNewVarChecked(tmpss As String)
        If Trim(tmpss) <> "" Then
            For i As Integer = 0 To sltnv.Items.Count - 1
                If InStr(" " & tmpss & " ", " " & sltnv.Items(i).ToString.Trim & " ", CompareMethod.Text) > 0 Then
                    sltnv.SetItemChecked(i, True)
                Else
                    sltnv.SetItemChecked(i, False)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the output checklist for the current mode, each name prefixed by "prefix.", and
    ''' checks the usual defaults. nClass is the count of distinct time or group values. An empty
    ''' time list still yields 1, because splitting an empty string gives one element.
    ''' </summary>
    Public Sub initialnewvar()
        Dim vpre As String = txtvpref.Text.Trim.ToUpper
        If vpre > "" Then vpre &= "."

        sltnv.Items.Clear()

        Dim tmps As String = joinListViewVarValue(lsttime, 0, " ", " ")
        Dim tmps2() As String = Split(Trim(tmps), " ")
        SortArray(tmps2, True)
        Dim nClass As Integer = 1
        Dim i As Integer
        For i = 1 To UBound(tmps2)
            If tmps2(i) > tmps2(i - 1) Then
                nClass += 1
            End If
        Next

        If chkreg.Checked Then
            sltnv.Items.Add(vpre & "SLOPE")
            sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
            sltnv.Items.Add(vpre & "SE")
            sltnv.Items.Add(vpre & "P")
        ElseIf chkanova.Checked Then

            sltnv.Items.Add(vpre & "BMS")
            sltnv.Items.Add(vpre & "WMS")
            sltnv.Items.Add(vpre & "P")
            sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
            For i = 1 To nClass
                sltnv.Items.Add(vpre & "N." & CStr(i))
                sltnv.Items.Add(vpre & "MEAN." & CStr(i))
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "SD." & CStr(i))
            Next

            ' One set of comparison outputs for each pair with j > i. With 3 groups the pairs are
            ' 2.1, 3.1 and 3.2, giving 12 DIFF items after the 3 summary items and 9 per-group
            ' items.
            For i = 1 To nClass - 1
                For j As Integer = i + 1 To nClass
                    sltnv.Items.Add(vpre & "DIFF." & CStr(j) & "." & CStr(i))
                    sltnv.Items.Add(vpre & "DIFF.LOW." & CStr(j) & "." & CStr(i))
                    sltnv.Items.Add(vpre & "DIFF.UPP." & CStr(j) & "." & CStr(i))
                    sltnv.Items.Add(vpre & "DIFF.PADJ." & CStr(j) & "." & CStr(i))
                    sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                Next
            Next
        ElseIf chkpair.Checked Then
            For i = 0 To lstcovf.Items.Count - 1
                ' Paired outputs are named after each Y variable, read from the item's second
                ' column, so they scale with the number of variables rather than with groups.
                sltnv.Items.Add(vpre & lstcovf.Items(i).SubItems(1).Text.Trim & ".PCHG")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
            Next

            For i = 0 To lstcovf.Items.Count - 1
                sltnv.Items.Add(vpre & lstcovf.Items(i).SubItems(1).Text.Trim & ".DIFF")
            Next
            For i = 0 To lstcovf.Items.Count - 1
                sltnv.Items.Add(vpre & lstcovf.Items(i).SubItems(1).Text.Trim & ".RATIO")
            Next

        ElseIf chkprofile.Checked Then

            ' Index 0 is the "Time" entry that setoptions adds first, which gives slope outputs
            ' for each group and their difference. "Test" gives per-level means and t-tests plus
            ' overall profile tests instead.
            If cbxtime.SelectedIndex = 0 Then
                sltnv.Items.Add(vpre & "SLOPE.1")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "SE.1")
                sltnv.Items.Add(vpre & "P.1")
                sltnv.Items.Add(vpre & "SLOPE.2")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "SE.2")
                sltnv.Items.Add(vpre & "P.2")
                sltnv.Items.Add(vpre & "SLOPE.DIFF")
                sltnv.Items.Add(vpre & "SLOPE.DIFF.SE")
                sltnv.Items.Add(vpre & "SLOPE.DIFF.P")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
            Else
                For i = 1 To nClass
                    sltnv.Items.Add(vpre & "MEAN1." & i)
                    sltnv.Items.Add(vpre & "SD1." & i)
                    sltnv.Items.Add(vpre & "MEAN2." & i)
                    sltnv.Items.Add(vpre & "SD2." & i)
                    sltnv.Items.Add(vpre & "TTEST.P." & i)
                    sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                Next
                sltnv.Items.Add(vpre & "EQUAL.P")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "PARALLEL.P")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "COINCIDE.P")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
                sltnv.Items.Add(vpre & "FLAT.P")
                sltnv.SetItemChecked(sltnv.Items.Count - 1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles TextChanged, not SelectedIndexChanged, so typed or programmatic text also renames
    ''' the time column.
    ''' </summary>
    Private Sub cbxtime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxtime.TextChanged
        lsttime.Columns(0).Text = cbxtime.Text
    End Sub

    ''' <summary>
    ''' All four mode boxes route to setoptions, which enforces the single choice.
    ''' </summary>
    Private Sub chkreg_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkreg.CheckedChanged
        setoptions()
    End Sub

    Private Sub chkprofile_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkprofile.CheckedChanged
        setoptions()
    End Sub

    Private Sub chkanova_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkanova.CheckedChanged
        setoptions()
    End Sub

    Private Sub chkpair_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkpair.CheckedChanged
        setoptions()
    End Sub
End Class
