' Checks the variable choices on this analysis input form and, when they pass, hands the form's
' settings on to be saved and run. btnrun_Click calls chkVariablesEntry and then getStrTbVset. It
' then either passes strtbparm and strtbvset to all_Rfunction.winput575 for one table index, or
' saves the table and asks MainFrame to write its code. The other handlers enable, disable or
' relabel option controls through the objs array, driven by condition strings held in fields such
' as chkpar17cond and chkpar1cond; a control numbered n is switched together with objs(n + 25).
' Ticking chkcox also reshapes the time-variable controls through switchcoxph, but only when
' chkcoxIsCox is 1.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a message and returns False at the first failed check, and returns True when every
    ''' check passes. The checks run in this order: the Cox time variable, then required fields,
    ''' then (unless skipChkEntry is 1) the same variable being used in more than one list or combo.
    ''' </summary>
    Public Function chkVariablesEntry() As Boolean
        Dim txtggps As String
        Dim txtcovps As String
        Dim txtclos As String
        Dim txtmvars As String
        Dim byvarsl As String
        Dim colvar As String
        Dim yps As String
        ' allsubs.chkcoxclogit runs on every check while the Cox box is ticked, before any
        ' validation.
        If chkcox.Checked Then
            allsubs.chkcoxclogit(cbxgeesubj, cbxtimevar, cbxstart, lstyvar)
        End If
        ' A blank title is replaced with a fixed default, so the title handed to saveTable is
        ' never empty.
        If txttitle.Text.Trim = "" Then
            txttitle.Text = "分析"
        End If
        ' Fails only when no time variable and no subject variable are given and start or stop is
        ' blank. For example, a blank subject with start "t0" and a blank stop fails, while a
        ' filled subject variable lets the check pass.
        If chkcox.Checked And chkcox.Visible And chkcoxIsCox = 1 AndAlso cbxtimevar.Text.Trim = "" AndAlso (cbxgeesubj.Text.Trim = "" And (cbxstart.Text.Trim = "" Or cbxstop.Text.Trim = "")) Then
            MsgBox("Missing time variable")
            Return False
        End If
        '-----------------------------chk required field------------------------------------
        If requiredfld > "" Then
            Dim ss() As String
            ss = Split(requiredfld, "-")
            For Each elm In ss
                If elm = "1" Then
                    If lstyvar.Items.Count = 0 Then
                        MsgBox("Missing: " & lblyvar.Text)
                        Return False
                    End If
                ElseIf elm = "3" Then
                    If lstxvar.Items.Count = 0 Then
                        MsgBox("Missing: " & lblxvar.Text)
                        Return False
                    End If
                ElseIf elm = "4" Then
                    If lstcovf.Items.Count = 0 Then
                        MsgBox("Missing: " & lblcovf.Text)
                        Return False
                    End If
                ElseIf elm = "5" Then
                    If cbxbyvar.Text.Trim = "" Then
                        MsgBox("Missing: " & lblbyvar.Text)
                        Return False
                    End If
                ElseIf elm = "6" Then
                    If cbxgeesubj.Text.Trim = "" Then
                        MsgBox("Missing: 研究对象编号变量")
                        Return False
                    End If
                ElseIf elm = "8" Then
                    If cbxpar1.Text.Trim = "" Then
                        MsgBox("Missing: " & lblpar1.Text)
                        Return False
                    End If
                ElseIf elm = "12" Then
                    If cbxcolvar.Text.Trim = "" Then
                        MsgBox("Missing: " & lblcolvar.Text)
                        Return False
                    End If
                ElseIf elm = "14" Then
                    If cbxtimevar.Text.Trim = "" Then
                        MsgBox("Missing: " & lbltimevar.Text)
                        Return False
                    End If
                ElseIf elm = "15" Then
                    If cbxstart.Text.Trim = "" Then
                        MsgBox("Missing: " & lblstart.Text)
                        Return False
                    End If
                ElseIf elm = "16" Then
                    If cbxstop.Text.Trim = "" Then
                        MsgBox("Missing: " & lblstop.Text)
                        Return False
                    End If
                ElseIf elm = "18" Then
                    If lstsvar.Items.Count = 0 Then
                        MsgBox("Missing: " & lblsvar.Text)
                        Return False
                    End If
                End If
            Next elm
        End If
        '-----------------------------chk required field------------------------------------
        If skipChkEntry = 1 Then
            Return True
        End If

        ' Each visible list is wrapped in stars and joined with "*", so a star-wrapped name is
        ' matched as a whole name: "*age*" is found in "*sex*age*" but not in "*agegrp*". A hidden
        ' or empty list stays "" and matches nothing.
        txtggps = ""
        If lstyvar.Visible And lstyvar.Items.Count > 0 Then
            txtggps = "*" & allsubs.joinListViewVarName(lstyvar, 1, "*", False) & "*"
        End If
        txtcovps = ""
        If lstxvar.Visible And lstxvar.Items.Count > 0 Then
            txtcovps = "*" & allsubs.joinListViewVarName(lstxvar, 1, "*", False) & "*"
        End If

        txtclos = ""
        If lstcovf.Visible And lstcovf.Items.Count > 0 Then
            txtclos &= "*" & allsubs.joinListViewVarName(lstcovf, 1, "*", False) & "*"
        End If
        txtmvars = ""
        If lstsvar.Visible And lstsvar.Items.Count > 0 Then
            txtmvars &= "*" & allsubs.joinListViewVarName(lstsvar, 1, "*", False) & "*"
        End If
        byvarsl = ""
        If cbxbyvar.Visible And cbxbyvar.Text.Trim > "" Then
            ' Only the text before the first ":" is taken as the variable name, so "age: Age in
            ' years" gives "*age*". CompareMethod.Text makes every match below ignore case.
            byvarsl = "*" & Trim(Split(cbxbyvar.Text, ":")(0)) & "*"
            If InStr(1, txtclos, byvarsl, CompareMethod.Text) > 0 Then
                MsgBox(byvarsl & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtcovps, byvarsl, CompareMethod.Text) > 0 Then
                MsgBox(byvarsl & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtggps, byvarsl, CompareMethod.Text) > 0 Then
                MsgBox(byvarsl & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtmvars, byvarsl, CompareMethod.Text) > 0 Then
                MsgBox(byvarsl & " 变量重复使用！")
                Return False
            End If
        End If
        colvar = ""
        If cbxcolvar.Visible And cbxcolvar.Text.Trim > "" Then
            colvar = "*" & Trim(Split(cbxcolvar.Text, ":")(0)) & "*"
            If InStr(1, txtclos, colvar, CompareMethod.Text) > 0 Then
                MsgBox(colvar & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtcovps, colvar, CompareMethod.Text) > 0 Then
                MsgBox(colvar & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtggps, colvar, CompareMethod.Text) > 0 Then
                MsgBox(colvar & " 变量重复使用！")
                Return False
            ElseIf InStr(1, txtmvars, colvar, CompareMethod.Text) > 0 Then
                MsgBox(colvar & " 变量重复使用！")
                Return False
            End If
        End If
        ' The by variable and the column variable may not be the same one, but both being empty is
        ' allowed because of the byvarsl > "" test.
        If byvarsl = colvar And byvarsl > "" Then
            MsgBox(lblbyvar.Text & " 同于 " & lblcolvar.Text)
            Return False
        End If
        ' Each y variable, read from subitem 1 of its row, is checked against the x, covariate and
        ' svar lists. The x variables are then checked only against covariate and svar, so the y–x
        ' pair is not tested twice.
        yps = ""
        If lstyvar.Visible Then
            For i = 0 To lstyvar.Items.Count - 1
                yps = "*" & lstyvar.Items(i).SubItems(1).Text.Trim & "*"
                If InStr(1, txtcovps, yps, CompareMethod.Text) > 0 Then
                    MsgBox(yps & " 变量重复使用！")
                    Return False
                ElseIf InStr(1, txtclos, yps, CompareMethod.Text) > 0 Then
                    MsgBox(yps & " 变量重复使用！")
                    Return False
                ElseIf InStr(1, txtmvars, yps, CompareMethod.Text) > 0 Then
                    MsgBox(yps & " 变量重复使用！")
                    Return False
                End If
            Next i
        End If
        If lstxvar.Visible Then
            For i = 0 To lstxvar.Items.Count - 1
                yps = "*" & lstxvar.Items(i).SubItems(1).Text.Trim & "*"
                If InStr(1, txtclos, yps, CompareMethod.Text) > 0 Then
                    MsgBox(yps & " 变量重复使用！")
                    Return False
                ElseIf InStr(1, txtmvars, yps, CompareMethod.Text) > 0 Then
                    MsgBox(yps & " 变量重复使用！")
                    Return False
                End If
            Next i
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validation must pass first; getStrTbVset then builds the settings handed on below. A False
    ''' from either step leaves the form without saving anything.
    ''' </summary>
    Private Sub btnrun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrun.Click
        If chkVariablesEntry() = False Then
            Exit Sub
        End If
        If Not getStrTbVset() Then
            Exit Sub
        End If
        ' Table index 575 skips saving and code writing and hands the parameter and settings
        ' strings straight to winput575.
        If thisTableIndex = 575 Then
            all_Rfunction.winput575(strtbparm, strtbvset)
            Exit Sub
        End If
        If allsubs.saveTable(txttitle.Text.Trim, thisTableRversion) Then
            ' RwrtNrun is set to 1 just before wrtCode4theTable, and only when saveTable reported
            ' success.
            a0.RwrtNrun = 1
            MainFrame.wrtCode4theTable()
        End If
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        ' The help key is the form name followed by the table index; a form named "winput" with
        ' index 12 gives "winput12".
        allsubs.showHelp(Me.Name.ToString.Trim & Trim(thisTableIndex))
    End Sub

    ''' <summary>
    ''' Releasing the right button over the combo opens the selection-condition editor, the same
    ''' editor that double-clicking lblpopslt opens below.
    ''' </summary>
    Private Sub cbxpopslt_mouseRclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbxpopslt.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            allsubs.sltcondition(cbxpopslt)
        End If
    End Sub
    Private Sub lblpopslt_dClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblpopslt.DoubleClick
        allsubs.sltcondition(cbxpopslt)
    End Sub

    Private Sub chkcox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkcox.CheckedChanged
        ' cox mirrors the checkbox. The time controls are reshaped only for Cox-type tables, but
        ' the chkcoxcond rules are applied either way.
        cox = chkcox.Checked
        If chkcoxIsCox = 1 Then
            switchcoxph()
        End If

        chkparCond(chkcox.Checked, chkcoxcond)
    End Sub

    Private Sub switchcoxph()
        If chkcoxIsCox = 0 Then
            Exit Sub
        End If
        ' lblgee's visibility chooses the variant that also takes the GEE subject and type
        ' controls and geesubjtxt.
        If lblgee.Visible Then
            allsubs.chkcoxph(chkcox, lbltimevar, cbxtimevar, lblstart, cbxstart, lblstop, cbxstop, lblgee, lblgeesubj, cbxgeesubj, lblgeetype, cbxgeetype, lstyvar, geesubjtxt)
        Else
            allsubs.chkcoxph2(chkcox, lbltimevar, cbxtimevar, lblstart, cbxstart, lblstop, cbxstop, lstyvar)
        End If
    End Sub
    Private Sub cbxpar3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxpar3.SelectedIndexChanged
        cbxpar3Cond()
    End Sub
    Private Sub cbxpar3Cond()
        ' chkpar17cond holds ";"-separated rules of the form "values:targets", with each side
        ' "-"-separated. All targets are disabled first and then re-enabled if any value matches.
        ' A number is compared with the 1-based selected index, a blank value matches an empty
        ' combo, and "*" matches any non-empty text. For example, "2-3:7-8" enables objs 7, 8, 32
        ' and 33 only while the second or third item is selected.
        If chkpar17cond > "" Then
            Dim ss() As String
            ss = Split(chkpar17cond, ";")
            For k = 0 To UBound(ss)
                Dim ch() As String
                ch = Split(ss(k), ":")
                Dim jj() As String
                Dim jx() As String
                jj = Split(ch(0), "-")
                jx = Split(ch(1), "-")
                For j = 0 To UBound(jx)
                    objs(jx(j)).Enabled = False
                    ' Each target n is paired with objs(n + 25), which is switched the same way.
                    objs(jx(j) + 25).Enabled = False
                Next j
                For j = 0 To UBound(jj)
                    If IsNumeric(jj(j)) Then
                        ' jj(j) is a string, so this comparison relies on VB's implicit conversion
                        ' of that string to a number.
                        If cbxpar3.SelectedIndex + 1 = jj(j) Then
                            For ji = 0 To UBound(jx)
                                objs(jx(ji)).Enabled = True
                                objs(jx(ji) + 25).Enabled = True
                            Next ji
                        End If
                    Else
                        If (Trim(jj(j)) = "" And cbxpar3.Text.Trim = "") Or (Trim(jj(j)) = "*" And cbxpar3.Text.Trim > "") Then
                            For ji = 0 To UBound(jx)
                                objs(jx(ji)).Enabled = True
                                objs(jx(ji) + 25).Enabled = True
                            Next ji
                        End If
                    End If
                Next j
            Next k
        End If
    End Sub

    Private Sub chkpar1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpar1.CheckedChanged
        chkparCond(chkpar1.Checked, chkpar1cond)
    End Sub
    ''' <summary>
    ''' condtxt holds ";"-separated rules of the form "n:spec". The number of "/"-separated parts in
    ''' spec chooses what is done to objs n and n + 25 when the checkbox state cond changes.
    ''' </summary>
    Private Sub chkparCond(ByVal cond As Boolean, ByVal condtxt As String)
        If condtxt > "" Then
            Dim ss() As String
            ss = Split(condtxt, ";")
            Dim ch() As String
            Dim jj() As String
            Dim jx As Double
            For k = 0 To UBound(ss)
                ch = Split(ss(k), ":")
                jj = Split(ch(1), "/")
                ' ch(0) is converted implicitly to a number, so "7" gives 32.
                jx = ch(0) + 25
                If UBound(jj) = 0 Then
                    ' For example, "7:1" enables objs 7 and 32 while cond is True, and "7:0" does
                    ' the reverse.
                    If jj(0) = 1 Then
                        objs(ch(0)).Enabled = cond
                        objs(jx).Enabled = cond
                    Else
                        objs(ch(0)).Enabled = Not cond
                        objs(jx).Enabled = Not cond
                    End If
                ElseIf UBound(jj) = 1 Then
                    ' A two-part spec relabels column 4 of lstsvar only when n is 18; for any
                    ' other n it does nothing.
                    If ch(0) = 18 Then
                        If cond Then
                            lstsvar.Columns(4).Text = jj(1)
                        Else
                            lstsvar.Columns(4).Text = jj(0)
                        End If
                    End If
                ElseIf UBound(jj) = 3 And Trim(jj(0)) = "" Then
                    If cond Then
                        objs(jx).text = jj(2)
                    Else
                        objs(jx).text = jj(1)
                    End If
                Else
                    If cond Then
                        objs(ch(0)).text = jj(1)
                    Else
                        objs(ch(0)).text = jj(0)
                    End If
                End If
            Next k
        End If
    End Sub

End Class
