''' <summary>
''' A dialog that turns one or more selected variables into new variables, each defined by an R
''' assignment that this form builds from the single checked transform option. Load copies each
''' selected record's name and label into vnm and vlbl, proposes an unused target name, and greys
''' one of two panels based on whether the first variable's stored values are all numeric. The
''' CheckedChanged handlers share curchk so that at most one option stays checked. btnsave then
''' walks the copied variables, makes a unique name for each, builds the command and label from
''' curchk's Name, writes a new record and hands its index to MainFrame.varvw.addNewVariable.
''' </summary>
Public Class var_ftransform
    ''' <summary>
    ''' Late-bound Object holding the most recently checked option box, so curchk.checked and
    ''' curchk.name resolve at run time. It is not cleared when that box is unchecked, which is why
    ''' btnsave also tests curchk.Checked.
    ''' </summary>
    Dim curchk = Nothing
    ''' <summary>
    ''' Starts True and is set False only in Load when a stored value is non-numeric. It chooses
    ''' which panel is greyed and which chkchgtype expression is built.
    ''' </summary>
    Dim numcode = True
    Dim vv As String
    ''' <summary>
    ''' vnm and vlbl hold indexes 0 to 50, so they fit up to 51 selected variables, filled in the
    ''' same order as the ids in a0.vvidx.
    ''' </summary>
    Dim vnm(50) As String
    Dim vlbl(50) As String
    ''' <summary>
    ''' Number of filled slots in vnm and vlbl; btnsave loops over exactly this many.
    ''' </summary>
    Dim ntmpv = 0

    Private Sub var_ftransform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When a0.vvidx is blank nothing is set up, ntmpv stays 0, and btnsave creates nothing.
        If Trim(a0.vvidx) <> "" Then
            ' Ids are separated by single spaces; each one indexes a0.vtxt, whose records are
            ' Chr(0)-separated fields with the name in field 0 and the label in field 4.
            Dim vid() As String = Split(a0.vvidx, " ")
            ntmpv = UBound(vid) + 1
            Dim tmpstr As String
            Dim tmpv() As String
            For i = 0 To UBound(vid)
                tmpstr = a0.vtxt(vid(i))
                tmpv = Split(tmpstr, Chr(0))
                vnm(i) = tmpv(0)
                vlbl(i) = tmpv(4)
            Next
            ' With one variable its name is shown; with several, "*" marks the spot that btnsave
            ' later swaps for each variable's own name.
            If ntmpv = 1 Then
                vv = vnm(0)
            Else
                vv = "*"
            End If
            Me.lbloldname.Text = vv
            ' Proposed name: "AGE" gives "AGE.NEW"; if that name exists, the loop tries
            ' "AGE.NEW1", "AGE.NEW2" and so on until allsubs.IsVNameExist reports it free.
            Dim newv As String = vv + ".NEW"
            Dim k As Integer = 0
            Do While allsubs.IsVNameExist(newv)
                k = k + 1
                newv = vv + ".NEW" & k
            Loop
            Me.lblnewname.Text = newv
            ' Picks the second entry of cbxround, so the designer list must hold at least two
            ' items; btnsave turns the length of this text into a digit count for round.
            Me.cbxround.Text = Me.cbxround.Items(1).ToString()
            Me.SetDesktopLocation(50, 50)

            tmpstr = a0.vtxt(vid(0))  '根据第一个变量判断是数值变量还是分类变量
            Dim tmpv1() As String
            tmpv1 = Split(tmpstr, Chr(0))
            ' A record whose field 1 is zero skips the scan and keeps numcode True. Otherwise
            ' field 2 is split on tabs, and any entry that is not numeric, not "NA" and not blank
            ' marks the variable as non-numeric: "1<tab>2<tab>NA" keeps True, while "a<tab>b" sets
            ' False.
            If tmpv1(1) <> 0 Then
                tmpv1 = Split(tmpv1(2), Chr(9))
                For i = 0 To UBound(tmpv1)
                    If Not IsNumeric(tmpv1(i)) And (tmpv1(i).ToUpper <> "NA" And tmpv1(i).Trim <> "") Then
                        numcode = False
                    End If
                Next
            End If
            ' Controls inside Panl1 are greyed for numeric variables and those inside panl0 for
            ' the rest; only ForeColor changes, so the controls themselves stay usable.
            If numcode Then
                For Each Ctl As Control In Panl1.Controls
                    Ctl.ForeColor = Color.Gray
                Next
            Else
                For Each Ctl As Control In panl0.Controls
                    Ctl.ForeColor = Color.Gray
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every option handler below follows this pattern. Checking a box first unchecks the box held
    ''' in curchk, then takes its place. Unchecking that old box raises its own handler, which does
    ''' nothing because that box is now unchecked and is still the one in curchk. Unchecking a box
    ''' by hand leaves curchk pointing at it.
    ''' </summary>
    Private Sub chklog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chklog.CheckedChanged
        If curchk IsNot chklog And Not curchk Is Nothing Then
            If chklog.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chklog.Checked = True Then
            curchk = chklog
        End If
    End Sub
    Private Sub chkexp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkexp.CheckedChanged
        If curchk IsNot chkexp And Not curchk Is Nothing Then
            If chkexp.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkexp.Checked = True Then
            curchk = chkexp
        End If
    End Sub
    Private Sub chklog10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chklog10.CheckedChanged
        If curchk IsNot chklog10 And Not curchk Is Nothing Then
            If chklog10.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chklog10.Checked = True Then
            curchk = chklog10
        End If
    End Sub
    Private Sub chkexp10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkexp10.CheckedChanged
        If curchk IsNot chkexp10 And Not curchk Is Nothing Then
            If chkexp10.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkexp10.Checked = True Then
            curchk = chkexp10
        End If
    End Sub
    Private Sub chklog2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chklog2.CheckedChanged
        If curchk IsNot chklog2 And Not curchk Is Nothing Then
            If chklog2.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chklog2.Checked = True Then
            curchk = chklog2
        End If
    End Sub
    Private Sub chkexp2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkexp2.CheckedChanged
        If curchk IsNot chkexp2 And Not curchk Is Nothing Then
            If chkexp2.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkexp2.Checked = True Then
            curchk = chkexp2
        End If
    End Sub
    Private Sub chksqrt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksqrt.CheckedChanged
        If curchk IsNot chksqrt And Not curchk Is Nothing Then
            If chksqrt.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chksqrt.Checked = True Then
            curchk = chksqrt
        End If
    End Sub
    Private Sub chkx2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkx2.CheckedChanged
        If curchk IsNot chkx2 And Not curchk Is Nothing Then
            If chkx2.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkx2.Checked = True Then
            curchk = chkx2
        End If
    End Sub
    Private Sub chkinv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkinv.CheckedChanged
        If curchk IsNot chkinv And Not curchk Is Nothing Then
            If chkinv.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkinv.Checked = True Then
            curchk = chkinv
        End If
    End Sub
    Private Sub chkfloor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfloor.CheckedChanged
        If curchk IsNot chkfloor And Not curchk Is Nothing Then
            If chkfloor.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkfloor.Checked = True Then
            curchk = chkfloor
        End If
    End Sub
    Private Sub chkceiling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkceiling.CheckedChanged
        If curchk IsNot chkceiling And Not curchk Is Nothing Then
            If chkceiling.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkceiling.Checked = True Then
            curchk = chkceiling
        End If
    End Sub
    Private Sub chkround_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkround.CheckedChanged
        If curchk IsNot chkround And Not curchk Is Nothing Then
            If chkround.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkround.Checked = True Then
            curchk = chkround
        End If
    End Sub
    Private Sub chk2str_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2str.CheckedChanged
        If curchk IsNot chk2str And Not curchk Is Nothing Then
            If chk2str.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chk2str.Checked = True Then
            curchk = chk2str
        End If
    End Sub
    Private Sub chkreplace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkreplace.CheckedChanged
        If curchk IsNot chkreplace And Not curchk Is Nothing Then
            If chkreplace.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkreplace.Checked = True Then
            curchk = chkreplace
        End If
    End Sub
    Private Sub chk2num_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2num.CheckedChanged
        If curchk IsNot chk2num And Not curchk Is Nothing Then
            If chk2num.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chk2num.Checked = True Then
            curchk = chk2num
        End If
    End Sub
    Private Sub chkdate2ymd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate2ymd.CheckedChanged
        If curchk IsNot chkdate2ymd And Not curchk Is Nothing Then
            If chkdate2ymd.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkdate2ymd.Checked = True Then
            curchk = chkdate2ymd
        End If
    End Sub
    Private Sub chkdate2num_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate2num.CheckedChanged
        If curchk IsNot chkdate2num And Not curchk Is Nothing Then
            If chkdate2num.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkdate2num.Checked = True Then
            curchk = chkdate2num
        End If
    End Sub
    Private Sub chknum2date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chknum2date.CheckedChanged
        If curchk IsNot chknum2date And Not curchk Is Nothing Then
            If chknum2date.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chknum2date.Checked = True Then
            curchk = chknum2date
        End If
    End Sub
    Private Sub chkuniqueNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkuniqueNum.CheckedChanged
        If curchk IsNot chkuniqueNum And Not curchk Is Nothing Then
            If chkuniqueNum.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkuniqueNum.Checked = True Then
            curchk = chkuniqueNum
        End If
    End Sub
    Private Sub chksumby_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksumby.CheckedChanged
        If curchk IsNot chksumby And Not curchk Is Nothing Then
            If chksumby.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chksumby.Checked = True Then
            curchk = chksumby
        End If
    End Sub
    Private Sub chkrescale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrescale.CheckedChanged
        If curchk IsNot chkrescale And Not curchk Is Nothing Then
            If chkrescale.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkrescale.Checked = True Then
            curchk = chkrescale
        End If
    End Sub
    Private Sub chk2percentile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2percentile.CheckedChanged
        If curchk IsNot chk2percentile And Not curchk Is Nothing Then
            If chk2percentile.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chk2percentile.Checked = True Then
            curchk = chk2percentile
        End If
    End Sub
    Private Sub chkfindStr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfindStr.CheckedChanged
        If curchk IsNot chkfindStr And Not curchk Is Nothing Then
            If chkfindStr.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkfindStr.Checked = True Then
            curchk = chkfindStr
        End If
    End Sub
    Private Sub chkrepeats_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrepeats.CheckedChanged
        If curchk IsNot chkrepeats And Not curchk Is Nothing Then
            If chkrepeats.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkrepeats.Checked = True Then
            curchk = chkrepeats
        End If
    End Sub
    Private Sub chkbcpower_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbcpower.CheckedChanged
        If curchk IsNot chkbcpower And Not curchk Is Nothing Then
            If chkbcpower.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkbcpower.Checked = True Then
            curchk = chkbcpower
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive-choice pattern, for the z-score option.
    ''' </summary>
    Private Sub chkzscore_CheckedChanged(sender As Object, e As EventArgs) Handles chkzscore.CheckedChanged
        If curchk IsNot chkzscore And Not curchk Is Nothing Then
            If chkzscore.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkzscore.Checked = True Then
            curchk = chkzscore
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Dim tp As String
        Dim vt As String
        ' This local vv hides the field vv set in Load, so the field keeps its value while the
        ' loop runs.
        Dim vv As String
        ' When no transform is checked, the form closes without creating anything.
        If IsNothing(curchk) OrElse Not curchk.Checked Then
            Me.Close()
            Exit Sub
        Else
            ' The Select Case below matches this control Name string. A name with no matching case
            ' leaves cmd empty, and the form closes at the empty-command check.
            tp = curchk.name.ToString
        End If
        Dim cmd As String
        Dim newv As String
        Dim vupdate As Integer = 0
        Dim vuse As String = ""
        For i = 0 To ntmpv - 1
            vv = vnm(i)
            vt = vlbl(i)
            ' The name label is read again for every variable and uppercased. With several
            ' variables, Mid drops the first character: "*.NEW" becomes ".NEW", and for variable
            ' "AGE" this gives "AGE.NEW".
            newv = lblnewname.Text.Trim.ToUpper
            If ntmpv > 1 Then
                newv = vv & Mid(newv, 2)
            End If
            vuse = newv

            Dim n As Integer = 0
            ' A taken name gets a numeric suffix added to the base, giving "AGE.NEW1", then
            ' "AGE.NEW2"; the suffix is never stacked onto an earlier suffix.
            Do While allsubs.IsVNameExist(newv)
                n = n + 1
                newv = vuse & n
            Loop

            cmd = ""
            ' Digit count for rounding is the text length minus two. A four-character entry such
            ' as "0.00" gives 2; a one-character entry gives -1, which is clamped to 0.
            Dim nf As Integer = Len(cbxround.Text.Trim) - 2
            If nf < 0 Then
                nf = 0
            End If
            ' Reset for each variable; only the string-match option sets it, and it decides
            ' whether the distribution pass after registration runs.
            vupdate = 0
            Select Case tp   '设置新变量的类型
                Case "chklog"
                    ' For variable AGE this builds ifelse(AGE>0, log(AGE), NA), so values that are
                    ' zero or negative become NA instead of failing; the log2, log10, sqrt and
                    ' inverse options guard their domains in the same way.
                    cmd = "ifelse(" + vv + ">0, log(" + vv + "), NA)"
                    vt = vt + " ln transform"
                Case "chklog2"
                    cmd = "ifelse(" + vv + ">0, log2(" + vv + "), NA)"
                    vt = vt + " log2 transform"
                Case "chklog10"
                    cmd = "ifelse(" + vv + ">0, log10(" + vv + "), NA)"
                    vt = vt + " log10 transform"
                Case "chkexp"
                    cmd = "exp(" + vv + ")"
                    vt = vt + " exponential (e^x)"
                Case "chkexp2"
                    cmd = "2^" + vv
                    vt = vt + " exponential (2^x)"
                Case "chkexp10"
                    cmd = "10^" + vv
                    vt = vt + " exponential (10^x)"
                Case "chksqrt"
                    cmd = "ifelse(" + vv + ">=0, sqrt(" + vv + "), NA)"
                    vt = vt + " squart root: sqrt(x)"
                Case "chkx2"
                    cmd = vv + "^2"
                    vt = vt + " square (x*x)"
                Case "chkinv"
                    cmd = "ifelse(" + vv + "!=0, 1/" + vv + ",NA)"
                    vt = vt + " inverse (1/x)"
                Case "chkfloor"
                    cmd = "floor(" + vv + ")"
                    vt = vt + " floor(x)"
                Case "chkceiling"
                    cmd = "ceiling(" + vv + ")"
                    vt = vt + " ceiling(x)"
                Case "chkround"
                    cmd = "round(" + vv + ",digit=" & nf & ")"
                    vt = vt + " round(x, " & nf & ")"
                Case "chkabs"
                    cmd = "abs(" + vv + ")"
                    vt = vt + " absolute: abs(x)"
                Case "chk2str"
                    ' Builds left padding. txtstrc is the pad character (defaulted to "0") and
                    ' txtstrl the minimum width. Each value is padded up to the larger of that
                    ' width and the longest value's length: with width 6, values "42" and
                    ' "12345678" give "00000042" and "12345678", since max(nchar(x),6) is taken
                    ' over the whole vector.
                    If txtstrl.Text.Trim > "" Then
                        cmd = "paste(substr(rep(paste(rep(""" + txtstrc.Text.Trim + """, "
                        cmd += txtstrl.Text + "), collapse = """"), length(" + vv + ")), 1, "
                        cmd += "max(nchar(" + vv + ")," + txtstrl.Text + ") - nchar(" + vv + ")), " + vv + ", sep = """")"
                    Else
                        cmd = "paste(" + vv + ")"
                    End If
                    vt = vt + " to string"
                Case "chk2num"   '转换成数字型
                    ' Every character other than a digit, dot or minus sign is removed before
                    ' conversion, so "$1,234.5" becomes 1234.5.
                    cmd = "as.numeric(gsub(""[^0-9.-]"",""""," + vv + "))"
                    vt = vt + " numeric"
                Case "chkreplace"
                    ' Each line of the two text boxes becomes one element of an R character
                    ' vector: lines "a" and "b" give c("a","b").
                    Dim s1 As String = "c(""" + lstStr1.Text.Trim().Replace(vbCrLf, """,""") + """)"
                    Dim s2 As String = "c(""" + lstStr2.Text.Trim().Replace(vbCrLf, """,""") + """)"
                    cmd = "strMultiReplace(" + vv + "," + s1 + "," + s2 + ")"
                    vt = vt + " replaced"
                Case "chkdate2ymd"
                    Dim fmt1 = getdatefmt(cbxdatefmt)
                    Dim fmt2 As String = txtformula.Text.Replace(" ", "")
                    Dim tmpstr As Object = "tmp <- date2ymdhns(" + vv + ",""" & fmt1 & """)"
                    ' Runs only when the part list, after spaces are removed, is non-empty and its
                    ' first character is not blank. A list such as "Y,M,D" builds one shared tmp
                    ' matrix with a column per part, then one new variable per part.
                    If fmt2 > "" AndAlso Trim(fmt2(0)) > "" Then  '是否只取日期部分：年、月、日、时、分、秒
                        Dim fmtcode, fmtstr(), lb, defstr, mvstr As String, j, k As Integer
                        ' Turns "Y,M,D" into gsub(" ", "", c("Y","M","D")); this selects the
                        ' matching columns of the date2ymdhns result.
                        fmtcode = "gsub("" "", """",c(""" + Replace(Trim(fmt2), ",", """,""") + """))"
                        tmpstr = tmpstr & "[," & fmtcode & "]; tmp<-cbind(tmp,NA);"
                        fmtstr = Split(fmt2, ",")
                        lb = "0" : defstr = "0" : mvstr = " "
                        For j = 0 To UBound(fmtstr)
                            k = j + 1
                            ' Part j reads column j+1 of tmp and is named after the target plus
                            ' the part letter, such as "AGE.NEW.Y". Only the first part's command
                            ' carries the code that builds tmp, so the parts depend on being
                            ' evaluated in order.
                            cmd = newv + "." + Trim(fmtstr(j)) + " <- tmp[," & k & "];"
                            If j = 0 Then cmd = tmpstr & cmd
                            ' Each part gets its own record slot right away. Its fields are name,
                            ' lb, defstr, command, label and mvstr, in the same Chr(0) layout that
                            ' the shared registration below writes.
                            a0.nnv = a0.nnv + 1
                            lb = "0" : defstr = "0" : mvstr = " "
                            ' Default label is the source label plus the part letter; the known
                            ' letters Y, M, D, H, N, S, W, F and R replace it. The comparison is
                            ' exact, so a lowercase "y" keeps the default label.
                            vt = vlbl(i) + " " + Trim(fmtstr(j))
                            If fmtstr(j) = "Y" Then  '生成vtxt
                                vt = "Year of " + vlbl(i)
                            End If
                            If fmtstr(j) = "M" Then
                                vt = "Month of " + vlbl(i)
                            End If
                            If fmtstr(j) = "D" Then
                                vt = "Day of " + vlbl(i)
                            End If
                            If fmtstr(j) = "H" Then
                                vt = "Hour of " + vlbl(i)
                            End If
                            If fmtstr(j) = "N" Then
                                vt = "Minute of " + vlbl(i)
                            End If
                            If fmtstr(j) = "S" Then
                                vt = "Second of " + vlbl(i)
                            End If
                            If fmtstr(j) = "W" Then
                                ' Weekday is the only part that gets a category count of 7, codes
                                ' 0 to 6 and their names as tab-separated lists; every other part
                                ' keeps "0" and a single blank.
                                lb = "7" : defstr = "0" + Chr(9) + "1" + Chr(9) + "2" + Chr(9) + "3" + Chr(9) + "4" + Chr(9) + "5" + Chr(9) + "6"
                                vt = "Day of week"
                                mvstr = "Sunday" + Chr(9) + "Monday" + Chr(9) + "Tuesday" + Chr(9) + "Wednesday" + Chr(9) + "Thursday" + Chr(9) + "Friday" + Chr(9) + "Saturday"
                            End If
                            If fmtstr(j) = "F" Then
                                vt = "Fraction of year " + vlbl(i)
                            End If
                            If fmtstr(j) = "R" Then
                                vt = "Fraction of day " + vlbl(i)
                            End If
                            a0.vtxt(a0.nnv) = newv + "." + Trim(fmtstr(j)) & Chr(0) & lb & Chr(0) & defstr & Chr(0) & cmd
                            a0.vtxt(a0.nnv) += Chr(0) & vt & Chr(0) & mvstr
                            MainFrame.varvw.addNewVariable(a0.nnv, True)
                        Next
                    End If
                    ' Each date part was registered inside the loop, so the shared registration
                    ' below is skipped and the loop moves on to the next selected variable.
                    cmd = ""
                    Continue For
                Case "chkchgtype"
                    ' Uses numcode from Load: numeric data goes through as.character before
                    ' as.numeric, while other data becomes factor codes starting at 0.
                    If numcode Then
                        cmd = "as.numeric(as.character(" + vv + "))"
                    Else
                        cmd = "as.numeric(as.factor(" + vv + "))-1"
                    End If
                    vt = vt
                Case "chkdate2num"
                    Dim fmt = getdatefmt(cbxdatefmt)
                    Dim ora As String = txtorigin2.Text.Trim
                    ' Parses the values with the format chosen in cbxdatefmt, subtracts the origin
                    ' date parsed as year-month-day, and rounds the numeric difference to one
                    ' decimal.
                    cmd = "round(as.numeric(strptime(" + vv + ",""" & fmt & """)-strptime(""" & ora & """,""%Y-%m-%d"")),1)"
                    vt = vlbl(i) + " in Y-m-d "
                Case "chknum2date"
                    Dim tmporigin = txtorigin.Text.Trim
                    cmd = "as.Date(" + vv + ",origin=""" + tmporigin + """)"
                    vt = vlbl(i) + " to Date"
                Case "chkuniqueNum"
                    Dim strstr = txtID1.Text.Trim.ToUpper
                    If strstr = "" Then
                        ' Without an ID variable, values are numbered by how often they occur,
                        ' most frequent first: b,a,b,c,b,a gives 1,2,1,3,1,2.
                        cmd = "match(" + vv + ",names(sort(table(" + vv + "),decreasing=TRUE)))"
                    Else
                        ' With an ID variable, values are numbered by first appearance inside each
                        ' ID group. rank with ties broken by position puts each result back on its
                        ' own row: ID 2,1,2,1 with values a,b,b,b gives 1,1,2,1.
                        cmd = "unlist(tapply(" + vv + ", factor(" + strstr + "), function(x) match(x,unique(x))))[rank(" + strstr + ",ties.method=""first"")]"
                    End If
                    vt = vlbl(i) + " unique number"
                Case "chksumby"
                    Dim strstr = txtID2.Text.Trim.ToUpper
                    If strstr = "" Then
                        ' A blank ID becomes the literal 1, so the call reads countTotal(x, 1).
                        strstr = 1
                    End If
                    cmd = "countTotal(" + vv + ", " + strstr + ")"
                    vt = vlbl(i) + " sum"
                Case "chkrescale"
                    ' Maps the minimum to 0 and the maximum to 1 while ignoring NA: 10, 15, 20
                    ' become 0, 0.5, 1.
                    cmd = "scale(" + vv + ",center=min(" + vv + ",na.rm=TRUE),scale=diff(range(" + vv + ",na.rm=TRUE)))"
                    vt = vlbl(i) + " rescaled"
                Case "chk2percentile"
                    ' Gives (rank - 1) / (non-missing count - 1), with ties averaged and NA kept:
                    ' 30, 10, 20 become 1, 0, 0.5.
                    cmd = "scale(rank(" + vv + ",ties.method=""average"",na.last=""keep""),center=1,scale=sum(!is.na(" + vv + "))-1)"
                    vt = vlbl(i) + " percentile"
                Case "chkrepeats"
                    cmd = "countRepeats(" + vv + ")"
                    vt = vlbl(i) + " number of repeats"
                Case "chkfindStr"
                    ' Results of the string match are treated as categorical unless the search
                    ' text, once "#", "." and "|" are removed, is only blank. Quotes are stripped
                    ' from the search text so it cannot end the R string literal early.
                    vupdate = 1
                    Dim sstr1 = Trim(sufstr.Text) : Dim sstr2 = Trim(prestr.Text)
                    Dim sstr3 = Trim(txt2find.Text) : Dim sstr4 = Trim(txt4blank.Text)
                    sstr3 = Replace(sstr3, """", "")
                    If Trim(Replace(Replace(Replace(sstr3, "#", ""), ".", ""), "|", "")) = "" AndAlso sstr3 > "" Then
                        vupdate = 0
                    End If
                    cmd = "matchStr(""" + sstr3 + """," + vv + ",pre=""" + sstr2 + """, suf= """ + sstr1 + """, blank=""" + sstr4 + """)"
                    vt = vlbl(i) + " matched " + sstr3
                Case "chkzscore"  'z-scores
                    Dim sstr1 = Trim(txtzsbyvar.Text)
                    Dim sstr2 = Trim(txtzstratum.Text)
                    Dim sstr3 = Trim(txtzsmean.Text), sstr4 = Trim(txtzssd.Text)
                    Dim sstr5 = allsubs.txt2Rformula(Trim(txtzsref.Text), True)
                    ' Passes the variable name and the by-variable as quoted strings, then the
                    ' mean list, the SD list, the reference formula from allsubs.txt2Rformula and
                    ' the stratum list filled in by txtzsbyvar.
                    cmd = "zscorevname(" & Chr(34) & vv & Chr(34) & ", " & Chr(34) & sstr1 & Chr(34) & ", c(" & sstr3 & ")"
                    cmd += ", c(" + sstr4 + "), " & Chr(34) & sstr5 & Chr(34) & ", c(" & sstr2 & "))"
                    vt = vlbl(i) + " Z score"
                Case "chkbcpower"
                    cmd = "bcTransform(" + vv + ");"
                    vt = vlbl(i) + " boxCox transform"
            End Select

            ' Closing here ends the loop too, so variables later in the selection are not
            ' processed.
            If cmd = "" Then
                Me.Close()
                Exit Sub
            End If

            a0.nnv = a0.nnv + 1
            cmd = newv + " <- " & cmd
            ' The record stores vupdate in fields 1 and 2, then the full assignment such as
            ' "AGE.NEW <- ifelse(AGE>0, log(AGE), NA)", then the label and a blank. a0.nnv is
            ' raised first so the slot written is the new variable's index.
            a0.vtxt(a0.nnv) = newv & Chr(0) & vupdate & Chr(0) & vupdate & Chr(0) & cmd
            a0.vtxt(a0.nnv) += Chr(0) & vt & Chr(0) & " "
            MainFrame.varvw.addNewVariable(a0.nnv, True)
            ' After a0.GetNewVarDist, the lines of a0.vt from a0.bgn+2 to a0.edn-1 for this
            ' variable are scanned, and their distinct values are written back into fields 1 and 2
            ' in the layout Load reads.
            If vupdate = 1 Then   '检查类型
                a0.GetNewVarDist()
                Dim var_info() As String = Split(a0.vtxt(a0.nnv), Chr(0))

                Dim uv As Integer = 0, v As String = "", vval As String = "", nm1 As String = ""
                For j As Integer = a0.bgn(a0.nnv) + 2 To a0.edn(a0.nnv) - 1
                    Dim vline As String = Trim(a0.vt(j))
                    ' Keeps the text before the last space, minus tabs: "Male 45" yields "Male". A
                    ' line with no space yields "", and lines containing "|" are dropped; ".",
                    ' empty and "NA" entries are not counted.
                    nm1 = Trim(Mid(vline, 1, InStrRev(vline, " ")))
                    nm1 = Replace(nm1, Chr(9), "")
                    If InStr(nm1, "|") <= 0 Then
                        vval = nm1
                    Else
                        vval = ""
                    End If
                    If vval <> "." And vval > "" And vval.ToUpper <> "NA" Then
                        uv = uv + 1
                        If uv = 1 Then
                            v = vval
                        Else
                            v += Chr(9) + vval
                        End If
                    End If
                Next j
                ' More than 100 values stops the method with the form still open. The new record
                ' keeps the fields written above, and the remaining variables are skipped.
                If uv > 100 Then
                    MsgBox("超过100个分类, 不宜按分类变量处理")
                    Exit Sub
                End If
                ' Field 1 becomes the value count and field 2 the tab-joined values; the
                ' distribution views are then refreshed, with the new variable selected.
                var_info(1) = uv
                var_info(2) = v
                a0.vtxt(a0.nnv) = Join(var_info, Chr(0))
                MainFrame.dstvw.showAllVarDist()
                MainFrame.dstvw.showSltVarDist(a0.nnv)
            End If
        Next i
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same exclusive-choice pattern, for the absolute-value option.
    ''' </summary>
    Private Sub chkabs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkabs.CheckedChanged
        If curchk IsNot chkabs And Not curchk Is Nothing Then
            If chkabs.Checked = True Then
                curchk.checked = False
            End If
        End If
        If chkabs.Checked = True Then
            curchk = chkabs
        End If
    End Sub

    Private Sub lbloldname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbloldname.Click
        Dim x As Integer = Me.Location.X + Me.Width
        Dim y As Double = Me.Location.Y + Int(Me.Height / 2)
        ' The prompt opens beside the form's right edge at its vertical middle, and the input is
        ' uppercased and trimmed.
        Dim varnm As String = InputBox("输入原变量名 ==>", , , x, CInt(y)).ToUpper.Trim
        If varnm <> "" Then
            If allsubs.IsVNameExist(varnm) Then
                Me.lbloldname.Text = varnm
                ' Replaces the selection with this one variable: only slot 0 is refilled and ntmpv
                ' set to 1, so btnsave handles just this variable. lblnewname is left as it was.
                ntmpv = 1

                Dim tmpstr As String = a0.vtxt(allsubs.varname2varid(varnm))
                Dim tmpv() As String
                tmpv = Split(tmpstr, Chr(0))
                vnm(0) = tmpv(0)
                vlbl(0) = tmpv(4)

            Else
                MsgBox("变量名不存在，请重输入！")
            End If
        End If
    End Sub

    Private Sub lblnewname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblnewname.Click
        Dim x As Integer = Me.Location.X + Me.Width
        Dim y As Double = Me.Location.Y + Int(Me.Height / 2)
        ' The current new name is offered as the default. Underscores become dots before the
        ' existence check, so "AGE_LOG" is stored as "AGE.LOG".
        Dim varnm As String = InputBox("输入新变量名 ==>", , Me.lblnewname.Text.ToString, x, CInt(y)).ToUpper.Trim
        If varnm <> "" Then
            varnm = Replace(varnm, "_", ".")
            If Not allsubs.IsVNameExist(varnm) Then
                Me.lblnewname.Text = varnm
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub

    Private Sub txtstrl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstrl.TextChanged
        ' A non-numeric width is reset to "6", and a blank stays blank, which makes the padding
        ' option fall back to a plain paste.
        If Me.txtstrl.Text.Trim > "" Then
            If IsNumeric(txtstrl.Text.Trim) Then
            Else
                txtstrl.Text = "6"
            End If
        Else
            txtstrl.Text = ""
        End If
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        allsubs.showHelp(Me.Name.ToString.Trim)
    End Sub
    ''' <summary>
    ''' Runs when the box loses focus. A categorical variable, meaning one whose field 1 is not
    ''' zero, fills txtzstratum with its field 2 values, with tabs turned into commas so btnsave can
    ''' place them inside c(...).
    ''' </summary>
    Private Sub txtzsbyvar_TextChanged(sender As Object, e As EventArgs) Handles txtzsbyvar.LostFocus
        Me.txtzsbyvar.Text = Trim(Me.txtzsbyvar.Text.ToString.ToUpper)
        If Me.txtzsbyvar.Text > "" Then
            Dim icvid As Object, tmp0() As String
            icvid = allsubs.varname2varid(Me.txtzsbyvar.Text)
            ' A name that allsubs.varname2varid does not resolve to an id above 0 is cleared, and
            ' the check below then empties the stratum box as well.
            If icvid > 0 Then
                tmp0 = Split(a0.vtxt(icvid), Chr(0))
                If tmp0(1) = 0 Then
                    MsgBox("Not a categorical variables!")
                    Me.txtzsbyvar.Text = ""
                Else
                    Me.txtzstratum.Text = Replace(tmp0(2), Chr(9), ",")
                End If
            Else
                Me.txtzsbyvar.Text = ""
            End If
        End If
        If Me.txtzsbyvar.Text = "" Then
            Me.txtzstratum.Text = ""
        End If
    End Sub

    Private Sub txtstrc_TextChanged(sender As Object, e As EventArgs) Handles txtstrc.TextChanged
        ' Keeps a pad character for the padding option; a blank box is reset to "0".
        If Me.txtstrc.Text.Trim = "" Then
            Me.txtstrc.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Maps the sample text shown in cbxdatefmt to a strptime format string, such as "21-Jan-99" to
    ''' "%d-%b-%y". Any text not listed gives "", and that empty format is passed on unchanged to
    ''' the date commands.
    ''' </summary>
    Function getdatefmt(ByRef cbx) As Object
        Dim tmpstr As String = cbxdatefmt.Text.Trim
        Dim fmt As String = ""
        Select Case tmpstr
            Case "1/21/1999"
                fmt = "%m/%d/%Y"
            Case "1/21/1999 13:01:01"
                fmt = "%m/%d/%Y %H:%M:%S"
            Case "21/1/1999"
                fmt = "%d/%m/%Y"
            Case "21/1/1999 13:01:01"
                fmt = "%d/%m/%Y %H:%M:%S"
            Case "1/21/99"
                fmt = "%m/%d/%y"
            Case "1/21/99 13:01:01"
                fmt = "%m/%d/%y %H:%M:%S"
            Case "21/1/99"
                fmt = "%d/%m/%y"
            Case "21/1/99 13:01:01"
                fmt = "%d/%m/%y %H:%M:%S"
            Case "1999-1-21"
                fmt = "%Y-%m-%d"
            Case "1999-1-21 13:01:01"
                fmt = "%Y-%m-%d %H:%M:%S"
            Case "99-1-21"
                fmt = "%y-%m-%d"
            Case "99-1-21 13:01:01"
                fmt = "%y-%m-%d %H:%M:%S"
            Case "1999/1/21"
                fmt = "%Y/%m/%d"
            Case "1999/1/21 13:01:01"
                fmt = "%Y/%m/%d %H:%M:%S"
            Case "99/1/21"
                fmt = "%y/%m/%d"
            Case "99/1/21 13:01:01"
                fmt = "%y/%m/%d %H:%M:%S"
            Case "21-Jan-1999"
                fmt = "%d-%b-%Y"
            Case "21-Jan-1999 13:01:01"
                fmt = "%d-%b-%Y %H:%M:%S"
            Case "21-Jan-99"
                fmt = "%d-%b-%y"
            Case "21-Jan-99 13:01:01"
                fmt = "%d-%b-%y %H:%M:%S"
            Case "Jan 21, 1999"
                fmt = "%b %d, %Y"
            Case "Jan 21, 1999 13:01:01"
                fmt = "%b %d, %Y %H:%M:%S"
            Case Else
                fmt = ""
        End Select
        Return fmt
    End Function
End Class
