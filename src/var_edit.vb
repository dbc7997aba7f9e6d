Option Explicit On
Public Class var_edit
    ''' <summary>
    ''' Source name shown as the old name: the single selected variable's name, or "*" when several
    ''' are selected.
    ''' </summary>
    Private vv As String
    ''' <summary>
    ''' Names of the selected variables, filled by the Load handler; indexes 0 to 50 give room for
    ''' at most 51 entries.
    ''' </summary>
    Private vnm(50) As String
    Private vlbl(50) As String
    ''' <summary>
    ''' Count of selected variables. It bounds the loop in saveDerived, so it must be set by the
    ''' Load handler before any save.
    ''' </summary>
    Private ntmpv = 0
    ''' <summary>
    ''' Index of each selected variable's record in a0.vtxt, kept so saveDerived can copy that
    ''' record's other fields.
    ''' </summary>
    Private vid(50) As Integer

    Private Sub var_edit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' a0.vvidx holds space-separated record indexes. For example, "3 7" gives ntmpv = 2, and
        ' each a0.vtxt entry is split on vbNullChar, with field 0 used as the name and field 4 as
        ' the label.
        If Trim(a0.vvidx) <> "" Then
            Dim vni() As String = Split(a0.vvidx, " ")
            ntmpv = UBound(vni) + 1
            For ii As Integer = 0 To UBound(vni)
                Dim ti() As String = Split(a0.vtxt(vni(ii)), vbNullChar)
                vnm(ii) = ti(0) : vlbl(ii) = ti(4)
                vid(ii) = vni(ii)
            Next
            ' With one variable, the new name is based on its real name. With several, "*" is a
            ' placeholder that saveDerived swaps for each variable's name.
            If ntmpv = 1 Then
                vv = vnm(0)
            Else : vv = "*"
            End If
            lbloldname.Text = vv
            Dim newvv As String = vv & ".NEW"
            Dim nn As Integer = 0
            ' Appends a counter until IsVNameExist returns False: "AGE.NEW", then "AGE.NEW1",
            ' "AGE.NEW2", and so on.
            Do While IsVNameExist(newvv)
                nn = nn + 1
                newvv = vv & ".NEW" & nn
            Loop
            lblnewname.Text = newvv
            chkna1.Checked = False : chkna2.Checked = False : chkna3.Checked = False
            chknsd1.Checked = False : chknsd2.Checked = False : chknpct1.Checked = False
            chknpct2.Checked = False : chkoutlier.Checked = False
        End If
    End Sub

    Private Sub lblnewname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblnewname.Click
        ' Puts the input box just right of this form, at its vertical middle.
        Dim x As Integer = Me.Location.X + Me.Width
        Dim y As Double = Me.Location.Y + Int(Me.Height / 2)
        Dim newname = InputBox("输入新变量名 ==>", , lblnewname.Text.ToString, x, y).ToUpper.Trim
        If newname <> "" Then
            ' The entry is upper-cased and its underscores become dots before the existence check,
            ' so "log_age" is tested and stored as "LOG.AGE". A name that already exists is
            ' rejected and the label keeps its old text.
            newname = Replace(newname, "_", ".")
            Dim gg As Boolean = IsVNameExist(newname)
            If Not gg Then
                lblnewname.Text = newname
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right-click on a condition box hands that box to sltcondition. The three handlers differ
    ''' only in which box they pass.
    ''' </summary>
    Private Sub txtcond1_mouseRclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtcond1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            sltcondition(txtcond1)
        End If
    End Sub
    Private Sub txtcond2_mouseRclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtcond2.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            sltcondition(txtcond2)
        End If
    End Sub
    Private Sub txtcond3_mouseRclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtcond3.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            sltcondition(txtcond3)
        End If
    End Sub
    ''' <summary>
    ''' Enter in a value box saves at once.
    ''' </summary>
    Private Sub txtnv1_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtnv1.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtnv1.Text) > "" And Trim(txtnv1.Text) > "" Then
                saveDerived()
            End If
        End If
    End Sub
    Private Sub txtnv2_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtnv2.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtnv2.Text) > "" And Trim(txtnv2.Text) > "" Then
                saveDerived()
            End If
        End If
    End Sub
    Private Sub txtnv3_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtnv3.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtnv3.Text) > "" And Trim(txtnv3.Text) > "" Then
                saveDerived()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in a non-empty condition box moves focus to the matching value box, so a condition and
    ''' its value can be typed in order before Enter saves.
    ''' </summary>
    Private Sub txtcond1_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcond1.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtcond1.Text) > "" Then
                txtnv1.Focus()
            End If
        End If
    End Sub

    Private Sub txtcond2_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcond2.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtcond2.Text) > "" Then
                txtnv2.Focus()
            End If
        End If
    End Sub

    Private Sub txtcond3_keyEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcond3.KeyUp
        If e.KeyData = System.Windows.Forms.Keys.Enter Then
            If Trim(txtcond3.Text) > "" Then
                txtnv3.Focus()
            End If
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        saveDerived()
    End Sub
    ''' <summary>
    ''' Numbers and "NA" come back unchanged. Other text goes through txt2Rformula, and an empty
    ''' result gives "". If naname or strcond is given, the expression is subscripted. For example,
    ''' naname "X" with strcond "" gives "(expr)[is.na(X)]", and both together give "(expr)[is.na(X)
    ''' &amp; (cond)]". The subscript is not added twice when the text already contains it.
    ''' </summary>
    Private Function txt2Rexpr(ByVal txt As String, ByVal naname As String, ByVal strcond As String) As String
        txt = txt.ToUpper.Trim
        If IsNumeric(txt) Or txt = "NA" Then
            Return txt
        End If
        txt = txt2Rformula(txt, True).trim
        If txt = "" Then
            Return ""
        End If
        naname = Trim(naname) : strcond = Trim(strcond)
        If naname = "" And strcond = "" Then Return txt
        Dim cond As String = "[is.na(" & naname & ") & (" & strcond & ")]"
        If naname = "" Then
            cond = "[(" & strcond & ")]"
        End If
        If strcond = "" Then
            cond = "[is.na(" & naname & ")]"
        End If
        If InStr(txt, cond) <= 0 Then
            txt = "(" & txt & ")" & cond
        End If
        Return txt
    End Function
    ''' <summary>
    ''' Builds one R script per selected variable, stores it as a new record at the end of a0.vtxt,
    ''' and closes the form once every variable is done.
    ''' </summary>
    Public Sub saveDerived()
        Dim vname = ""
        Dim cond1 = "", cond2 = "", cond3 = "", lab = ""
        Dim newvv As String, suffix As Integer = 0
        For ii = 0 To ntmpv - 1
            vname = vnm(ii) : lab = vlbl(ii)
            newvv = lblnewname.Text.Trim.ToUpper
            ' In multi-variable mode, the first character of the label text (the "*") is dropped
            ' and replaced by each variable's name, so "*.NEW" becomes "AGE.NEW" for AGE.
            If ntmpv > 1 Then
                newvv = vname & Mid(newvv, 2)
            End If
            Dim newvv2 As String = newvv
            suffix = 0
            ' Same uniqueness rule as at load: the counter is appended to the base name kept in
            ' newvv2, giving "AGE.NEW1", not "AGE.NEW12".
            Do While IsVNameExist(newvv)
                suffix = suffix + 1
                newvv = newvv2 & suffix
            Loop
            Dim cond1x As String = txtcond1.Text.Trim
            ' A checked NA box overrides any typed condition. Otherwise the typed text is appended
            ' to the variable name, so ">60" becomes "AGE>60".
            If chkna1.Checked Then
                cond1 = "is.na(" & vname & ")"
            ElseIf txtcond1.Text.Trim > "" Then
                cond1 = vname & txtcond1.Text.Trim
            End If
            If chkna2.Checked Then
                cond2 = "is.na(" & vname & ")"
            ElseIf txtcond2.Text.Trim > "" Then
                cond2 = vname & txtcond2.Text.Trim
            End If
            If chkna3.Checked Then
                cond3 = "is.na(" & vname & ")"
            ElseIf txtcond3.Text.Trim > "" Then
                cond3 = vname & txtcond3.Text.Trim
            End If

            Dim v1 As String = txtnv1.Text.Trim
            Dim v2 As String = txtnv2.Text.Trim
            Dim v3 As String = txtnv3.Text.Trim
            ' A condition with no replacement value is dropped, because it would produce an
            ' assignment with nothing after "<-".
            If cond1 > "" And v1 = "" Then
                cond1 = ""
            End If
            If cond2 > "" And v2 = "" Then
                cond2 = ""
            End If
            If cond3 > "" And v3 = "" Then
                cond3 = ""
            End If
            ' If no rule remains and outlier trimming is off, nothing is written and the form
            ' stays open.
            If cond1 = "" And cond2 = "" And cond3 = "" And Not chkoutlier.Checked Then
                Exit Sub
            End If

            ' The script first copies the source, then applies each rule in order 1, 2, 3, so a
            ' later rule overwrites an earlier one where both match. For example: "AGE.NEW<- AGE;
            ' AGE.NEW[(AGE>60)]<-1".
            Dim txtrr As String = newvv & "<- " & vname
            If cond1 > "" Then txtrr = txtrr & "; " & newvv & "[(" & cond1 & ")]<-" & v1
            If cond2 > "" Then txtrr = txtrr & "; " & newvv & "[(" & cond2 & ")]<-" & v2
            If cond3 > "" Then txtrr = txtrr & "; " & newvv & "[(" & cond3 & ")]<-" & v3


            If chkoutlier.Checked Then
                ' The mean and SD are computed once, on the already recoded variable, and shared
                ' by both SD-based cuts.
                If chknsd1.Checked Or chknsd2.Checked Then
                    txtrr = txtrr & ";tmp.mean<-mean(" & newvv & ",na.rm=TRUE); tmp.sd<-sd(" _
                                                & newvv & ",na.rm=TRUE);"
                End If
                If chknsd1.Checked Then
                    Dim dt As String = txtnsd1.Text.Trim
                    ' A non-numeric multiplier falls back to 3 and is written back into the box so
                    ' the user sees the value used. With 3, values below mean-3*sd become NA, and
                    ' existing NAs are left out of the subscript.
                    If Not IsNumeric(dt) Then
                        dt = 3
                        txtnsd1.Text = "3"
                    End If
                    txtrr = txtrr & ";" & newvv & "[(" & newvv & "<tmp.mean-" & dt _
                          & "*tmp.sd & !is.na(" & newvv & "))]<-NA"
                End If
                If chknsd2.Checked Then
                    Dim dt As String = txtnsd2.Text.Trim
                    If Not IsNumeric(dt) Then
                        dt = 3
                        txtnsd2.Text = "3"
                    End If
                    txtrr = txtrr & ";" & newvv & "[(" & newvv & ">tmp.mean+" & dt _
                          & "*tmp.sd & !is.na(" & newvv & "))]<-NA"
                End If
                If chknpct1.Checked Then
                    Dim pct As String = txtnpct1.Text.Trim
                    If Not (IsNumeric(pct)) Then
                        pct = 1 : txtnpct1.Text = 1
                    End If
                    ' The percent is turned into a probability: 1 gives probs=0.01. R's quantile
                    ' with type=8 sets the cut-off, and values below it become NA.
                    pct = pct / 100
                    txtrr = txtrr & ";tmp.pctlow<-quantile(" & newvv & ",probs=" _
                          & pct & ",type=8,na.rm=TRUE)"
                    txtrr = txtrr & ";" & newvv & "[(" & newvv & "<tmp.pctlow & !is.na(" _
                           & newvv & "))]<-NA"
                End If
                If chknpct2.Checked Then
                    Dim pct As String = txtnpct2.Text.Trim
                    If Not (IsNumeric(pct)) Then
                        ' The upper cut defaults to the 99th percentile (probs=0.99), and values
                        ' above it become NA.
                        pct = 99 : txtnpct2.Text = 99
                    End If
                    pct = pct / 100
                    txtrr = txtrr & ";tmp.pctupp<-quantile(" & newvv & ",probs=" _
                          & pct & ",type=8,na.rm=TRUE)"
                    txtrr = txtrr & ";" & newvv & "[(" & newvv & ">tmp.pctupp & !is.na(" _
                          & newvv & "))]<-NA"
                End If
            End If


            ' The source record is split again so the new record can copy fields 1, 2, 4 and 5.
            ' Field 0 becomes the new name and field 3 the generated script.
            Dim ti() As String = Split(a0.vtxt(vid(ii)), vbNullChar)

            ' The count is raised before the store, so the new record goes in the slot just past
            ' the previous last one, and that same index is passed to addNewVariable.
            a0.nnv += 1
            a0.vtxt(a0.nnv) = newvv & vbNullChar & ti(1) & vbNullChar & ti(2) _
                            & vbNullChar & txtrr & vbNullChar & ti(4) & vbNullChar & ti(5)
            MainFrame.varvw.addNewVariable(a0.nnv, True)
        Next
        Me.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub chkoutlier_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkoutlier.CheckedChanged
        If chkoutlier.Checked Then
            ' Turning trimming on with no method chosen selects both SD cuts. Turning it off
            ' clears all four methods.
            If Not chknsd1.Checked And Not chknsd2.Checked _
            And Not chknpct1.Checked And Not chknpct2.Checked Then
                chknsd1.Checked = True : chknsd2.Checked = True
            End If
        Else
            chknsd1.Checked = False : chknsd2.Checked = False
            chknpct1.Checked = False : chknpct2.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' On each side, the SD cut and the percentile cut exclude each other: nsd1 with npct1 for the
    ''' low side, nsd2 with npct2 for the high side. Each handler clears only its partner, so the
    ''' other side is left alone.
    ''' </summary>
    Private Sub chknsd1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknsd1.CheckedChanged
        If chknsd1.Checked Then
            chknpct1.Checked = False
        End If
    End Sub

    Private Sub chknsd2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknsd2.CheckedChanged
        If chknsd2.Checked Then
            chknpct2.Checked = False
        End If
    End Sub

    Private Sub chknpct1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknpct1.CheckedChanged
        If chknpct1.Checked Then
            chknsd1.Checked = False
        End If
    End Sub

    Private Sub chknpct2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknpct2.CheckedChanged
        If chknpct2.Checked Then
            chknsd2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking NA empties the matching condition box; saveDerived ignores that box while NA is
    ''' checked anyway.
    ''' </summary>
    Private Sub chkna1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkna1.CheckedChanged
        If chkna1.Checked Then
            txtcond1.Text = ""
        End If
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

    Private Sub chkna2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkna2.CheckedChanged
        If chkna2.Checked Then
            txtcond2.Text = ""
        End If
    End Sub

    Private Sub chkna3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkna3.CheckedChanged
        If chkna3.Checked Then
            txtcond3.Text = ""
        End If
    End Sub
End Class
