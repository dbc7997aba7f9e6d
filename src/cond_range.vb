''' <summary>
''' A modal dialog that builds a filter condition string from up to four variable rows and places it
''' in txtcond. The user picks variables from lstvars, and each filled row enables the next: its
''' comparison fields, its bracket combos and the AND/OR boxes that join it to the following row.
''' getCondExpression checks that the rows are complete and the brackets balance, then joins the
''' rows in order, 1 to 4. OK closes the dialog only when that check sets condOk. The label click
''' builds a preview without closing, and Cancel empties txtcond before closing.
''' </summary>
Public Class cond_range

    ''' <summary>
    ''' Set only by getCondExpression: False on entry and True only after every check passes and
    ''' txtcond is written, so OK_Button_Click reads it straight after the call.
    ''' </summary>
    Private condOk As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        getCondExpression()
        ' On a failed check the form stays open, and the message has already been shown inside
        ' getCondExpression.
        If Not condOk Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates all four rows and then concatenates them into one expression in txtcond. Each
    ''' check exits early with a message, leaving condOk False and txtcond unchanged. Row n uses
    ''' txtvarn, cbxcn1/txtcn1 for the first comparison, cbxcn2 as the AND/OR link, and
    ''' cbxcn3/txtcn2 for an optional second comparison. The joins come from the check boxes:
    ''' chkand1/chkor1 join row 2, and chkand3/chkor3 join row 4.
    ''' </summary>
    Private Sub getCondExpression()
        condOk = False
        Dim lf As Integer = 0
        Dim rf As Integer = 0
        ' Only the exact texts "(" and "((" count, worth 1 and 2; any other combo text adds
        ' nothing. For example, cbxvar1 "((" with cbxvar2s ")" and cbxvar3s ")" gives lf 2 and rf
        ' 2, so the check passes. Placement is not checked, only the totals.
        If cbxvar1.Text = "(" Then lf = lf + 1
        If cbxvar1.Text = "((" Then lf = lf + 2
        If cbxvar2.Text = "(" Then lf = lf + 1
        If cbxvar2.Text = "((" Then lf = lf + 2
        If cbxvar3.Text = "(" Then lf = lf + 1
        If cbxvar3.Text = "((" Then lf = lf + 2
        If cbxvar4.Text = "(" Then lf = lf + 1
        If cbxvar4.Text = "((" Then lf = lf + 2
        If cbxvar1s.Text = ")" Then rf = rf + 1
        If cbxvar1s.Text = "))" Then rf = rf + 2
        If cbxvar2s.Text = ")" Then rf = rf + 1
        If cbxvar2s.Text = "))" Then rf = rf + 2
        If cbxvar3s.Text = ")" Then rf = rf + 1
        If cbxvar3s.Text = "))" Then rf = rf + 2
        If cbxvar4s.Text = ")" Then rf = rf + 1
        If cbxvar4s.Text = "))" Then rf = rf + 2
        If Not lf = rf Then
            MsgBox("左刮号与右刮号不相称！")
            Exit Sub
        End If
        ' Rows must be filled in order: a later variable with an earlier one blank is rejected, so
        ' the loops below never see a gap.
        If txtvar4.Text.Trim > "" And txtvar3.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar3.Text.Trim > "" And txtvar2.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar2.Text.Trim > "" And txtvar1.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        ' For each filled row the first comparison value and its operator are required. A second
        ' value needs the first value, plus both the AND/OR link and its own operator.
        If txtvar1.Text.Trim > "" And txtc11.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc12.Text.Trim > "" And txtc11.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc11.Text.Trim > "" And cbxc11.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc12.Text.Trim > "" And (cbxc13.Text.Trim = "" Or cbxc12.Text.Trim = "") Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        If txtvar2.Text.Trim > "" And txtc21.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc22.Text.Trim > "" And txtc21.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc21.Text.Trim > "" And cbxc21.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc22.Text.Trim > "" And (cbxc23.Text.Trim = "" Or cbxc22.Text.Trim = "") Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        If txtvar3.Text.Trim > "" And txtc31.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc32.Text.Trim > "" And txtc31.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc31.Text.Trim > "" And cbxc31.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc32.Text.Trim > "" And (cbxc33.Text.Trim = "" Or cbxc32.Text.Trim = "") Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        If txtvar4.Text.Trim > "" And txtc41.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc42.Text.Trim > "" And txtc41.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc41.Text.Trim > "" And cbxc41.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtc42.Text.Trim > "" And (cbxc43.Text.Trim = "" Or cbxc42.Text.Trim = "") Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        ' Every row after the first needs one of its joining boxes checked; the CheckedChanged
        ' handlers keep at most one of each pair checked.
        If txtvar2.Text.Trim > "" And chkand1.Checked = False And chkor1.Checked = False Then
            MsgBox("输入有错误！") : Exit Sub
        End If
        If txtvar3.Text.Trim > "" And chkand2.Checked = False And chkor2.Checked = False Then
            MsgBox("输入有错误！") : Exit Sub
        End If
        If txtvar4.Text.Trim > "" And chkand3.Checked = False And chkor3.Checked = False Then
            MsgBox("输入有错误！") : Exit Sub
        End If
        ' expr1 is never assigned below, and expr4 is reused for both row 3 and row 4.
        Dim expr1 As String = ""
        Dim expr2 As String = ""
        Dim expr3 As String = ""
        Dim expr4 As String = ""

        Dim expr As String = ""

        ' Builds a row as NAME op value, with the name trimmed and upper-cased and the operator
        ' and value inserted untrimmed. For example, "age", ">", "18", "and", "<", "65" gives
        ' AGE>18 & AGE<65.
        If txtvar1.Text.Trim > "" Then
            Dim vname As String = txtvar1.Text.Trim.ToUpper
            expr2 = vname + cbxc11.Text + txtc11.Text
            If txtc12.Text.Trim > "" Then
                ' Link texts other than AND or OR (any case) add no connector, so the two
                ' comparisons are then concatenated directly.
                If cbxc12.Text.Trim.ToUpper = "AND" Then expr2 = expr2 + " & "
                If cbxc12.Text.Trim.ToUpper = "OR" Then expr2 = expr2 + " | "
                expr2 = expr2 + vname + cbxc13.Text + txtc12.Text
            End If

            ' Applies to all rows. When checked, missing values fail the row, as in (!is.na(AGE) &
            ' (AGE>18)); when unchecked they pass it, as in (is.na(AGE) | (AGE>18)).
            If chkexcludena.Checked Then
                expr2 = "(!is.na(" + vname + ") & (" + expr2 + "))"
            Else
                expr2 = "(is.na(" + vname + ") | (" + expr2 + "))"
            End If

            ' Brackets are added outside the NA wrapper, so "(" on row 1 and ")" on row 2 give
            ' (row1 & row2) around whole rows.
            expr2 = cbxvar1.Text.Trim + expr2 + cbxvar1s.Text.Trim
            ' Row 1 starts expr. Later rows are appended with " & " or " | ", left to right, with
            ' no precedence of their own beyond the user's brackets.
            expr = expr2
        End If
        If txtvar2.Text.Trim > "" Then
            Dim vname As String = txtvar2.Text.Trim.ToUpper
            expr3 = vname + cbxc21.Text + txtc21.Text
            If txtc22.Text.Trim > "" Then
                If cbxc22.Text.Trim.ToUpper = "AND" Then expr3 = expr3 + " & "
                If cbxc22.Text.Trim.ToUpper = "OR" Then expr3 = expr3 + " | "
                expr3 = expr3 + vname + cbxc23.Text + txtc22.Text
            End If

            If chkexcludena.Checked Then
                expr3 = "(!is.na(" + vname + ") & (" + expr3 + "))"
            Else
                expr3 = "(is.na(" + vname + ") | (" + expr3 + "))"
            End If

            expr3 = cbxvar2.Text.Trim + expr3 + cbxvar2s.Text.Trim

            ' If neither box were checked the row would be dropped here, but the earlier check
            ' already rejects that case.
            If chkand1.Checked Then
                expr = expr + " & " + expr3
            End If
            If chkor1.Checked Then
                expr = expr + " | " + expr3
            End If
        End If
        If txtvar3.Text.Trim > "" Then
            Dim vname As String = txtvar3.Text.Trim.ToUpper
            expr4 = vname + cbxc31.Text + txtc31.Text
            If txtc32.Text.Trim > "" Then
                If cbxc32.Text.Trim.ToUpper = "AND" Then expr4 = expr4 + " & "
                If cbxc32.Text.Trim.ToUpper = "OR" Then expr4 = expr4 + " | "
                expr4 = expr4 + vname + cbxc33.Text + txtc32.Text
            End If

            If chkexcludena.Checked Then
                expr4 = "(!is.na(" + vname + ") & (" + expr4 + "))"
            Else
                expr4 = "(is.na(" + vname + ") | (" + expr4 + "))"
            End If

            expr4 = cbxvar3.Text.Trim + expr4 + cbxvar3s.Text.Trim

            If chkand2.Checked Then
                expr = expr + " & " + expr4
            End If
            If chkor2.Checked Then
                expr = expr + " | " + expr4
            End If
        End If
        If txtvar4.Text.Trim > "" Then
            Dim vname As String = txtvar4.Text.Trim.ToUpper
            expr4 = vname + cbxc41.Text + txtc41.Text
            If txtc42.Text.Trim > "" Then
                If cbxc42.Text.Trim.ToUpper = "AND" Then expr4 = expr4 + " & "
                If cbxc42.Text.Trim.ToUpper = "OR" Then expr4 = expr4 + " | "
                expr4 = expr4 + vname + cbxc43.Text + txtc42.Text
            End If

            If chkexcludena.Checked Then
                expr4 = "(!is.na(" + vname + ") & (" + expr4 + "))"
            Else
                expr4 = "(is.na(" + vname + ") | (" + expr4 + "))"
            End If

            expr4 = cbxvar4.Text.Trim + expr4 + cbxvar4s.Text.Trim
            If chkand3.Checked Then
                expr = expr + " & " + expr4
            End If
            If chkor3.Checked Then
                expr = expr + " | " + expr4
            End If
        End If
        ' Only reached after every check passes. txtcond is the result the caller reads, and
        ' Refresh repaints it at once for the preview from lblcondexpr.
        txtcond.Text = expr
        txtcond.Refresh()
        condOk = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cleared so a caller reading txtcond after Cancel gets an empty condition rather than a
        ' half-built one.
        txtcond.Text = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills lstvars from entries 1 to a0.nnv, or to a0.nv when the current form's thisTableIndex
    ''' is 1. Each non-blank entry is split on Chr(0) and must have at least five fields. Column 0
    ''' holds the index, and columns 1 to 3 hold fields 0, 4 and 1. Column 1 is the text copied into
    ''' the variable boxes.
    ''' </summary>
    Private Sub cond_range_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstvars.Items.Clear()
        Dim nv As Integer = a0.nnv
        If MainFrame.curFormObj IsNot Nothing AndAlso MainFrame.curFormObj.thisTableIndex = 1 Then nv = a0.nv
        For jj As Integer = 1 To nv
            If Trim(a0.vtxt(jj)) > "" Then
                Dim ssp() As String = Split(a0.vtxt(jj), Chr(0))
                Dim lvit As New ListViewItem(CStr(jj))
                lvit.SubItems.Add(ssp(0))
                lvit.SubItems.Add(ssp(4))
                lvit.SubItems.Add(ssp(1))
                lstvars.Items.Add(lvit)
            End If
        Next jj
        ' The list starts unsorted by name, so the first click on column 1 sorts by it.
        sortvname = False

        ' With no condition passed in, every row starts disabled and the rows are unlocked one by
        ' one through the list and the var buttons. A preset txtcond leaves the designer's enabled
        ' states in place.
        If txtcond.Text = "" Then
            cbxc11.Enabled = False
            cbxc12.Enabled = False
            cbxc13.Enabled = False
            txtc11.Enabled = False
            txtc12.Enabled = False
            cbxvar1.Enabled = False
            cbxvar1s.Enabled = False
            chkand1.Enabled = False
            chkor1.Enabled = False

            cbxc21.Enabled = False
            cbxc22.Enabled = False
            cbxc23.Enabled = False
            txtc21.Enabled = False
            txtc22.Enabled = False
            cbxvar2.Enabled = False
            cbxvar2s.Enabled = False
            chkand2.Enabled = False
            chkor2.Enabled = False

            cbxc31.Enabled = False
            cbxc32.Enabled = False
            cbxc33.Enabled = False
            txtc31.Enabled = False
            txtc32.Enabled = False
            cbxvar3.Enabled = False
            cbxvar3s.Enabled = False
            chkand3.Enabled = False
            chkor3.Enabled = False

            cbxc41.Enabled = False
            cbxc42.Enabled = False
            cbxc43.Enabled = False
            txtc41.Enabled = False
            txtc42.Enabled = False
            cbxvar4.Enabled = False
            cbxvar4s.Enabled = False

            txtvar1.Enabled = False
            txtvar2.Enabled = False
            txtvar3.Enabled = False
            txtvar4.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Toggle for lstvars_ColumnClick: True after sorting by column 1, False after going back to
    ''' column 0.
    ''' </summary>
    Dim sortvname As Boolean

    Private Sub lstvars_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstvars.ColumnClick

        ' Only column 1 reacts: clicks alternate between sorting on column 1 and on column 0.
        ' Other columns are ignored.
        If e.Column = 1 Then
            If Not sortvname Then
                SortMyListView(lstvars, 1, False, True, "")
                sortvname = True
            Else
                SortMyListView(lstvars, 0, False, True, "")
                sortvname = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables only the button for the next empty row, checking from row 3 down. With rows 1 and 2
    ''' filled, only btnvar3 is enabled.
    ''' </summary>
    Private Sub lstvars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstvars.SelectedIndexChanged
        If lstvars.SelectedItems.Count > 0 Then
            If txtvar3.Text.Trim > "" Then btnvar4.Enabled = True : Exit Sub
            If txtvar2.Text.Trim > "" Then btnvar3.Enabled = True : Exit Sub
            If txtvar1.Text.Trim > "" Then btnvar2.Enabled = True : Exit Sub
            btnvar1.Enabled = True
        End If
    End Sub

    Private Sub btnvar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar1.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar1.Enabled = True
            ' Copies column 1 of the first selected item, which fires txtvar1_TextChanged and
            ' enables row 1's fields.
            txtvar1.Text = lstvars.SelectedItems(0).SubItems(1).Text
        End If

    End Sub

    ''' <summary>
    ''' Enables the row's comparison fields, brackets and the AND/OR pair that will join row 2, and
    ''' disables them again if the name is cleared.
    ''' </summary>
    Private Sub txtvar1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar1.TextChanged
        If txtvar1.Text.Trim > "" Then
            cbxc11.Enabled = True
            cbxc12.Enabled = True
            cbxc13.Enabled = True
            txtc11.Enabled = True
            txtc12.Enabled = True

            cbxvar1.Enabled = True
            cbxvar1s.Enabled = True
            chkand1.Enabled = True
            chkor1.Enabled = True
        Else
            cbxc11.Enabled = False
            cbxc12.Enabled = False
            cbxc13.Enabled = False
            txtc11.Enabled = False
            txtc12.Enabled = False

            cbxvar1.Enabled = False
            cbxvar1s.Enabled = False
            chkand1.Enabled = False
            chkor1.Enabled = False
        End If
    End Sub

    Private Sub btnvar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar2.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar2.Enabled = True
            txtvar2.Text = lstvars.SelectedItems(0).SubItems(1).Text
        End If

    End Sub

    Private Sub txtvar2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar2.TextChanged
        If txtvar2.Text.Trim > "" Then
            cbxc21.Enabled = True
            cbxc22.Enabled = True
            cbxc23.Enabled = True
            txtc21.Enabled = True
            txtc22.Enabled = True

            cbxvar2.Enabled = True
            cbxvar2s.Enabled = True
            chkand2.Enabled = True
            chkor2.Enabled = True
        Else
            cbxc21.Enabled = False
            cbxc22.Enabled = False
            cbxc23.Enabled = False
            txtc21.Enabled = False
            txtc22.Enabled = False

            cbxvar2.Enabled = False
            cbxvar2s.Enabled = False
            chkand2.Enabled = False
            chkor2.Enabled = False
        End If
    End Sub

    Private Sub btnvar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar3.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar3.Enabled = True
            txtvar3.Text = lstvars.SelectedItems(0).SubItems(1).Text
        End If
    End Sub

    Private Sub txtvar3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar3.TextChanged
        If txtvar3.Text.Trim > "" Then
            cbxc31.Enabled = True
            cbxc32.Enabled = True
            cbxc33.Enabled = True
            txtc31.Enabled = True
            txtc32.Enabled = True

            cbxvar3.Enabled = True
            cbxvar3s.Enabled = True
            chkand3.Enabled = True
            chkor3.Enabled = True
        Else
            cbxc31.Enabled = False
            cbxc32.Enabled = False
            cbxc33.Enabled = False
            txtc31.Enabled = False
            txtc32.Enabled = False

            cbxvar3.Enabled = False
            cbxvar3s.Enabled = False
            chkand3.Enabled = False
            chkor3.Enabled = False
        End If
    End Sub

    Private Sub btnvar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar4.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar4.Enabled = True
            txtvar4.Text = lstvars.SelectedItems(0).SubItems(1).Text
        End If
    End Sub

    ''' <summary>
    ''' Row 4 has no joining boxes of its own. chkand3/chkor3, which join it, are enabled with row
    ''' 3.
    ''' </summary>
    Private Sub txtvar4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar4.TextChanged
        If txtvar4.Text.Trim > "" Then
            cbxc41.Enabled = True
            cbxc42.Enabled = True
            cbxc43.Enabled = True
            txtc41.Enabled = True
            txtc42.Enabled = True

            cbxvar4.Enabled = True
            cbxvar4s.Enabled = True
        Else
            cbxc41.Enabled = False
            cbxc42.Enabled = False
            cbxc43.Enabled = False
            txtc41.Enabled = False
            txtc42.Enabled = False

            cbxvar4.Enabled = False
            cbxvar4s.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking AND clears OR, which raises chkor1's handler too. Either handler re-enables btnvar2
    ''' even on uncheck, so the next row can be added.
    ''' </summary>
    Private Sub chkand1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand1.CheckedChanged
        If chkand1.Checked Then
            chkor1.Checked = False
        End If
        btnvar2.Enabled = True
    End Sub

    Private Sub chkor1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor1.CheckedChanged
        If chkor1.Checked Then
            chkand1.Checked = False
        End If
        btnvar2.Enabled = True
    End Sub

    ''' <summary>
    ''' When row 1 was joined by OR and rows 1 and 2 carry no opening bracket yet, AND on row 3
    ''' wraps rows 1 and 2 as "(" ... ")", giving (A | B) &amp; C. This also runs when the box is
    ''' being unchecked.
    ''' </summary>
    Private Sub chkand2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand2.CheckedChanged
        If chkand2.Checked Then
            chkor2.Checked = False
        End If
        btnvar3.Enabled = True

        If chkor1.Checked AndAlso (cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "") Then
            cbxvar1.Text = "("
            cbxvar2s.Text = ")"
        End If

    End Sub

    Private Sub chkor2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor2.CheckedChanged
        If chkor2.Checked Then
            chkand2.Checked = False
        End If
        btnvar3.Enabled = True
        ' Mirror case: A & B followed by OR becomes (A & B) | C, again only when neither row 1 nor
        ' row 2 has an opening bracket yet.
        If chkand1.Checked AndAlso (cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "") Then
            cbxvar1.Text = "("
            cbxvar2s.Text = ")"
        End If
    End Sub

    Private Sub chkand3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand3.CheckedChanged
        If chkand3.Checked Then
            chkor3.Checked = False
        End If
        btnvar4.Enabled = True
        ' OR, OR then AND wraps rows 1 to 3: (A | B | C) & D. The second case follows chkor2's
        ' automatic brackets. From (A & B) | C, cbxvar1 becomes "((" and cbxvar3s gets ")", giving
        ' ((A & B) | C) & D, still with two brackets on each side.
        If (chkor1.Checked And chkor2.Checked) AndAlso (cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "") Then
            cbxvar1.Text = "("
            cbxvar3s.Text = ")"
        ElseIf (chkand1.Checked And chkor2.Checked) AndAlso (cbxvar1.Text.Trim = "(" And cbxvar2s.Text.Trim = ")" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "") Then
            cbxvar1.Text = "(("
            cbxvar3s.Text = ")"
        End If

    End Sub

    Private Sub chkor3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor3.CheckedChanged
        If chkor3.Checked Then
            chkand3.Checked = False
        End If
        btnvar4.Enabled = True
        ' AND, AND then OR wraps the first three rows: (A & B & C) | D.
        If (chkand1.Checked And chkand2.Checked) AndAlso (cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "") Then
            cbxvar1.Text = "("
            cbxvar3s.Text = ")"
        End If
    End Sub

    ''' <summary>
    ''' Clearing the variable names fires their TextChanged handlers, which disable the dependent
    ''' fields. Comparison texts, operators and join boxes are not cleared.
    ''' </summary>
    Private Sub btnrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrefresh.Click
        txtcond.Text = ""

        txtvar1.Text = ""
        txtvar2.Text = ""
        txtvar3.Text = ""
        txtvar4.Text = ""

        cbxvar1.Text = ""
        cbxvar1s.Text = ""
        cbxvar2.Text = ""
        cbxvar2s.Text = ""
        cbxvar3.Text = ""
        cbxvar3s.Text = ""
        cbxvar4.Text = ""
        cbxvar4s.Text = ""

    End Sub

    Private Sub lblcondexpr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcondexpr.Click
        ' Builds and shows the expression, with its checks and messages, without closing the
        ' dialog.
        getCondExpression()
    End Sub
End Class
