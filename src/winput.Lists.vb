' Collects the analysis settings from this form's variable lists, combo boxes and check boxes, and
' handles the mouse, focus and drag-and-drop events of those controls. getStrTbVset builds two
' parallel 37-slot arrays of setting names and values, then joins each with vbNullChar into
' strtbparm and strtbvset. A hidden control usually contributes an empty value. The event handlers
' bold the caption of whichever input the user is working in, record that control in
' MainFrame.curLstObj, and pass drops and right-clicks to shared list helpers.
' MainFrame.dragVarToTable is set to -1 when a drag starts from these lists, which lets the weight
' box ignore such drags.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Slot i of tbParm names the value in slot i of tbVset, so both arrays must stay aligned when
    ''' a setting is added or moved. Returns True only when at least one variable slot is filled;
    ''' only then are strtbparm and strtbvset rewritten.
    ''' </summary>
    Public Function getStrTbVset() As Object
        'yvar dist link xvar adjvar byvar par1 par2 colprn subject type dec where title outfile timevar chk1 colvar var1 var2 var3 par3 svar df cox sxf saf svydesign ped geemixed optchklist weight ylv xlv alv slv c123lv
        Dim tbParm(36), tbVset(36) As String
        ' yvar
        tbParm(0) = "yvar"
        tbParm(1) = "dist"
        tbParm(2) = "link"
        If lstyvar.Visible Then
            ' Reads the variable name from column 1, dist from column 4 and link from column 5 of
            ' the response list, each joined with spaces.
            tbVset(0) = joinListViewVarName(lstyvar, 1, " ", False)
            tbVset(1) = joinListViewVarName(lstyvar, 4, " ", False)
            tbVset(2) = joinListViewVarName(lstyvar, 5, " ", False)
            ' The link is dropped when the Cox box is checked or ylstidx is 2.
            If chkcox.Checked Or ylstidx = 2 Then
                tbVset(2) = ""
            End If
        Else
            tbVset(0) = ""
            tbVset(1) = ""
            tbVset(2) = ""
        End If
        ' xvar
        tbParm(3) = "xvar"
        If lstxvar.Visible Then
            tbVset(3) = joinListViewVarName(lstxvar, 1, " ", False)
        Else : tbVset(3) = ""
        End If
        ' adjvar
        tbParm(4) = "adjvar"
        If lstcovf.Visible Then
            tbVset(4) = joinListViewVarName(lstcovf, 1, " ", False)
        Else : tbVset(4) = ""
        End If
        ' byvar
        tbParm(5) = "byvar"
        If cbxbyvar.Visible Then
            ' Combo texts have the form "name: label", as cbxweight_DragDrop builds them, so only
            ' the part before the first colon is kept; "age: Age in years" gives "age".
            tbVset(5) = Trim(Split(cbxbyvar.Text, ":")(0))
        Else : tbVset(5) = ""
        End If
        'par1 
        tbParm(6) = "par1"
        If cbxpar1.Visible Then
            tbVset(6) = Trim(Split(cbxpar1.Text, ":")(0))
        Else : tbVset(6) = ""
        End If
        'par2
        tbParm(7) = "par2"
        If cbxpar2.Visible Then
            tbVset(7) = Trim(Split(cbxpar2.Text, ":")(0))
        Else : tbVset(7) = ""
        End If
        'colprn
        tbParm(8) = "colprn"
        If cbxcolprn.Visible Then
            ' Has a side effect: with nothing selected, the combo is set to its first entry, so
            ' the stored value is at least "1".
            If cbxcolprn.SelectedIndex < 0 Then cbxcolprn.SelectedIndex = 0
            tbVset(8) = cbxcolprn.SelectedIndex + 1
        Else : tbVset(8) = ""
        End If
        'subject
        tbParm(9) = "subject"
        If cbxgeesubj.Visible Then
            tbVset(9) = Trim(Split(cbxgeesubj.Text, ":")(0))
        Else : tbVset(9) = ""
        End If
        'type
        tbParm(10) = "type"
        If cbxgeetype.Visible Then
            tbVset(10) = Trim(cbxgeetype.Text.ToString)
        Else : tbVset(10) = ""
        End If

        ' Adding a leading space lets " nb" match a dist token starting with nb anywhere,
        ' including the first one; the match ignores case, so "gaussian NB" matches. Subject and
        ' type are then cleared, and a warning appears only if either was filled.
        If InStr(" " & tbVset(1), " nb", CompareMethod.Text) > 0 Then
            If tbVset(9) > "" Or tbVset(10) > "" Then
                MsgBox("GEE disabled for Negative Binomial")
            End If
            tbVset(9) = ""
            tbVset(10) = ""
        End If
        ' dec
        tbParm(11) = "dec"
        If cbxdec.Visible Then
            tbVset(11) = cbxdec.Text.Trim
        Else : tbVset(11) = ""
        End If
        ' where
        tbParm(12) = "where"
        If cbxpopslt.Visible Then
            ' The row filter is the text before the colon, run through txt2Rformula.
            tbVset(12) = txt2Rformula(Split(cbxpopslt.Text, ":")(0), True)
        Else : tbVset(12) = ""
        End If
        ' title
        tbParm(13) = "title"
        If txttitle.Visible Then
            tbVset(13) = txttitle.Text.ToString
        Else : tbVset(13) = "Analysis"
        End If
        ' outfile
        tbParm(14) = "outfile"
        tbVset(14) = ""

        ' timevar=
        tbParm(15) = "timevar="
        ' With Cox on, a time variable wins. Otherwise start and stop are joined with a space, so
        ' start "t0" and stop "t1" give "t0 t1".
        If chkcox.Checked Then
            tbVset(15) = Trim(Split(cbxtimevar.Text.ToString, ":")(0))
            If tbVset(15) = "" Then tbVset(15) = Trim(Split(cbxstart.Text.ToString, ":")(0)) & " " & Trim(Split(cbxstop.Text.ToString, ":")(0))
        Else : tbVset(15) = ""
        End If
        ' chk1
        tbParm(16) = "chk1"
        ' Set only when the box is both shown and ticked; a ticked but hidden box gives "".
        If chkpar1.Visible And chkpar1.Checked Then
            tbVset(16) = "1"
        Else : tbVset(16) = ""
        End If
        'colvar
        tbParm(17) = "colvar"
        If cbxcolvar.Visible Then
            tbVset(17) = Trim(Split(cbxcolvar.Text, ":")(0))
        Else : tbVset(17) = ""
        End If
        'var1 = strtbparam
        tbParm(18) = "var1"
        If cbxtimevar.Visible Then
            tbVset(18) = Trim(Split(cbxtimevar.Text, ":")(0))
        Else : tbVset(18) = ""
        End If
        'var2 = strtbparam
        tbParm(19) = "var2"
        If cbxstart.Visible Then
            tbVset(19) = Trim(Split(cbxstart.Text, ":")(0))
        Else : tbVset(19) = ""
        End If
        'var3 = strtbparam
        tbParm(20) = "var3"
        If cbxstop.Visible Then
            tbVset(20) = Trim(Split(cbxstop.Text, ":")(0))
        Else : tbVset(20) = ""
        End If
        'par3
        tbParm(21) = "par3"
        If cbxpar3.Visible Then
            tbVset(21) = Trim(Split(cbxpar3.Text, ":")(0))
        Else : tbVset(21) = ""
        End If
        ' svar
        tbParm(22) = "svar"
        If lstsvar.Visible Then
            tbVset(22) = joinListViewVarName(lstsvar, 1, " ", False)
        Else : tbVset(22) = ""
        End If
        'df
        tbParm(23) = "df"
        ' df is read from lstsvar whether or not that list is visible.
        tbVset(23) = joinListViewVarDF(lstsvar, 4, " ")
        ' cox
        tbParm(24) = "cox"
        If chkcox.Checked Then
            ' Integers go into a String array here, so the stored values are "1" and "0".
            tbVset(24) = 1
        Else : tbVset(24) = 0
        End If
        'sxf
        tbParm(25) = "sxf"
        ' Column index 4 exists only when the list has at least five columns, so fewer columns
        ' give an empty value.
        If lstxvar.Columns.Count >= 5 Then
            tbVset(25) = joinListViewVarDF(lstxvar, 4, " ")
        Else : tbVset(25) = ""
        End If

        'saf
        tbParm(26) = "saf"
        If lstcovf.Columns.Count >= 5 Then
            tbVset(26) = joinListViewVarDF(lstcovf, 4, " ")
        Else : tbVset(26) = ""
        End If
        ' svydesign
        tbParm(27) = "svydesign"
        If chksvydesign.Checked Then
            tbVset(27) = a0.svydesign
        Else : tbVset(27) = ""
        End If
        ' ped
        tbParm(28) = "ped"   'pedigree
        If txtped.Visible Then
            tbVset(28) = txtped.Text.Trim 'ped
        Else : tbVset(28) = ""
        End If
        ' geemixed
        tbParm(29) = "geemixed"
        If lblgeetype.Visible Then
            ' Stores the selected index of lblgeetype, not its text.
            tbVset(29) = lblgeetype.SelectedIndex
        Else : tbVset(29) = ""
        End If
        ' optchklist
        tbParm(30) = "optchklist"
        If optcbxlist.Visible Then
            ' Builds a space-prefixed list of the indexes of checked items; with items 0 and 2
            ' checked the value is " 0 2". When the list is hidden, this slot is not assigned.
            For mIdx As Integer = 0 To optcbxlist.Items.Count - 1
                If optcbxlist.GetItemChecked(mIdx) Then tbVset(30) &= " " & mIdx
            Next
        End If
        ' weight
        tbParm(31) = "weight"
        ' Visibility is checked on the weight label, but the value comes from cbxweight.
        If lblweight.Visible Then
            tbVset(31) = Trim(Split(cbxweight.Text, ":")(0))
        Else : tbVset(31) = ""
        End If
        ' ylv
        tbParm(32) = "ylv"
        ' Slots 32 to 35 take column 3 of each list, the same column lstsvar_DragDrop tests.
        If lstyvar.Visible Then
            tbVset(32) = joinListViewVarName(lstyvar, 3, " ", False)
        Else : tbVset(32) = ""
        End If
        ' xlv
        tbParm(33) = "xlv"
        If lstxvar.Visible Then
            tbVset(33) = joinListViewVarName(lstxvar, 3, " ", False)
        Else : tbVset(33) = ""
        End If
        ' alv
        tbParm(34) = "alv"
        If lstcovf.Visible Then
            tbVset(34) = joinListViewVarName(lstcovf, 3, " ", False)
        Else : tbVset(34) = ""
        End If
        ' slv
        tbParm(35) = "slv"
        If lstsvar.Visible Then
            tbVset(35) = joinListViewVarName(lstsvar, 3, " ", False)
        Else : tbVset(35) = ""
        End If
        ''c123lv
        Dim ixv As Object
        tbParm(36) = "c123lv"
        ' c123lv holds four space-separated tokens for colvar, var1, var2 and var3 in that order.
        ' Each is the second vbNullChar-separated field of a0.vtxt for the variable's id, or "NA"
        ' when varname2varid does not return a positive id. If only var1 resolves to x, the result
        ' is "NA x NA NA".
        ixv = varname2varid(tbVset(17))
        If ixv > 0 Then tbVset(36) = Split(a0.vtxt(ixv), vbNullChar)(1) Else tbVset(36) = "NA"
        ixv = varname2varid(tbVset(18))
        If ixv > 0 Then tbVset(36) &= " " & Split(a0.vtxt(ixv), vbNullChar)(1) Else tbVset(36) &= " NA"
        ixv = varname2varid(tbVset(19))
        If ixv > 0 Then tbVset(36) &= " " & Split(a0.vtxt(ixv), vbNullChar)(1) Else tbVset(36) &= " NA"
        ixv = varname2varid(tbVset(20))
        If ixv > 0 Then tbVset(36) &= " " & Split(a0.vtxt(ixv), vbNullChar)(1) Else tbVset(36) &= " NA"

        ' Only these variable slots count. Filling just par1, par2, weight or title still returns
        ' False and leaves the joined strings as they were.
        If Trim(tbVset(0) & tbVset(3) & tbVset(4) & tbVset(5) & tbVset(9) & tbVset(15) & tbVset(17) & tbVset(18) _
    & tbVset(19) & tbVset(20) & tbVset(22)) > "" Then
            strtbparm = Join(tbParm, vbNullChar)
            strtbvset = Join(tbVset, vbNullChar)
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Sets every caption in this list to regular weight. The focus and drop handlers call it
    ''' before bolding one caption, so at most one of these captions is bold at a time.
    ''' </summary>
    Sub unboldlabel()
        lbltitle.Font = New Drawing.Font(lbltitle.Font, FontStyle.Regular)
        lblpopslt.Font = New Drawing.Font(lblpopslt.Font, FontStyle.Regular)
        lblyvar.Font = New Drawing.Font(lblyvar.Font, FontStyle.Regular)
        lblxvar.Font = New Drawing.Font(lblxvar.Font, FontStyle.Regular)
        lblcovf.Font = New Drawing.Font(lblcovf.Font, FontStyle.Regular)
        lblpar1.Font = New Drawing.Font(lblpar1.Font, FontStyle.Regular)
        lblpar2.Font = New Drawing.Font(lblpar2.Font, FontStyle.Regular)
        lblbyvar.Font = New Drawing.Font(lblbyvar.Font, FontStyle.Regular)
        lblcolvar.Font = New Drawing.Font(lblcolvar.Font, FontStyle.Regular)
        lblcolprn.Font = New Drawing.Font(lblcolprn.Font, FontStyle.Regular)
        lbldec.Font = New Drawing.Font(lbldec.Font, FontStyle.Regular)
        lblgeesubj.Font = New Drawing.Font(lblgeesubj.Font, FontStyle.Regular)
        lblgeetype.Font = New Drawing.Font(lblgeetype.Font, FontStyle.Regular)
        lbltimevar.Font = New Drawing.Font(lbltimevar.Font, FontStyle.Regular)
        lblstart.Font = New Drawing.Font(lblstart.Font, FontStyle.Regular)
        lblstop.Font = New Drawing.Font(lblstop.Font, FontStyle.Regular)
        lblsvar.Font = New Drawing.Font(lblsvar.Font, FontStyle.Regular)
        lblweight.Font = New Drawing.Font(lblweight.Font, FontStyle.Regular)
    End Sub

    Private Sub txttitle_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttitle.GotFocus
        unboldlabel()
        lbltitle.Font = New Drawing.Font(lbltitle.Font, FontStyle.Bold)
        ' Records the focused control as the form's current input.
        MainFrame.curLstObj = txttitle
    End Sub

    Private Sub cbxpopslt_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxpopslt.GotFocus
        unboldlabel()
        lblpopslt.Font = New Drawing.Font(lblpopslt.Font, FontStyle.Bold)
        MainFrame.curLstObj = cbxpopslt
    End Sub

    Private Sub cbxweight_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxweight.DragEnter
        ' Any drag over the weight box is shown as a move; what gets accepted is decided on drop.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxweight_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxweight.DragDrop
        ' A non-negative dragVarToTable is a row index in MainFrame.varvw. The list drags in this
        ' form set it to -1, so their items are ignored here.
        If MainFrame.dragVarToTable >= 0 Then
            Dim nvar, tvar As String
            nvar = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
            tvar = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
            ' A row is accepted only when column 4 is not blank. Column 2 gives the name and
            ' column 3 the label.
            If MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim <> "" Then
                ' The label is added only when it is non-blank and differs from the name, ignoring
                ' case; "wt" with label "WT" stays "wt", while "wt" with label "Weight" becomes
                ' "wt: Weight".
                If tvar > "" And StrComp(nvar, tvar, CompareMethod.Text) <> 0 Then nvar = nvar & ": " & tvar
                cbxweight.Text = nvar
                ' The captions are reset only when the weight caption is not already bold, so a
                ' repeated drop does not redo the work.
                If Not lblweight.Font.Bold Then
                    unboldlabel()
                    lblweight.Font = New Drawing.Font(lblweight.Font, FontStyle.Bold)
                    MainFrame.curLstObj = cbxweight
                End If
            End If ' if factor or cont
        End If ' if dragvartotable >0
    End Sub

    Private Sub cbxweight_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxweight.GotFocus
        unboldlabel()
        lblweight.Font = New Drawing.Font(lblweight.Font, FontStyle.Bold)
        MainFrame.curLstObj = cbxweight
    End Sub

    Private Sub cbxweight_textChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxweight.TextChanged
        ' A weight and the survey-design option are exclusive: any non-blank weight unticks
        ' chksvydesign before cbxwtdCond runs.
        If cbxweight.Text.Trim > "" Then chksvydesign.Checked = False
        cbxwtdCond()
    End Sub

    Private Sub lstsvar_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstsvar.MouseUp
        MainFrame.curLstObj = lstsvar
        If Not lblsvar.Font.Bold Then
            unboldlabel()
            lblsvar.Font = New Drawing.Font(lblsvar.Font, FontStyle.Bold)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click opens the shared context menu with 3 and 0 for this list.
            showlstYvarContextMenu(lstsvar, 3, 0)
        End If
    End Sub

    Private Sub lstsvar_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstsvar.MouseDoubleClick
        showTableListViewTheVarCode()
    End Sub
    
    Private Sub lstsvar_drag(ByVal sender As Object, ByVal e As EventArgs) Handles lstsvar.ItemDrag
        ' Clears the variable-drag index so targets that check it, such as the weight box, do not
        ' read a stale row from the main variable list.
        MainFrame.dragVarToTable = -1
        Me.DoDragDrop(lstsvar.SelectedItems, DragDropEffects.Move)
    End Sub

    Private Sub lstsvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstsvar.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub lstsvar_DragDrop(ByVal sender As [Object], ByVal e As System.Windows.Forms.DragEventArgs) Handles lstsvar.DragDrop
        MainFrame.curLstObj = lstsvar
        ' Drop coordinates are in screen space; GetItemAt returns the item under the cursor, or
        ' Nothing when the drop lands on empty space.
        Dim pt As Point = lstsvar.PointToClient(New Point(e.X, e.Y))
        Dim di As ListViewItem = lstsvar.GetItemAt(pt.X, pt.Y)
        ' When column 4's header is the degrees-of-freedom caption, the Yvar-style helper is used
        ' with "." and 0; otherwise the generic table drop applies.
        If lstsvar.Columns(4).Text = "自由度" Then
            Call dragDropTableListViewYvar(lstsvar, di, ".", 0)
        Else
            Call dragDropTableListView(lstsvar, di)
        End If
        If Not lblsvar.Font.Bold Then
            unboldlabel()
            lblsvar.Font = New Drawing.Font(lblsvar.Font, FontStyle.Bold)
        End If
        ' Only when the caption contains the curve text is each item checked by the number in
        ' column 3. Items are visited from last to first so removals do not shift unvisited
        ' indexes.
        If InStr(1, lblsvar.Text.ToString, "曲线") > 0 Then
            For i As Integer = lstsvar.Items.Count - 1 To 0 Step -1
                Dim ndstr As String = lstsvar.Items(i).SubItems(3).Text.Trim
                Dim varstr As String = lstsvar.Items(i).SubItems(1).Text
                ' A value of 5 or more asks whether to treat the variable as continuous, and
                ' answering No removes it. Values from 1 to 4 are removed with a notice, and 0
                ' keeps the item; 7 asks, 3 removes, 0 keeps.
                If ndstr >= 5 Then
                    If MsgBox(varstr + " 是分类变量，你要把它按连续变量分析吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then lstsvar.Items(i).Remove()
                ElseIf ndstr > 0 Then
                    MsgBox(varstr + " 非连续变量，已排除！")
                    lstsvar.Items(i).Remove()
                End If
            Next
        End If
    End Sub

    Private Sub lstsvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstsvar.GotFocus
        unboldlabel()
        lblsvar.Font = New Drawing.Font(lblsvar.Font, FontStyle.Bold)
        MainFrame.curLstObj = lstsvar
    End Sub
    Private Sub lstyvar_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstyvar.MouseUp
        ' Errors raised in this handler are skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        If Not lstyvar.Visible Then Exit Sub
        MainFrame.curLstObj = lstyvar
        If Not lblyvar.Font.Bold Then
            unboldlabel()
            lblyvar.Font = New Drawing.Font(lblyvar.Font, FontStyle.Bold)
        End If
        ' Passes 1 to the context menu in Cox mode, otherwise ylstidx, matching the choice made in
        ' lstyvar_DragDrop.
        Dim ychkpos As Integer = ylstidx
        If chkcox.Checked Then
            ychkpos = 1
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            showlstYvarContextMenu(lstyvar, 1, ychkpos)
        End If

    End Sub
    Private Sub lstyvar_drag(ByVal sender As Object, ByVal e As EventArgs) Handles lstyvar.ItemDrag
        If lstyvar.Visible Then
            MainFrame.dragVarToTable = -1
            Me.DoDragDrop(lstyvar.SelectedItems, DragDropEffects.Move)
        End If

    End Sub

    Private Sub lstyvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstyvar.DragEnter
        If lstyvar.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub lstyvar_DragDrop(ByVal sender As [Object], ByVal e As System.Windows.Forms.DragEventArgs) Handles lstyvar.DragDrop
        If Not lstyvar.Visible Then Exit Sub
        On Error Resume Next
        MainFrame.curLstObj = lstyvar
        Dim pt As Point = lstyvar.PointToClient(New Point(e.X, e.Y))
        Dim di As ListViewItem = lstyvar.GetItemAt(pt.X, pt.Y)
        ' Cox mode passes "Breslow" with index 0 to the drop helper; other modes pass an empty
        ' string with ylstidx.
        If chkcox.Checked Then
            Call dragDropTableListViewYvar(lstyvar, di, "Breslow", 0)
        Else
            Call dragDropTableListViewYvar(lstyvar, di, "", ylstidx)
        End If
        If Not lblyvar.Font.Bold Then
            unboldlabel()
            lblyvar.Font = New Drawing.Font(lblyvar.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub lstyvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstyvar.GotFocus
        ' A hidden response list neither takes focus styling nor becomes the current input.
        If Not lstyvar.Visible Then Exit Sub
        unboldlabel()
        lblyvar.Font = New Drawing.Font(lblyvar.Font, FontStyle.Bold)
        On Error Resume Next
        MainFrame.curLstObj = lstyvar
    End Sub

    Private Sub lstxvar_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstxvar.MouseUp
        If lstxvar.Visible = False Then Exit Sub
        MainFrame.curLstObj = lstxvar
        If Not lblxvar.Font.Bold Then
            unboldlabel()
            lblxvar.Font = New Drawing.Font(lblxvar.Font, FontStyle.Bold)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Exactly five columns give the Yvar-style menu with 3 and 0; any other layout uses
            ' the generic list-view menu.
            If lstxvar.Columns.Count = 5 Then
                showlstYvarContextMenu(lstxvar, 3, 0)
            Else
                showListviewContextMenu(lstxvar)
            End If
        End If
    End Sub

    Private Sub lstxvar_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstxvar.MouseDoubleClick
        ' Double-click shows the variable codes only while the list is visible.
        If lstxvar.Visible Then showTableListViewTheVarCode()
    End Sub
    Private Sub lstxvar_drag(ByVal sender As Object, ByVal e As EventArgs) Handles lstxvar.ItemDrag
        If lstxvar.Visible Then
            ' As in the other lists, -1 marks this drag as coming from a form list.
            MainFrame.dragVarToTable = -1
            Me.DoDragDrop(lstxvar.SelectedItems, DragDropEffects.Move)
        End If
    End Sub

    Private Sub lstxvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragEnter
        If lstxvar.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub lstxvar_DragDrop(ByVal sender As [Object], ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragDrop
        ' Drops on a hidden list are ignored entirely, so they do not change curLstObj.
        If lstxvar.Visible Then
            MainFrame.curLstObj = lstxvar
            Dim pt As Point = lstxvar.PointToClient(New Point(e.X, e.Y))
            Dim di As ListViewItem = lstxvar.GetItemAt(pt.X, pt.Y)
            Call dragDropTableListView(lstxvar, di)
            If Not lblxvar.Font.Bold Then
                unboldlabel()
                lblxvar.Font = New Drawing.Font(lblxvar.Font, FontStyle.Bold)
            End If
        End If
    End Sub
    Private Sub lstxvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstxvar.GotFocus
        If lstxvar.Visible Then
            unboldlabel()
            lblxvar.Font = New Drawing.Font(lblxvar.Font, FontStyle.Bold)
            MainFrame.curLstObj = lstxvar
        End If
    End Sub

    Private Sub lstcovf_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovf.MouseUp
        If lstcovf.Visible = False Then Exit Sub
        MainFrame.curLstObj = lstcovf
        If Not lblcovf.Font.Bold Then
            unboldlabel()
            lblcovf.Font = New Drawing.Font(lblcovf.Font, FontStyle.Bold)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Uses the same five-column rule as lstxvar_mouseup to pick the menu.
            If lstcovf.Columns.Count = 5 Then
                showlstYvarContextMenu(lstcovf, 3, 0)
            Else
                showListviewContextMenu(lstcovf)
            End If
        End If
    End Sub
    Private Sub lstcovf_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovf.MouseDoubleClick
        If lstcovf.Visible Then showTableListViewTheVarCode()
    End Sub

    Private Sub lstcovf_drag(ByVal sender As Object, ByVal e As EventArgs) Handles lstcovf.ItemDrag
        If lstcovf.Visible Then
            MainFrame.dragVarToTable = -1
            ' Drags the whole current selection as one move operation.
            Me.DoDragDrop(lstcovf.SelectedItems, DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Accepts the drag only while the covariate list is visible; otherwise the effect stays as the
    ''' drag system set it.
    ''' </summary>
    Private Sub lstcovf_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragEnter
        If lstcovf.Visible Then e.Effect = DragDropEffects.Move
    End Sub
End Class
