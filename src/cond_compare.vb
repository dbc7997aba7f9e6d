''' <summary>
''' Dialog that builds a condition expression of up to four comparison clauses, each made of an
''' optional opening parenthesis, a left operand, an operator, a right operand and an optional
''' closing parenthesis, with clauses joined by " &amp; " or " | ". On load, the variable list is
''' filled from the a0.vtxt entries. Selecting a variable and pressing clause N's button fills that
''' clause's left operand, and a second press fills its right operand. The text and checkbox
''' handlers enable the next stage step by step and add grouping parentheses automatically.
''' getCondExpression validates the inputs, writes the result to txtcond and sets condOk, which OK
''' checks before it closes with DialogResult.OK.
''' </summary>
Public Class cond_compare

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' getCondExpression resets condOk to False and sets it True only after every check passes,
        ' so the dialog stays open while the input is invalid.
        getCondExpression()
        If Not condOk Then Exit Sub

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub getCondExpression()
        ' Cleared first so that any early Exit Sub leaves the flag False.
        condOk = False
        Dim lefts, rights As Integer
        lefts = 0
        rights = 0
        ' Each opening combo counts 1 for "(" and 2 for "((", and any other text counts 0. For
        ' example, "((" on clause 1 plus ")" on clauses 1 and 3 gives lefts=2 and rights=2, which
        ' passes.
        If cbxvar1.Text = "(" Then
            lefts += 1
        End If
        If cbxvar1.Text = "((" Then
            lefts += 2
        End If
        If cbxvar2.Text = "(" Then
            lefts += 1
        End If
        If cbxvar2.Text = "((" Then
            lefts += 2
        End If
        If cbxvar3.Text = "(" Then
            lefts += 1
        End If
        If cbxvar3.Text = "((" Then
            lefts += 2
        End If
        If cbxvar4.Text = "(" Then
            lefts += 1
        End If
        If cbxvar4.Text = "((" Then
            lefts += 2
        End If

        If cbxvar1s.Text = ")" Then
            rights += 1
        End If
        If cbxvar1s.Text = "))" Then
            rights += 2
        End If
        If cbxvar2s.Text = ")" Then
            rights += 1
        End If
        If cbxvar2s.Text = "))" Then
            rights += 2
        End If
        If cbxvar3s.Text = ")" Then
            rights += 1
        End If
        If cbxvar3s.Text = "))" Then
            rights += 2
        End If
        If cbxvar4s.Text = ")" Then
            rights += 1
        End If
        If cbxvar4s.Text = "))" Then
            rights += 2
        End If
        ' Only the totals are compared, not their positions, so ")" on clause 1 with "(" on clause
        ' 2 also balances.
        If lefts <> rights Then
            MsgBox("左刮号与右刮号不相称！")
            Exit Sub
        End If

        ' These three checks require clauses to be filled in order. Clause 4 needs clause 3,
        ' clause 3 needs clause 2, and clause 2 needs clause 1. Because of this, clause 1 being
        ' empty means the whole result is empty.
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
        ' Every clause with a left operand must also have a right operand and an operator.
        If txtvar1.Text.Trim > "" And txtvar1s.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar1.Text.Trim > "" And cbxc1.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar2.Text.Trim > "" And txtvar2s.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar2.Text.Trim > "" And cbxc2.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar3.Text.Trim > "" And txtvar3s.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar3.Text.Trim > "" And cbxc3.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar4.Text.Trim > "" And txtvar4s.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar4.Text.Trim > "" And cbxc4.Text.Trim = "" Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        ' chkand1/chkor1 choose the connector placed before clause 2, chkand2/chkor2 the one
        ' before clause 3, and chkand3/chkor3 the one before clause 4. Each clause after the first
        ' needs one of its pair checked.
        If txtvar2.Text.Trim > "" And chkand1.Checked = False And chkor1.Checked = False Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar3.Text.Trim > "" And chkand2.Checked = False And chkor2.Checked = False Then
            MsgBox("输入有错误！")
            Exit Sub
        End If
        If txtvar4.Text.Trim > "" And chkand3.Checked = False And chkor3.Checked = False Then
            MsgBox("输入有错误！")
            Exit Sub
        End If

        Dim cexpr As String
        Dim varcond_1s, varcond2s, varcond3s, varcond4s As String
        cexpr = ""
        varcond_1s = "" : varcond2s = "" : varcond3s = "" : varcond4s = ""


        ' The left operand comes first with no connector. Operands are trimmed and uppercased, but
        ' the operator text is used as is. For example, "age", ">", "30" with "(" gives "(AGE>30".
        If txtvar1.Text.Trim > "" Then
            Dim var, varcs As String

            var = txtvar1.Text.Trim.ToUpper
            varcs = txtvar1s.Text.Trim.ToUpper

            varcond_1s = cbxvar1.Text.Trim + var + cbxc1.Text + varcs + cbxvar1s.Text.Trim

            cexpr = varcond_1s

        End If
        If txtvar2.Text.Trim > "" Then
            Dim var, varcs As String

            var = txtvar2.Text.Trim.ToUpper
            varcs = txtvar2s.Text.Trim.ToUpper

            varcond2s = cbxvar2.Text.Trim + var + cbxc2.Text + varcs + cbxvar2s.Text.Trim
            ' The checkbox handlers keep each pair exclusive, so at most one connector is
            ' appended. Validation has already made sure one of them is checked.
            If chkand1.Checked = True Then
                cexpr += " & " + varcond2s
            End If
            If chkor1.Checked = True Then
                cexpr += " | " + varcond2s
            End If
        End If
        If txtvar3.Text.Trim > "" Then
            Dim var, varcs As String

            var = txtvar3.Text.Trim.ToUpper
            varcs = txtvar3s.Text.Trim.ToUpper

            varcond3s = cbxvar3.Text.Trim + var + cbxc3.Text + varcs + cbxvar3s.Text.Trim
            If chkand2.Checked = True Then
                cexpr += " & " + varcond3s
            End If
            If chkor2.Checked = True Then
                cexpr += " | " + varcond3s
            End If
        End If
        If txtvar4.Text.Trim > "" Then
            Dim var, varcs As String

            var = txtvar4.Text.Trim.ToUpper
            varcs = txtvar4s.Text.Trim.ToUpper

            varcond4s = cbxvar4.Text.Trim + var + cbxc4.Text + varcs + cbxvar4s.Text.Trim
            If chkand3.Checked = True Then
                cexpr += " & " + varcond4s
            End If
            If chkor3.Checked = True Then
                cexpr += " | " + varcond4s
            End If
        End If

        ' When every clause is empty, this writes "" and still sets condOk, so OK closes with an
        ' empty condition.
        txtcond.Text = cexpr
        txtcond.Refresh()
        condOk = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cleared so a caller that reads txtcond after Cancel gets no expression.
        txtcond.Text = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub
    Private Sub cond_compare_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lstvars.Items.Clear()

        ' By default, entries 1 to a0.nnv are listed. When the current form's thisTableIndex is 1,
        ' entries 1 to a0.nv are listed instead.
        Dim endx As Integer = a0.nnv
        If MainFrame.curFormObj IsNot Nothing AndAlso MainFrame.curFormObj.thisTableIndex = 1 Then
            endx = a0.nv
        End If

        For i As Integer = 1 To endx
            ' Blank entries are skipped, so list indices can have gaps. The item text stays the
            ' original index i, which makes sorting on column 0 restore this order.
            If Trim(a0.vtxt(i)) > "" Then
                Dim tmp() As String
                ' Each entry is split on Chr(0) and must have at least five fields, or reading
                ' tmp(4) fails. Column 1 shows field 0, which the clause buttons copy into the
                ' operands.
                tmp = Split(a0.vtxt(i), Chr(0))
                Dim lvi As New ListViewItem(CStr(i))
                lvi.SubItems.Add(tmp(0))
                lvi.SubItems.Add(tmp(4))
                lvi.SubItems.Add(tmp(1))
                lstvars.Items.Add(lvi)
            End If
        Next
        sortvname = False

        ' When the caller supplies no existing condition, all clause controls start disabled, and
        ' the add buttons and the operand handlers enable them as input arrives.
        If txtcond.Text = "" Then

            cbxc1.Enabled = False
            cbxvar1.Enabled = False
            cbxvar1s.Enabled = False
            chkand1.Enabled = False
            chkor1.Enabled = False
            cbxc2.Enabled = False
            cbxvar2.Enabled = False
            cbxvar2s.Enabled = False
            chkand2.Enabled = False
            chkor2.Enabled = False
            cbxc3.Enabled = False
            cbxvar3.Enabled = False
            cbxvar3s.Enabled = False
            chkand3.Enabled = False
            chkor3.Enabled = False
            cbxc4.Enabled = False
            cbxvar4.Enabled = False
            cbxvar4s.Enabled = False

            txtvar1.Enabled = False
            txtvar1s.Enabled = False
            txtvar2.Enabled = False
            txtvar2s.Enabled = False
            txtvar3.Enabled = False
            txtvar3s.Enabled = False
            txtvar4.Enabled = False
            txtvar4s.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Tracks whether lstvars is currently sorted by column 1, so each header click on that column
    ''' switches between it and column 0.
    ''' </summary>
    Private sortvname As Boolean
    ''' <summary>
    ''' Set only by getCondExpression and read by OK_Button_Click.
    ''' </summary>
    Private condOk As Boolean

    Private Sub lstvars_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstvars.ColumnClick
        ' Only clicks on column 1 are handled, and clicks on other headers do nothing.
        If e.Column = 1 Then
            If sortvname = False Then
                SortMyListView(lstvars, 1, False, True, "")
                sortvname = True
            Else
                SortMyListView(lstvars, 0, False, True, "")
                sortvname = False
            End If
        End If
    End Sub

    Private Sub lstvars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstvars.SelectedIndexChanged
        If lstvars.SelectedItems.Count > 0 Then
            ' Enables the add button for the clause after the last one with a right operand. For
            ' example, if txtvar2s is filled and txtvar3s is empty, btnvar3 is enabled. Buttons
            ' that are already enabled stay enabled.
            If txtvar3s.Text.Trim > "" Then
                btnvar4.Enabled = True
            ElseIf txtvar2s.Text.Trim > "" Then
                btnvar3.Enabled = True
            ElseIf txtvar1s.Text.Trim > "" Then
                btnvar2.Enabled = True
            Else
                btnvar1.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnvar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar1.Click
        Dim i As Integer
        i = lstvars.SelectedItems.Count
        If i >= 1 Then
            txtvar1.Enabled = True
            txtvar1s.Enabled = True
            ' The first press fills the left operand. Later presses write the right operand and
            ' replace any value already there.
            If txtvar1.Text.Trim = "" Then
                txtvar1.Text = lstvars.SelectedItems(0).SubItems(1).Text
            Else
                txtvar1s.Text = lstvars.SelectedItems(0).SubItems(1).Text
            End If

        End If
    End Sub

    Private Sub txtvar1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar1.TextChanged
        ' Typing or clearing the left operand turns on or off this clause's parentheses, its
        ' operator and the connector boxes that link it to clause 2.
        If txtvar1.Text.Trim > "" Then
            cbxc1.Enabled = True
            cbxvar1.Enabled = True
            cbxvar1s.Enabled = True
            chkand1.Enabled = True
            chkor1.Enabled = True
        Else
            cbxc1.Enabled = False
            cbxvar1.Enabled = False
            cbxvar1s.Enabled = False
            chkand1.Enabled = False
            chkor1.Enabled = False
        End If
    End Sub
    Private Sub btnvar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar2.Click
        Dim i As Integer
        i = lstvars.SelectedItems.Count
        If i >= 1 Then
            txtvar2.Enabled = True
            txtvar2s.Enabled = True

            If txtvar2.Text.Trim = "" Then
                txtvar2.Text = lstvars.SelectedItems(0).SubItems(1).Text
            Else
                txtvar2s.Text = lstvars.SelectedItems(0).SubItems(1).Text
            End If

        End If
    End Sub


    Private Sub txtvar2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar2.TextChanged
        If txtvar2.Text.Trim > "" Then
            cbxc2.Enabled = True
            cbxvar2.Enabled = True
            cbxvar2s.Enabled = True
            chkand2.Enabled = True
            chkor2.Enabled = True
        Else
            cbxc2.Enabled = False
            cbxvar2.Enabled = False
            cbxvar2s.Enabled = False
            chkand2.Enabled = False
            chkor2.Enabled = False
        End If
    End Sub

    Private Sub btnvar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar3.Click
        Dim i As Integer
        i = lstvars.SelectedItems.Count
        If i >= 1 Then
            txtvar3.Enabled = True
            txtvar3s.Enabled = True

            If txtvar3.Text.Trim = "" Then
                txtvar3.Text = lstvars.SelectedItems(0).SubItems(1).Text
            Else
                txtvar3s.Text = lstvars.SelectedItems(0).SubItems(1).Text
            End If

        End If
    End Sub

    Private Sub txtvar3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar3.TextChanged
        If txtvar3.Text.Trim > "" Then
            cbxc3.Enabled = True
            cbxvar3.Enabled = True
            cbxvar3s.Enabled = True
            chkand3.Enabled = True
            chkor3.Enabled = True
        Else
            cbxc3.Enabled = False
            cbxvar3.Enabled = False
            cbxvar3s.Enabled = False
            chkand3.Enabled = False
            chkor3.Enabled = False
        End If
    End Sub

    Private Sub btnvar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnvar4.Click
        Dim i As Integer
        i = lstvars.SelectedItems.Count
        If i >= 1 Then
            txtvar4.Enabled = True
            txtvar4s.Enabled = True

            If txtvar4.Text.Trim = "" Then
                txtvar4.Text = lstvars.SelectedItems(0).SubItems(1).Text
            Else
                txtvar4s.Text = lstvars.SelectedItems(0).SubItems(1).Text
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clause 4 is the last one, so only its parentheses and operator are toggled here.
    ''' </summary>
    Private Sub txtvar4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtvar4.TextChanged
        If txtvar4.Text.Trim > "" Then
            cbxc4.Enabled = True
            cbxvar4.Enabled = True
            cbxvar4s.Enabled = True
        Else
            cbxc4.Enabled = False
            cbxvar4.Enabled = False
            cbxvar4s.Enabled = False
        End If
    End Sub

    Private Sub chkand1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand1.CheckedChanged
        ' Checking one connector unchecks its partner, which makes the pair act like radio
        ' buttons. Unchecking one does not check the other.
        If chkand1.Checked = True Then
            chkor1.Checked = False
        End If
        ' Choosing any connector allows clause 2 to be added.
        btnvar2.Enabled = True
    End Sub

    Private Sub chkor1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor1.CheckedChanged
        If chkor1.Checked = True Then
            chkand1.Checked = False
        End If
        btnvar2.Enabled = True
    End Sub

    Private Sub chkand2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand2.CheckedChanged
        If chkand2.Checked = True Then
            chkor2.Checked = False
        End If
        btnvar3.Enabled = True
        ' When clause 1 is joined by OR and neither of the first two opening combos is set,
        ' clauses 1 and 2 are wrapped in parentheses so that the AND applies to the whole group,
        ' for example "(A | B) & C". This also runs when the box is unchecked.
        If chkor1.Checked = True AndAlso cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" Then
            cbxvar1.Text = "("
            cbxvar2s.Text = ")"
        End If
    End Sub

    Private Sub chkor2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor2.CheckedChanged
        If chkor2.Checked = True Then
            chkand2.Checked = False
        End If
        btnvar3.Enabled = True
        ' This mirrors chkand2. An AND between clauses 1 and 2 followed by OR groups them, for
        ' example "(A & B) | C".
        If chkand1.Checked = True AndAlso cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" Then
            cbxvar1.Text = "("
            cbxvar2s.Text = ")"
        End If
    End Sub

    Private Sub chkand3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkand3.CheckedChanged
        If chkand3.Checked = True Then
            chkor3.Checked = False
        End If
        btnvar4.Enabled = True
        ' If both earlier connectors are OR and clauses 1 to 3 have no opening parentheses, those
        ' three clauses are grouped before the AND, for example "(A | B | C) & D".
        If chkor1.Checked = True And chkor2.Checked = True AndAlso cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "" Then
            cbxvar1.Text = "("
            cbxvar3s.Text = ")"
        End If
    End Sub

    Private Sub chkor3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkor3.CheckedChanged
        If chkor3.Checked = True Then
            chkand3.Checked = False
        End If
        btnvar4.Enabled = True
        ' If both earlier connectors are AND, clauses 1 to 3 are grouped before the OR, for
        ' example "(A & B & C) | D".
        If chkand1.Checked = True And chkand2.Checked = True AndAlso cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "" Then
            cbxvar1.Text = "("
            cbxvar3s.Text = ")"
        End If
    End Sub

    Private Sub btnrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrefresh.Click
        ' Clears the result, operands and parentheses. Clearing each left operand fires its
        ' TextChanged handler, which disables that clause's controls. The operator combos and
        ' connector boxes keep their values.
        txtcond.Text = ""
        txtvar1.Text = "" : txtvar2.Text = "" : txtvar3.Text = "" : txtvar4.Text = ""
        txtvar1s.Text = "" : txtvar2s.Text = "" : txtvar3s.Text = "" : txtvar4s.Text = ""
        cbxvar1.Text = "" : cbxvar1s.Text = "" : cbxvar2.Text = "" : cbxvar2s.Text = ""
        cbxvar3.Text = "" : cbxvar3s.Text = "" : cbxvar4.Text = "" : cbxvar4s.Text = ""
    End Sub

    Private Sub lblcondexpr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcondexpr.Click
        ' Builds and validates the expression into txtcond as a preview without closing the
        ' dialog.
        getCondExpression()
    End Sub
End Class
