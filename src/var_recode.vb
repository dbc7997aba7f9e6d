''' <summary>
''' Lets the user map each existing code of one or more selected variables to a new code, then
''' registers one derived variable per source variable. Load reads the selected records from
''' a0.vtxt, where fields are separated by null characters. It requires every selected record to
''' carry the same tab-separated code list, and fills two parallel lists of old and new codes plus a
''' context menu of candidate codes. Right-click or double-click edits rewrite the selected new
''' codes, and matchselected keeps the old-code selection aligned by index. Save builds c(...)
''' vectors, collects and sorts the distinct new levels, and appends a record whose expression calls
''' recodevar, with either the typed codes or group medians or means from tapply.
''' </summary>
Public Class var_recode

    ''' <summary>
    ''' Holds the single selected variable's name, or "*" when several are selected; the default new
    ''' name is derived from it.
    ''' </summary>
    Dim vv As String
    Dim vnm(50) As String
    Dim vlbl(50) As String
    ''' <summary>
    ''' Number of selected variables, set in Load; the Save loop creates that many new variables.
    ''' </summary>
    Dim ntmpv As Object = 0
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        Dim p As Integer, c1 As String, c2 As String, c22 As String, c3 As String, c33 As String
        Dim v1 As Integer = lstoldcode.Items.Count
        Dim vl(v1) As String
        c1 = lstoldcode.Items.Item(0).ToString.Trim
        c2 = lstnewcode.Items.Item(0).ToString.Trim
        ' c22 and c33 are the comma-joined forms that end up inside the c(...) vectors; c1 and c2
        ' are space-joined copies.
        c22 = c1 : c33 = c2


        ' "." means missing and becomes NA, the same rule the double-click editor applies.
        If c2 = "." Then c2 = "NA" : c33 = "NA"
        ' A non-numeric first code is quoted so it becomes a string literal; for example M becomes
        ' "M".
        If IsNumeric(c1) = False And c1 <> "NA" Then c1 = """" & c1 & """" : c22 = """" & c22 & """"
        If IsNumeric(c2) = False And c2 <> "NA" Then
            c2 = """" & c2 & """"
            c33 = """" & c33 & """"
        End If

        ' Seeds the level list with the first new code. If that code is NA, the loop below moves
        ' forward to the next new code, so vl(1) ends as NA only when every later code is NA too.
        If c2 = "NA" Then vl(1) = c2 Else vl(1) = lstnewcode.Items.Item(0).ToString.Trim
        Dim c0 As String, c11 As String
        Dim vlevel As Integer = 1, m As Integer, mm As Integer
        m = 0
        Do While vl(1) = "NA" And m < v1 - 1
            m = m + 1
            vl(1) = lstnewcode.Items.Item(m).ToString.Trim
        Loop

        '如果是数字编码，可去掉双引号
        Dim bb As Boolean = True, bb1 As Boolean = True

        ' Decides quoting for items 1 onward as a group: if any one of them is non-numeric and not
        ' NA, all of them are quoted. Item 0 was quoted above by its own value alone.
        For m = 1 To v1 - 1
            c3 = lstoldcode.Items.Item(m).ToString.Trim
            If IsNumeric(c3) = False And c3 <> "NA" Then bb = False
            c3 = lstnewcode.Items.Item(m).ToString.Trim
            If IsNumeric(c3) = False And c3 <> "NA" Then bb1 = False
        Next

        ' Example: old 1,2,3 with new 1,1,2 gives c22 "1,2,3", c33 "1,1,2" and levels 1 and 2, so
        ' vlevel = 2.
        For m = 1 To v1 - 1
            c3 = lstoldcode.Items.Item(m).ToString.Trim

            If bb Then
                c1 = c1 & " " & c3
                c22 = c22 & "," & c3
            Else
                c1 = c1 & " """ & c3 & """"
                c22 = c22 & ",""" & c3 & """"
            End If

            c0 = lstnewcode.Items.Item(m).ToString.Trim
            If c0 = "." Then c0 = "NA"

            If bb1 Then
                c2 = c2 & " " & c0
                c33 = c33 & "," & c0
            Else
                c2 = c2 & " """ & c0 & """"
                c33 = c33 & ",""" & c0 & """"
            End If

            ' Linear search of vl(1..vlevel); only a new code that is not already found is
            ' appended as a level.
            If c0 <> "NA" Then
                mm = 0 : p = 1
                ' Collects the distinct non-NA new codes in vl(1..vlevel). vl has one slot per code
                ' after slot 0, so it can hold every level.
                Do While mm = 0 And p <= vlevel
                    If c0 <> vl(p) Then
                        p = p + 1
                    Else
                        mm = 1
                    End If
                Loop
                If mm = 0 Then
                    vlevel = vlevel + 1
                    vl(vlevel) = c0
                End If
            End If
        Next
        '对可以的取值排序
        For m = 1 To vlevel - 1
            For p = m + 1 To vlevel
                ' Compares as strings, so "10" sorts before "9".
                If vl(p) < vl(m) Then
                    c11 = vl(m)
                    vl(m) = vl(p)
                    vl(p) = c11
                End If
            Next
        Next

        ' Tabs are stripped from values because the tab is the separator of the stored level list
        ' that Load later splits.
        c11 = Replace(vl(1), vbTab, "")
        For p = 2 To vlevel
            c11 = c11 & vbTab & Replace(vl(p), vbTab, "")
        Next


        ' The leading comma lets this text follow the variable name directly in the recodevar
        ' call.
        c22 = ",c(" & c22 & ")"
        Dim mstat As String = ""

        If chkgrpstat.Checked = False Then
            c33 = ",c(" & c33 & ")"
        Else
            '按变量lstall组织各个新取值组的均数或中位数
            c11 = "0"
            For p = 1 To vlevel - 1
                c11 = c11 & vbTab & p
            Next

            mstat = "median"
            ' Index 0 means median; any other index means mean.
            If cbxstat.SelectedIndex > 0 Then mstat = "mean"

            ' Exactly one grouping target must be selected in lstall, otherwise Save stops without
            ' creating anything.
            If lstall.SelectedItems.Count() <> 1 Then
                MsgBox("请选择变量！")
                Exit Sub
            End If
        End If

        '执行

        Dim vn As String = "", vlval As String = "", newVnm As String = ""
        Dim vlab As String, k As Integer, vname As String
        For p = 0 To ntmpv - 1
            vname = vnm(p)
            vlab = vlbl(p) & " NEW"
            newVnm = lblnewname.Text.Trim.ToUpper
            ' With several variables, the default "*.NEW" loses its first character, so source AGE
            ' yields AGE.NEW.
            If ntmpv > 1 Then newVnm = vname & Mid(newVnm, 2)
            vn = newVnm

            k = 0
            ' Appends 1, 2, … until the name is unused, for example AGE.NEW, then AGE.NEW1.
            Do While allsubs.IsVNameExist(newVnm) = True
                k = k + 1
                newVnm = vn & CStr(k)
            Loop

            ' The new record goes into the next slot of a0.vtxt.
            a0.nnv = a0.nnv + 1
            If chkgrpstat.Checked = False Then
                vlval = newVnm & "<- recodevar(" & vname & c22 & c33 & ")"
            Else
                ' Computes the statistic of the chosen variable per value of the source variable,
                ' rounded to 3 decimals. The result is held in tmp.newcode only until recodevar
                ' has used it.
                vlval = "tmp.newcode <- round(tapply(" & lstall.SelectedItem.ToString.ToUpper & "," & vname & "," & mstat & "),3);"
                vlval = vlval & newVnm & "<- recodevar(" & vname & c22 & ",tmp.newcode);rm(tmp.newcode)"
            End If

            ' Field order is name, level count, levels, expression, label, levels. Load reads
            ' fields 0, 2 and 4, and treats field 1 = 0 as eligible for lstall.
            a0.vtxt(a0.nnv) = newVnm & vbNullChar & vlevel & vbNullChar & c11 & vbNullChar & vlval
            a0.vtxt(a0.nnv) = a0.vtxt(a0.nnv) & vbNullChar & vlab & vbNullChar & c11
            MainFrame.varvw.addNewVariable(a0.nnv, True)
        Next


        Me.Close()


    End Sub

    Private Sub lblnewname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblnewname.Click
        Dim x As Integer = Me.Width + Me.Location.X
        Dim y As Integer = Me.Location.Y
        ' Opens the input box just to the right of the form; the answer is upper-cased and
        ' trimmed.
        Dim v As String = InputBox("输入新变量名 ==> ", , lblnewname.Text.ToString, x, y).ToUpper.Trim
        If v <> "" Then
            ' Blank input, or input equal to the old name, leaves the label unchanged.
            If v <> lbloldname.Text.ToString.Trim Then
                If Not allsubs.IsVNameExist(v) Then
                    lblnewname.Text = v
                Else
                    MsgBox("变量名已存在，请重命名！")
                End If
            End If
        End If

    End Sub

    Private Sub changecode(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The clicked menu item's text becomes the new code.
        Dim tstr As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        setNewcode(tstr.Text)

    End Sub
    ''' <summary>
    ''' Mirrors the new-code selection onto the old-code list by index, which works because both
    ''' lists are filled in the same order.
    ''' </summary>
    Private Sub matchselected()
        Dim i As Integer
        For i = 0 To lstoldcode.Items.Count - 1
            lstoldcode.SetSelected(i, False)
        Next

        For i = 0 To lstnewcode.SelectedIndices.Count - 1
            lstoldcode.SetSelected(lstnewcode.SelectedIndices(i), True)
        Next

    End Sub
    Private Sub setNewcode(ByVal tt As String)
        Dim i As Integer
        ' Writes tt into every selected new-code row.
        For i = lstnewcode.SelectedItems.Count - 1 To 0 Step -1
            lstnewcode.Items(lstnewcode.SelectedIndices(i)) = tt
        Next

    End Sub
    Private Sub lstnewcode_rClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstnewcode.MouseUp
        ' Any click other than a right-click with a selection only resynchronises the selections.
        If e.Button <> MouseButtons.Right Or lstnewcode.SelectedIndex < 0 Then
            matchselected()
            Exit Sub
        End If
        cms.Show(Cursor.Position, ToolStripDropDownDirection.AboveRight)


    End Sub

    Private Sub lstnewcode_dClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstnewcode.MouseDoubleClick
        Dim ss As String = "", x As Integer, y As Integer, s As String
        If lstnewcode.SelectedIndex >= 0 Then
            ss = lstnewcode.Items(lstnewcode.SelectedIndices(0)).ToString
            x = Me.Width + Me.Location.X
            y = Me.Location.Y
            s = Trim(InputBox("请输入新编码 ==> ", , ss, x, y))
            ' An empty answer, including a cancelled box, or "." is stored as NA.
            If s = "" Or s = "." Then
                s = "NA"
            End If
            setNewcode(s)
        End If
        matchselected()

    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()

    End Sub

    Private Sub var_recode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no selection, the form opens with empty lists.
        If Trim(a0.vvidx) = "" Then Exit Sub

        Dim vvi() As String = Split(a0.vvidx, " ")
        ntmpv = UBound(vvi) + 1
        Dim stype As String = ""
        Dim k As Integer
        For k = 0 To UBound(vvi)
            Dim tstr() As String = Split(a0.vtxt(vvi(k)), vbNullChar)
            vnm(k) = tstr(0)
            vlbl(k) = tstr(4)
            If k = 0 Then
                stype = tstr(2)
            Else
                ' Any code list that differs from the first one clears stype.
                If Trim(tstr(2)) <> stype Then
                    stype = ""
                End If
            End If
        Next

        If ntmpv = 1 Then
            vv = vnm(0)
        Else
            vv = "*"
        End If


        ' Differing code lists allow only a single variable, so the form closes.
        If stype = "" Then
            MsgBox("原编码不一致，只能选一个变量！")
            Me.Close()
        End If
        Dim vx As String = a0.vtxt(a0.vidx)
        Dim tstr1() As String = Split(vx, vbNullChar)
        Dim tmp As String

        lbloldname.Text = vv
        tmp = vv & ".NEW"
        k = 0
        Do While allsubs.IsVNameExist(tmp) = True
            k = k + 1
            tmp = vv & ".NEW" + CStr(k)
        Loop

        lblnewname.Text = tmp


        lstnewcode.Items.Clear()
        lstoldcode.Items.Clear()
        Dim tcode() As String = Split(stype, vbTab)
        For k = 0 To UBound(tcode)
            lstoldcode.Items.Add(tcode(k))
            lstnewcode.Items.Add(tcode(k))
        Next

        txtmsg.Text = "两种途径修改取值编码:" & vbCrLf & "1.右击被选编码，选择新编码" & vbCrLf & "2.双击被选编码，输入新编码"
        Dim bb0 As Boolean = False
        ' The menu offers each existing code, then 0 if it is not already among them, then NA.
        For k = 0 To lstoldcode.Items.Count - 1
            If lstnewcode.Items.Item(k).ToString = "0" Then bb0 = True
            cms.Items.Add(lstnewcode.Items.Item(k).ToString, Nothing, AddressOf changecode)
        Next
        If bb0 = False Then
            cms.Items.Add("0", Nothing, AddressOf changecode)
        End If
        cms.Items.Add("NA", Nothing, AddressOf changecode)

        chkgrpstat.Checked = False
        cbxstat.SelectedIndex = 0
        ' lstall lists only records whose field 1 equals 0.
        For k = 1 To a0.nnv
            If a0.vtxt(k).Trim > "" Then
                Dim tv() As String = Split(a0.vtxt(k), vbNullChar)
                If tv(1) = 0 Then lstall.Items.Add(tv(0))
            End If
        Next

        Me.SetDesktopLocation(50, 50)
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        allsubs.showHelp(Me.Name.ToString.Trim)
    End Sub

    Private Sub chkgrpstat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkgrpstat.CheckedChanged
        ' Group mode disables manual code editing and enables the statistic and variable choices.
        If chkgrpstat.Checked Then
            lstnewcode.Enabled = False
            cbxstat.Enabled = True
            lstall.Enabled = True
        Else
            lstnewcode.Enabled = True
            cbxstat.Enabled = False
            lstall.Enabled = False
        End If
    End Sub

    Private Sub lstnewcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstnewcode.SelectedIndexChanged
        matchselected()

    End Sub
End Class
