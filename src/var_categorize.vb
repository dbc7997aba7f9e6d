''' <summary>
''' Derives new grouped variables from one or more selected source variables and appends them to the
''' shared variable table as records that carry R code. The Load handler reads the selected records,
''' and formload proposes unique default names for each kind of output: 2/3/4/5 rank groups, a
''' percentile split, explicit cut points, and piecewise segments around those cut points. On save,
''' each source is combined with each checked kind, and one of the *var functions builds a
''' NUL-separated record: name, category count, codes, R statement, label, and tab-separated value
''' labels. The record is stored at the incremented a0.nnv and passed to MainFrame.varvw. Cut points
''' must be validated and sorted by chkcutpointsorder before any cut-point or segment code is built.
''' With several sources, names are templates beginning with "*", and save swaps that prefix for
''' each source name.
''' </summary>
Public Class var_categorize


    Dim nc As Integer = 0
    ''' <summary>
    ''' Base for default names: the single source's name, or "*" when several are selected, so that
    ''' every proposed name becomes a template.
    ''' </summary>
    Dim vv As String
    ''' <summary>
    ''' Filled by the Load handler from fields 0 and 4 of each selected record. Indices run 0 to 50,
    ''' so at most 51 sources fit.
    ''' </summary>
    Dim vnm(50), vlbl(50) As String     ''存储旧变量名、标签  
    ''' <summary>
    ''' Number of selected sources. Above 1 it puts the form in template mode: name labels are
    ''' disabled and save replaces the "*" prefix for each source.
    ''' </summary>
    Dim ntmpv = 0

    ''' <summary>
    ''' Must run after the Load handler has set vnm, vv and ntmpv. Setting txtpctl to "90" fires
    ''' txtpctl_TextChanged, and that handler's name is then overwritten below by one checked for
    ''' uniqueness.
    ''' </summary>
    Public Sub formload()
        Me.SetDesktopLocation(50, 50)
        If txtpctl.Text.Trim = "" Then
            txtpctl.Text = "90"
        End If
        ''=========定义变量新名字=================================================
        Dim nvname As String
        Dim i As Integer = 0
        Dim chk As String = "ABCDEFGHIJKLMNOPQRST"
        ''=========定义变量新名字=================================================
        lbloldvname.Text = vv
        ' Each kind first tries base plus suffix, then adds a letter A to T in turn. For example,
        ' if AGE.D2 exists, AGE.D2A is tried next, then AGE.D2B.
        nvname = vv & ".D2"
        i = 0
        While IsVNameExist(nvname)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
            i = i + 1
            nvname = vv & ".D2" & Mid(chk, i, 1)
        End While
        lblnewnamed2.Text = nvname

        nvname = vv & ".T3"
        i = 0
        While IsVNameExist(nvname)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
            i = i + 1
            nvname = vv & ".T3" & Mid(chk, i, 1)
        End While
        lblnewnamet3.Text = nvname

        nvname = vv & ".Q4"
        i = 0
        While IsVNameExist(nvname)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
            i = i + 1
            nvname = vv & ".Q4" & Mid(chk, i, 1)
        End While
        lblnewnameq4.Text = nvname

        nvname = vv & ".Q5"
        i = 0
        While IsVNameExist(nvname)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
            i = i + 1
            nvname = vv & ".Q5" & Mid(chk, i, 1)
        End While
        lblnewnameq5.Text = nvname

        ' The percentile suffix carries the typed value, so 90 gives names such as AGE.P90.
        Dim pop = ".P" & txtpctl.Text.Trim
        nvname = vv & pop
        i = 0
        While IsVNameExist(nvname)
            i = i + 1
            nvname = vv & pop & Mid(chk, i, 1)
        End While
        lblnewnamepctl.Text = nvname

        ' Unlike the other kinds, collisions here append the loop counter as a digit, giving
        ' AGE.CS1, then AGE.CS2.
        nvname = vv & ".CS"
        i = 0
        While IsVNameExist(nvname)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
            i = i + 1
            nvname = vv & ".CS" & i
        End While
        lblnewnamecutpoints.Text = nvname

        ' Segment output starts blank and disabled; chkcutpoints_CheckedChanged enables it only
        ' while cut points are checked.
        lblstvar.Text = ""
        chksegments.Enabled = False
        lblnewnamesegments.Text = "."
        lblcodesegment1.Text = "."
        lblcodesegment2.Text = "."
        lblcodesegment3.Text = "."
        ' With several sources the names are "*"-prefixed templates, so they cannot be renamed by
        ' clicking.
        If ntmpv > 1 Then
            lblnewnamed2.Enabled = False
            lblnewnamet3.Enabled = False
            lblnewnameq4.Enabled = False
            lblnewnameq5.Enabled = False
            lblnewnamepctl.Enabled = False
            lblnewnamecutpoints.Enabled = False
            lblnewnamesegments.Enabled = False
        End If
    End Sub
    ''==========定义新名字 =========================================================================
    Private Sub lblnewnamed2_Click(sender As Object, e As EventArgs) _
            Handles lblnewnamed2.Click
        ' The prompt opens beside the form's right edge at mid height. The answer is upper-cased
        ' and underscores become dots. An empty answer, including Cancel, keeps the old name, and
        ' an existing name is rejected rather than suffixed.
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnamed2.Text.ToString, x, y).ToUpper.Trim
        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnamed2.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    Private Sub lblnewnamet3_Click(sender As Object, e As EventArgs) _
            Handles lblnewnamet3.Click
        ' Same placement, normalisation and duplicate check as the two-group rename.
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnamet3.Text.ToString, x, y).ToUpper.Trim
        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnamet3.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    Private Sub lblnewnameq4_Click(sender As Object, e As EventArgs) _
            Handles lblnewnameq4.Click
        ' Same prompt and checks as the other renames, applied to the four-group name.
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnameq4.Text.ToString, x, y).ToUpper.Trim
        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnameq4.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    Private Sub lblnewnameq5_Click(sender As Object, e As EventArgs) _
                Handles lblnewnameq5.Click
        ' Same prompt and checks, applied to the five-group name.
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnameq5.Text.ToString, x, y).ToUpper.Trim
        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnameq5.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    Private Sub lblnewnamepctl_Click(sender As Object, e As EventArgs) _
                    Handles lblnewnamepctl.Click
        ' Same prompt and checks, applied to the percentile name; txtpctl_TextChanged overwrites
        ' this name whenever the percentile is edited.
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnamepctl.Text.ToString, x, y).ToUpper.Trim

        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnamepctl.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub
    ''=============生成2个箱=======================================
    Function d2var(nvname As String, stvar As String, ovname As String, ovlbl As String) As String
        ' Builds the two-group record: name, count 2, codes 0 and 1, the R statement, the label
        ' with a two-group suffix, then low/high value labels. Field 4 is the label, which is
        ' where the Load handler reads it back.
        Dim vtxt As String       ''存储新的变量
        ''===============生成新变量引导语句（生成新变量代码）=======================================
        Dim vcode = ""
        ' A non-blank stratifying variable switches the call from rankvar to rankbygroup, inserted
        ' before the group count. For example, AGE stratified by SEX gives AGE.D2<-
        ' rankbygroup(AGE,SEX,2).
        If Trim(stvar) > "" Then
            vcode = nvname & "<- rankbygroup(" & ovname & "," & stvar & ",2)"
        Else
            vcode = nvname & "<- rankvar(" & ovname & ",2)"
        End If
        vtxt = nvname & vbNullChar & "2" & vbNullChar & "0" & vbTab & "1" & vbNullChar & vcode
        vtxt = vtxt & vbNullChar & ovlbl & " 两分组" & vbNullChar & "低" & vbTab & "高"
        Return vtxt
    End Function
    ''===============生成3个箱=======================================
    Function t3var(nvname As String, stvar As String, ovname As String, ovlbl As String) As String
        ' Same layout as d2var, with codes 0 to 2 and low/middle/high labels.
        Dim vtxt As String       ''存储新的变量
        ''===============生成新变量引导语句（生成新变量代码）=======================================
        Dim vcode = ""
        If Trim(stvar) > "" Then
            vcode = nvname & "<- rankbygroup(" & ovname & "," & stvar & ",3)"
        Else
            vcode = nvname & "<- rankvar(" & ovname & ",3)"
        End If
        vtxt = nvname & vbNullChar & "3" & vbNullChar & "0" & vbTab & "1" & vbTab & "2" & vbNullChar & vcode
        vtxt = vtxt & vbNullChar & ovlbl & " 三分组" & vbNullChar & "低" & vbTab & "中" & vbTab & "高"
        Return vtxt
    End Function
    '=============生成4个箱=======================================
    Function q4var(nvname As String, stvar As String, ovname As String, ovlbl As String) As String
        ' Same layout as d2var, with codes 0 to 3 and labels Q1 to Q4.
        Dim vtxt As String       ''存储新的变量
        ''===============生成新变量引导语句（生成新变量代码）=======================================
        Dim vcode = ""
        If Trim(stvar) > "" Then
            vcode = nvname & "<- rankbygroup(" & ovname & "," & stvar & ",4)"
        Else
            vcode = nvname & "<- rankvar(" & ovname & ",4)"
        End If
        vtxt = nvname & vbNullChar & "4" & vbNullChar & "0" & vbTab & "1" & vbTab & "2" & vbTab & "3" & vbNullChar & vcode
        vtxt = vtxt & vbNullChar & ovlbl & " 四分组" & vbNullChar & "Q1" & vbTab & "Q2" & vbTab & "Q3" & vbTab & "Q4"
        Return vtxt
    End Function
    '=============生成五个箱=======================================
    Function q5var(nvname As String, stvar As String, ovname As String, ovlbl As String) As String
        ' Same layout as d2var, with codes 0 to 4 and labels Q1 to Q5.
        Dim vtxt As String       ''存储新的变量
        ''===============生成新变量引导语句（生成新变量代码）=======================================
        Dim vcode = ""
        If Trim(stvar) > "" Then
            vcode = nvname & "<- rankbygroup(" & ovname & "," & stvar & ",5)"
        Else
            vcode = nvname & "<- rankvar(" & ovname & ",5)"
        End If
        vtxt = nvname & vbNullChar & "5" & vbNullChar & "0" & vbTab & "1" & vbTab & "2" & vbTab & "3" & vbTab & "4" & vbNullChar & vcode
        vtxt = vtxt & vbNullChar & ovlbl & " 五分组" & vbNullChar & "Q1" & vbTab & "Q2" & vbTab & "Q3" & vbTab & "Q4" & vbTab & "Q5"
        Return vtxt
    End Function
    Function pctlvar(nvname As String, refcond As String, ovname As String, ovlbl As String) As String
        ' Builds a two-category record from a percentile split. The R call receives the source,
        ' the reference values, the fraction and the direction index.
        Dim vtxt, vcode, refx As String
        ' A reference condition restricts where the percentile is taken by subsetting the source,
        ' e.g. AGE[(cond)], with cond translated by txt2Rformula. Without a condition the whole
        ' source is used.
        If Trim(refcond) > "" Then
            refx = ovname & "[(" & txt2Rformula(refcond, True) & ")]"
        Else
            refx = ovname
        End If
        ' The typed percentile becomes a fraction, so 90 becomes 0.9.
        Dim pctl = txtpctl.Text.Trim / 100
        Dim iopr = cbxpctl.SelectedIndex  '' 默认方向指示： "", "<", "<=", ">=", ">"
        ' The direction goes to R as its list position, not as the operator text.
        vcode = nvname & "<- groupvarbypctl(" & ovname & "," & refx & "," & pctl & "," & iopr & ")"
        vtxt = nvname & vbNullChar & "2" & vbNullChar & "0" & vbTab & "1"
        vtxt = vtxt & vbNullChar & vcode & vbNullChar & ovlbl & " 二分类" & vbNullChar
        ' Value labels follow the direction. With no direction chosen, a percentile above 50
        ' labels code 0 as at-or-below and code 1 as above; otherwise code 0 is at-or-above. For
        ' example, 90 gives "<= 90 percentile", then "> 90 percentile".
        If iopr = 0 Then
            If txtpctl.Text.Trim > 50 Then
                vtxt = vtxt & "<= " & txtpctl.Text & " 百分位数" & vbTab & "> " & txtpctl.Text & " 百分位数"
            Else
                vtxt = vtxt & ">= " & txtpctl.Text & " 百分位数" & vbTab & "< " & txtpctl.Text & " 百分位数"
            End If
        ElseIf iopr = 1 Then
            vtxt = vtxt & ">= " & txtpctl.Text & " 百分位数" & vbTab & "< " & txtpctl.Text & " 百分位数"
        ElseIf iopr = 2 Then
            vtxt = vtxt & "> " & txtpctl.Text & " 百分位数" & vbTab & "<= " & txtpctl.Text & " 百分位数"
        ElseIf iopr = 3 Then
            vtxt = vtxt & "< " & txtpctl.Text & " 百分位数" & vbTab & ">= " & txtpctl.Text & " 百分位数"
        ElseIf iopr = 4 Then
            vtxt = vtxt & "<= " & txtpctl.Text & " 百分位数" & vbTab & "> " & txtpctl.Text & " 百分位数"
        End If
        Return vtxt
    End Function
    Function cutxsvar(nvname As String, stvar As String, ovname As String, ovlbl As String, txtformula As String) As String
        ''txtfromula 存储分析数据窗口中直接输入的信息，格式为： 方向指示:切点，切点，切点。。。。。
        Dim vtxt As String       ''存储新的变量
        ''===============生成新变量引导语句（生成新变量代码）=======================================
        Dim tag = Split(txtformula, ":")                  '' tag(0)为2值方向指示，tag(1)为所有切点
        Dim pct = Split(tag(1), ",")                      '' pct（）包含所有切点值的数组
        Dim CatN = UBound(pct) + 2                         '' 分的组数: (切点数 + 1)
        Dim theCode As String                             '' 构造生成新变量的R语句的字符串变量
        ' The R code counts how many cuts each value passes. With ">=" and cuts 140,160,200 it
        ' becomes X<- 0+(AGE>=140)+(AGE>=160)+(AGE>=200), so 130 gives 0 and 170 gives 2. Missing
        ' source values are then reset to NA.
        theCode = nvname & "<- 0"
        For i = 0 To UBound(pct)  ''构造生成新变量的赋值语句
            theCode = theCode & "+(" & ovname & tag(0) & pct(i) & ")"
        Next
        theCode = theCode & ";" & nvname & "[is.na(" & ovname & ")]<-NA"
        ' Codes run from 0 to the number of cuts; three cuts give four categories, coded 0 1 2 3.
        vtxt = nvname & vbNullChar & CatN & vbNullChar & "0" & vbTab & "1"
        For i = 2 To UBound(pct) + 1
            vtxt = vtxt & vbTab & i
        Next
        vtxt = vtxt & vbNullChar & theCode                '' vtxt已构造的新变量的引导描述语句
        vtxt = vtxt & vbNullChar & ovlbl & " 分组"
        ' Labels come from getcutpoinstscode, which checks and sorts txtcutpoints again. btnsave
        ' has already sorted the cuts before building txtformula, so the labels line up with the
        ' code.
        vtxt = vtxt & vbNullChar & getcutpoinstscode()
        Return vtxt
    End Function

    Private Sub btnsave_Click(sender As Object, e As EventArgs) _
            Handles btnsave.Click
        Dim ff As String
        Dim ovname As String
        Dim ovlbl As String
        Dim stvar As String
        ' Only the text before any colon is used as the stratifying variable; blank means
        ' unstratified ranking.
        stvar = Split(lblstvar.Text.ToString.Trim.ToUpper, ":")(0)
        Dim oldvv As String
        Dim ik As Integer
        Dim s As String = ""
        ' Each source is processed on its own, and each checked kind adds one record. a0.nnv is
        ' raised before each store, so records are appended in order.
        For j = 0 To ntmpv - 1
            ovname = vnm(j)
            ovlbl = vlbl(j)
            ''===处理新变量名===================================
            If chkd2.Checked Then
                ' ToLower followed by ToUpper leaves the name upper-cased.
                ff = lblnewnamed2.Text.ToString.ToLower.ToUpper
                ' In template mode the leading "*" is dropped and the source name is put in its
                ' place, so "*.D2" for source AGE becomes AGE.D2.
                If ntmpv > 1 Then
                    ff = ovname & Mid(ff, 2)
                End If
                oldvv = ff
                ik = 0
                ' Collisions append a counter to the chosen name without accumulating: AGE.D2,
                ' then AGE.D21, then AGE.D22.
                While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                    ik = ik + 1
                    ff = oldvv & ik
                End While
                ' The record is stored before MainFrame.varvw is given the new index.
                a0.nnv += 1
                a0.vtxt(a0.nnv) = d2var(ff, stvar, ovname, ovlbl)
                MainFrame.varvw.addNewVariable(a0.nnv, True)
            End If
            If chkt3.Checked Then
                ff = lblnewnamet3.Text.ToString.ToUpper
                If ntmpv > 1 Then
                    ff = ovname & Mid(ff, 2)
                End If
                oldvv = ff
                ik = 0
                While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                    ik = ik + 1
                    ff = oldvv & ik
                End While
                a0.nnv += 1
                a0.vtxt(a0.nnv) = t3var(ff, stvar, ovname, ovlbl)
                MainFrame.varvw.addNewVariable(a0.nnv, True)
            End If
            If chkq4.Checked Then
                ff = lblnewnameq4.Text.ToString.ToUpper
                If ntmpv > 1 Then
                    ff = ovname & Mid(ff, 2)
                End If
                oldvv = ff
                ik = 0
                While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                    ik = ik + 1
                    ff = oldvv & ik
                End While
                a0.nnv += 1
                a0.vtxt(a0.nnv) = q4var(ff, stvar, ovname, ovlbl)
                MainFrame.varvw.addNewVariable(a0.nnv, True)
            End If
            If chkq5.Checked Then
                ff = lblnewnameq5.Text.ToString.ToUpper
                If ntmpv > 1 Then
                    ff = ovname & Mid(ff, 2)
                End If
                oldvv = ff
                ik = 0
                While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                    ik = ik + 1
                    ff = oldvv & ik
                End While
                a0.nnv += 1
                a0.vtxt(a0.nnv) = q5var(ff, stvar, ovname, ovlbl)
                MainFrame.varvw.addNewVariable(a0.nnv, True)
            End If
            ' An empty percentile only unchecks the box, as an empty cut-point list does below.
            If chkpctl.Checked AndAlso txtpctl.Text.Trim = "" Then chkpctl.Checked = False
            If chkpctl.Checked Then
                ff = lblnewnamepctl.Text.ToString.ToUpper
                If ntmpv > 1 Then
                    ff = ovname & Mid(ff, 2)
                End If
                oldvv = ff
                ik = 0
                While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                    ik = ik + 1
                    ff = oldvv & ik
                End While

                ' The reference condition is passed as typed; pctlvar converts it to R.
                Dim refpopulation As String = txtrefpopulation.Text.Trim
                a0.nnv += 1
                a0.vtxt(a0.nnv) = pctlvar(ff, refpopulation, ovname, ovlbl)
                MainFrame.varvw.addNewVariable(a0.nnv, True)
            End If

            If chkcutpoints.Checked Then
                ' Called for its side effects: it validates and sorts txtcutpoints, clearing the
                ' box if any cut is not numeric, before the text is read below.
                getcutpoinstscode()
                If txtcutpoints.Text.Trim > "" Then
                    ff = lblnewnamecutpoints.Text.ToString.ToUpper
                    If ntmpv > 1 Then
                        ff = ovname & Mid(ff, 2)
                    End If
                    oldvv = ff
                    ik = 0
                    While IsVNameExist(ff)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                        ik = ik + 1
                        ff = oldvv & ik
                    End While
                    ' Joined as "direction:cuts", the format that cutxsvar splits on the colon.
                    s = cbxcutpoints.Text.Trim & ":" & txtcutpoints.Text.Trim
                    a0.nnv += 1
                    a0.vtxt(a0.nnv) = cutxsvar(ff, stvar, ovname, ovlbl, s)
                    MainFrame.varvw.addNewVariable(a0.nnv, True)
                Else
                    ' Unchecking also unchecks and disables segments through
                    ' chkcutpoints_CheckedChanged, so no segment record is written without cut
                    ' points.
                    chkcutpoints.Checked = False
                End If
            End If
            If chksegments.Checked Then
                ' The segment code is rebuilt for this source variable and its cut-point name.
                Dim oldlblname As String = lbloldvname.Text
                Dim oldcsname As String = lblnewnamecutpoints.Text
                lbloldvname.Text = ovname
                ' ff still holds the cut-point name just chosen for this source, so the segment
                ' names derive from it. Both labels are restored afterward, so the next source
                ' starts again from the template.
                lblnewnamecutpoints.Text = ff
                ' The handler unchecks chksegments when there are more than two cuts, which is why
                ' the block below tests Checked again.
                chksegments_CheckedChanged(chksegments, EventArgs.Empty)
                lbloldvname.Text = oldlblname
                lblnewnamecutpoints.Text = oldcsname
            End If
            If chksegments.Checked Then  ''生成切点所分段的连续性变量
                Dim lblcode1 = lblcodesegment1.Text
                Dim lblcode2 = lblcodesegment2.Text
                Dim lblcode3 = lblcodesegment3.Text
                ' The names were joined with "; ", so each piece is trimmed.
                Dim newsegvar() As String = Split(lblnewnamesegments.Text.Trim, ";")
                ''第一段
                ff = Trim(newsegvar(0))
                ' Segment records are continuous: the count and codes fields are 0, and the
                ' value-label field is a single space.
                lblcode1 = ff & vbNullChar & "0" & vbNullChar & "0" & vbNullChar & lblcode1 & vbNullChar & ovlbl & " segment 1" & vbNullChar & " "
                a0.nnv += 1
                a0.vtxt(a0.nnv) = lblcode1
                MainFrame.varvw.addNewVariable(a0.nnv, True)
                ''第二段
                ff = Trim(newsegvar(1))
                lblcode2 = ff & vbNullChar & "0" & vbNullChar & "0" & vbNullChar & lblcode2 & vbNullChar & ovlbl & " segment 2" & vbNullChar & " "
                a0.nnv += 1
                a0.vtxt(a0.nnv) = lblcode2
                MainFrame.varvw.addNewVariable(a0.nnv, True)
                ''第3段
                If UBound(newsegvar) > 1 Then
                    ff = Trim(newsegvar(2))
                    lblcode3 = ff & vbNullChar & "0" & vbNullChar & "0" & vbNullChar & lblcode3 & vbNullChar & ovlbl & " segment 3" & vbNullChar & " "
                    a0.nnv += 1
                    a0.vtxt(a0.nnv) = lblcode3
                    MainFrame.varvw.addNewVariable(a0.nnv, True)
                End If
            End If
        Next
        ' The form closes once every record is added; if no box is checked, nothing is written.
        Me.Close()
    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) _
            Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub lblst_Click(sender As Object, e As EventArgs) _
            Handles lblst.Click
        ' The answer is stored upper-cased. Cancel returns an empty string, which clears
        ' stratification.
        Dim stv = InputBox("请输入分类变量名 ==>", "变量分组")
        lblstvar.Text = stv.ToUpper.Trim
    End Sub


    Private Sub var_categorize_Load(sender As Object, e As EventArgs) _
            Handles MyBase.Load
        addVar2Cbx(lblstvar, 1, False)
        Dim varidx() As String
        ' a0.vvidx holds the selected record indices separated by spaces. If none are selected,
        ' the form is left unfilled and formload does not run.
        If Trim(a0.vvidx) <> "" Then
            varidx = Split(a0.vvidx, " ")
            ntmpv = UBound(varidx) + 1
            For j = 0 To UBound(varidx)   ''存储所选择的变量（以便根据所选择的变量生成细项名称）
                ' Each record is NUL-separated; field 0 is the name and field 4 the label.
                Dim tmps() As String = Split(a0.vtxt(varidx(j)), vbNullChar)
                vnm(j) = tmps(0)
                vlbl(j) = tmps(4)
            Next
            If ntmpv = 1 Then
                vv = vnm(0)
            Else
                vv = "*"
            End If
            formload()
        End If ''endif Trim(a0.vvidx) <> "
    End Sub

    Private Sub txtpctl_TextChanged(sender As Object, e As EventArgs) _
            Handles txtpctl.TextChanged
        Dim v = txtpctl.Text.ToString.Trim
        ' A non-numeric entry empties the box, and btnsave then unchecks the percentile option.
        If Not IsNumeric(v) Then
            txtpctl.Text = ""
        Else
            ''=========定义变量新名字=================================================
            lblnewnamepctl.Text = lbloldvname.Text.ToString.Trim & ".P" & v
            ' The text is compared with 50 as a number: above 50 sets the direction to ">",
            ' otherwise "<". So 90 picks ">" and 10 picks "<".
            If v > 50 Then
                cbxpctl.Text = ">"
            Else
                cbxpctl.Text = "<"
            End If
        End If
    End Sub

    Private Sub txtrefpopulation_mouseRclick(sender As Object, e As MouseEventArgs) _
            Handles txtrefpopulation.MouseUp
        ' Only a right-button release opens the condition picker.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            sltcondition(txtrefpopulation)
        End If
    End Sub
    Private Sub txtrefpopulatiom_dClick(sender As Object, e As EventArgs) _
        Handles txtrefpopulation.DoubleClick
        sltcondition(txtrefpopulation)
    End Sub
    ''' <summary>
    ''' Despite its name, this runs on double-click.
    ''' </summary>
    Private Sub lblrefcond_Click(sender As Object, e As EventArgs) _
            Handles lblrefcond.DoubleClick
        sltcondition(txtrefpopulation)
    End Sub

    Private Sub btnaboutme_Click(sender As Object, e As EventArgs) _
            Handles btnaboutme.Click
        ' Help is looked up by the form's name.
        showHelp(Me.Name.ToString.Trim)
    End Sub


    Private Sub cbxcutpoints_SelectedIndexChanged(sender As Object, e As EventArgs) _
            Handles cbxcutpoints.SelectedIndexChanged
        ' A new direction re-sorts the cuts and refreshes the preview label.
        getcutpoinstscode()
    End Sub
    ''==============检查切点的数值，并按指定方向排序===============================================
    Private Sub chkcutpointsorder()
        Dim tmps As String = txtcutpoints.Text.Trim
        If tmps <> "" Then
            ' Spaces are removed and runs of commas collapsed until the length stops changing, so
            ' "140,, ,160" becomes "140,160".
            tmps = tmps.Replace(" ", "")
            Dim ni = Len(tmps)
            Do
                ni = Len(tmps)
                tmps = tmps.Replace(",,", ",")
            Loop Until Len(tmps) = ni
            Dim ks() As String = Split(tmps, ",")
            ' A leading or trailing comma leaves an empty piece, which fails IsNumeric and also
            ' clears the box.
            For i = 0 To UBound(ks)
                If Not IsNumeric(ks(i)) Then
                    MsgBox("切点必须是数值!")
                    txtcutpoints.Text = ""
                    Exit Sub
                End If
            Next
            Dim strd = cbxcutpoints.Text.Trim

            ' Sorting follows the direction, so the first cut is the one a value passes first and
            ' the counted code rises in step with the labels. For example, "<" with 140,200,160
            ' becomes 200,160,140.
            If strd = ">=" Or strd = ">" Then
                SortArray(ks, True) ''升序：1,2,3,4,5
            Else
                SortArray(ks, False) ''降序：5,4,3,2,1
            End If
            ' The cleaned, sorted list is written back, so later readers of the box see the sorted
            ' form.
            txtcutpoints.Text = Join(ks, ",")
        End If
    End Sub
    Private Function getcutpoinstscode() As String
        chkcutpointsorder() ''检查切点的数值(必须是数值)，并按指定方向排序
        Dim cpt As String = txtcutpoints.Text.Trim
        Dim cptcode As String
        ' With no cuts the preview shows a sample and an empty label list is returned.
        If cpt = "" Then
            lblcodecutpoints.Text = "Code  0: <140;  1: >=140, <160;  2: >=160, <200;  3: >=200"
            cptcode = ""

        Else
            Dim cp() As String = Split(cpt, ",")
            Dim strd = cbxcutpoints.Text.Trim
            Dim cptcode2 As String = ""
            ' Builds one label per category, tab-separated. With ">" and cuts 140,160,200 it gives
            ' <=140, >140, <=160, >160, <=200, and >200.
            If strd = ">" Then
                cptcode2 = "<=" & cp(0)
                For i = 0 To UBound(cp) - 1   ''cp从0开始，如切点个数为3，序号为0，1，2，3
                    cptcode2 = cptcode2 & vbTab & ">" & cp(i) & ", <=" & cp(i + 1)
                Next
                cptcode2 = cptcode2 & vbTab & ">" & cp(UBound(cp))
                ''======================================================================================
            End If
            If strd = ">=" Then
                cptcode2 = "<" & cp(0)
                For i = 0 To UBound(cp) - 1
                    cptcode2 = cptcode2 & vbTab & ">=" & cp(i) & ", <" & cp(i + 1)
                Next
                cptcode2 = cptcode2 & vbTab & ">=" & cp(UBound(cp))
            End If
            ' For decreasing directions the cuts are in descending order, so each middle band
            ' takes the next cut as its lower bound. "<" with 200,160,140 gives >=200, >=160,
            ' <200, >=140, <160, and <140.
            If strd = "<" Then
                cptcode2 = ">=" & cp(0)
                For i = 0 To UBound(cp) - 1
                    cptcode2 = cptcode2 & vbTab & ">=" & cp(i + 1) & ", <" & cp(i)
                Next
                cptcode2 = cptcode2 & vbTab & "<" & cp(UBound(cp))
            End If
            If strd = "<=" Then
                cptcode2 = ">" & cp(0)
                For i = 0 To UBound(cp) - 1
                    cptcode2 = cptcode2 & vbTab & ">" & cp(i + 1) & ", <=" & cp(i)
                Next
                cptcode2 = cptcode2 & vbTab & "<=" & cp(UBound(cp))
            End If
            ' The preview numbers the bands from 0, matching the codes that cutxsvar produces.
            Dim cpx() As String = Split(cptcode2, vbTab)
            Dim txt As String = "Code 0: " & cpx(0)
            For i = 1 To UBound(cpx)
                txt = txt & "; " & i & ": " & cpx(i)
            Next
            lblcodecutpoints.Text = txt
            cptcode = cptcode2
        End If
        Return cptcode   ''分段的代码表
    End Function
    Private Sub lblcodecutpoints_Click(sender As Object, e As EventArgs) _
            Handles lblcodecutpoints.Click
        ' Clicking the preview refreshes it from the current cuts and direction.
        getcutpoinstscode()
    End Sub


    Private Sub lblnewnamecutpoints_Click(sender As Object, e As EventArgs) _
            Handles lblnewnamecutpoints.Click
        Dim x = Me.Location.X + Me.Width
        Dim y = Me.Location.Y + Int(Me.Height / 2)
        Dim ff As String = InputBox("输入新变量名 ==>", "", lblnewnamecutpoints.Text.ToString, x, y).ToUpper.Trim
        If ff <> "" Then
            ff = Replace(ff, "_", ".")
            If Not IsVNameExist(ff) Then
                lblnewnamecutpoints.Text = ff
            Else
                MsgBox("变量名已存在，请重命名！")
            End If
        End If
    End Sub

    Private Sub chkcutpoints_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chkcutpoints.CheckedChanged
        ' Segments depend on cut points, so they are enabled only while cut points are checked,
        ' and unchecking clears them.
        If chkcutpoints.Checked Then
            chksegments.Enabled = True
        Else
            chksegments.Checked = False
            chksegments.Enabled = False
        End If
        If chkcutpoints.Checked Then
            ' Collisions append digits cumulatively: if AGE.CS is taken the name becomes AGE.CS1,
            ' and if that is taken too, AGE.CS12.
            Dim nv = lblnewnamecutpoints.Text.Trim.ToUpper
            Dim i As Integer = 0
            While IsVNameExist(nv)  ''如果已存在该变量,则增加变量名长度1字符，并重新检查其是否存在
                i = i + 1
                nv = nv & i
            End While
            lblnewnamecutpoints.Text = nv
        End If
    End Sub

    Private Sub chksegments_CheckedChanged(sender As Object, e As EventArgs) _
            Handles chksegments.CheckedChanged
        If chksegments.Checked Then
            ' Cuts are validated and sorted first, so cp(0) is the first cut in the chosen
            ' direction.
            chkcutpointsorder()
            Dim cp() As String = Split(txtcutpoints.Text.Trim, ",")
            ' n is the upper index, so 0 means one cut and 1 means two.
            Dim n = UBound(cp)
            If n > 1 Then  ''只有切点个数<=2才能分解生成2-3个连续变量
                chksegments.Checked = False
                Exit Sub
            End If

            Dim ovname As String = lbloldvname.Text.ToString.Trim.ToUpper
            Dim nv As String = lblnewnamecutpoints.Text.Trim.ToUpper
            Dim newsegvars = nv & ".SEG1" & "; " & nv & ".SEG2"    ''生成的新连续的变量名
            If n = 1 Then
                newsegvars = newsegvars & "; " & nv & ".SEG3"
            End If

            Dim iopr = cbxcutpoints.Text.Trim
            Dim codeiopr As String = ""            ''生成新变量时，根据指定切点所取的方向指示
            Dim seg1code As String = ""            '' 生成第一段连续变量的代码描述语句
            Dim seg2code As String = ""            '' 生成第二段连续变量的代码描述语句
            Dim seg3code As String = ""            '' 生成第三段连续变量的代码描述语句

            ' codeiopr is the opposite comparison, selecting values on the other side of a cut.
            If iopr = ">" Then codeiopr = "<="
            If iopr = ">=" Then codeiopr = "<"
            If iopr = "<" Then codeiopr = ">="
            If iopr = "<=" Then codeiopr = ">"
            ' Each segment multiplies an indicator by the distance from its cut, so it is zero
            ' outside its range. With ">=" and one cut at 140, a value of 130 gives SEG1 = -10 and
            ' SEG2 = 0, while 150 gives SEG1 = 0 and SEG2 = 10.
            seg1code = nv & ".SEG1 <- (" & ovname & codeiopr & cp(0) & ")*(" & ovname & "-" & cp(0) & "); " & nv & ".SEG1[is.na(" & ovname & ")]<-NA"
            If n = 0 Then   ''只有1个切点，包含2段
                seg2code = nv & ".SEG2 <- (" & ovname & iopr & cp(0) & ")*(" & ovname & "-" & cp(0) & "); " & nv & ".SEG2[is.na(" & ovname & ")]<-NA"
            ElseIf n = 1 Then ''2个切点，包含3段
                ' The middle segment is nonzero only between the two cuts, and it measures from
                ' the first cut.
                seg2code = nv & ".SEG2 <- ((" & ovname & iopr & cp(0) & ")*(" & ovname & codeiopr & cp(1) & "))*(" & ovname & "-" & cp(0) & "); " & nv & ".SEG2[is.na(" & ovname & ")]<-NA"
                seg3code = nv & ".SEG3 <- (" & ovname & iopr & cp(1) & ")*(" & ovname & "-" & cp(1) & "); " & nv & ".SEG3[is.na(" & ovname & ")]<-NA"
                ' Segment 3's code is set only when there are two cuts; with one cut btnsave never
                ' reads it.
                lblcodesegment3.Text = seg3code
            End If
            lblcodesegment1.Text = seg1code
            lblcodesegment2.Text = seg2code
            lblnewnamesegments.Text = newsegvars
        Else
            ' Unchecking resets the name and code labels to "." placeholders.
            lblnewnamesegments.Text = "."
            lblcodesegment1.Text = "."
            lblcodesegment2.Text = "."
            lblcodesegment3.Text = "."
        End If
    End Sub

End Class
