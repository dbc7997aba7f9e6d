''' <summary>
''' Lets the user build a missing-value condition from up to four variables, each tested as not
''' missing or missing, joined by AND or OR and grouped with optional brackets, in R-style text such
''' as "!is.na(X) | is.na(Y)". On load, a list is filled from a0.vtxt. Picking a list item enables
''' the button for the next empty slot, and that button copies the variable name into the slot's
''' text box. Each text box's TextChanged enables that slot's check boxes and bracket combos, and
''' the connector check boxes enable the next slot and may insert brackets on their own.
''' getCondExpression checks the slots and writes the result into txtcond. It reports back through
''' condOk, which OK reads so that the dialog closes with OK only when the checks pass.
''' </summary>
Public Class cond_missing

    ''' <summary>
    ''' True when the last call to getCondExpression passed every check.
    ''' </summary>
    Private condOk As Boolean

    ''' <summary>
    ''' getCondExpression is a Sub, so its verdict arrives through condOk. On failure it has already
    ''' shown a message, and returning here keeps the dialog open for correction.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Call getCondExpression()
        If Not condOk Then Exit Sub

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub getCondExpression()
        ' Cleared first so every early Exit Sub below leaves condOk False; only the last step sets
        ' it True.
        condOk = False
        ' nl and nr count opening and closing brackets across the four slots: "(" or ")" adds 1
        ' and "((" or "))" adds 2, and any other combo text adds nothing. Only the totals are
        ' compared, not positions. For example, cbxvar1 "((" with cbxvar2s ")" and cbxvar3s ")"
        ' gives nl = 2 and nr = 2, which passes.
        Dim nl As Integer = 0
        Dim nr As Integer = 0

        If cbxvar1.Text = "(" Then
            nl = nl + 1
        End If
        If cbxvar1.Text = "((" Then
            nl = nl + 2
        End If
        If cbxvar2.Text = "(" Then
            nl = nl + 1
        End If
        If cbxvar2.Text = "((" Then
            nl = nl + 2
        End If
        If cbxvar3.Text = "(" Then
            nl = nl + 1
        End If
        If cbxvar3.Text = "((" Then
            nl = nl + 2
        End If
        If cbxvar4.Text = "(" Then
            nl = nl + 1
        End If
        If cbxvar4.Text = "((" Then
            nl = nl + 2
        End If
        If cbxvar1s.Text = ")" Then
            nr = nr + 1
        End If
        If cbxvar1s.Text = "))" Then
            nr = nr + 2
        End If
        If cbxvar2s.Text = ")" Then
            nr = nr + 1
        End If
        If cbxvar2s.Text = "))" Then
            nr = nr + 2
        End If
        If cbxvar3s.Text = ")" Then
            nr = nr + 1
        End If
        If cbxvar3s.Text = "))" Then
            nr = nr + 2
        End If
        If cbxvar4s.Text = ")" Then
            nr = nr + 1
        End If
        If cbxvar4s.Text = "))" Then
            nr = nr + 2
        End If

        ' A single "(" in cbxvar1 with no closing bracket gives nl = 1 and nr = 0, so the method
        ' shows the mismatch message and exits with condOk still False.
        If nl = nr Then
            'continue 
        Else
            MsgBox("左刮号与右刮号不相称！")
            Exit Sub
        End If

        ' These three checks require slots to be filled in order with no gaps. For example,
        ' txtvar1 and txtvar3 filled with txtvar2 blank fails at the txtvar3/txtvar2 check.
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

        ' The connector ahead of slot n (chkand1/chkor1 for slot 2, and so on) must be chosen once
        ' that slot holds a variable. This guarantees that a join operator is appended in each
        ' block below.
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

        ' cond1 to cond4 hold each slot's bracketed test, and cond accumulates them left to right
        ' with the chosen operators.
        Dim cond As String = ""
        Dim cond1 As String = ""
        Dim cond2 As String = ""
        Dim cond3 As String = ""
        Dim cond4 As String = ""

        If txtvar1.Text.Trim > "" Then
            ' If neither missing box is checked, cond1 stays empty and only the bracket text
            ' survives. The name is upper-cased, so "age" with chkmiss1 and cbxvar1 "(" gives
            ' "(is.na(AGE)".
            If chknmiss1.Checked = True Then
                cond1 = "!is.na(" & txtvar1.Text.Trim.ToUpper & ")"
            End If
            If chkmiss1.Checked = True Then
                cond1 = "is.na(" & txtvar1.Text.Trim.ToUpper & ")"
            End If
            cond1 = cbxvar1.Text.Trim & cond1 & cbxvar1s.Text.Trim
            cond = cond1
        End If

        If txtvar2.Text.Trim > "" Then
            If chknmiss2.Checked = True Then
                cond2 = "!is.na(" & txtvar2.Text.Trim.ToUpper & ")"
            End If
            If chkmiss2.Checked = True Then
                cond2 = "is.na(" & txtvar2.Text.Trim.ToUpper & ")"
            End If
            cond2 = cbxvar2.Text.Trim & cond2 & cbxvar2s.Text.Trim
            ' The and/or handlers keep these two boxes from both being checked, so at most one
            ' operator is appended. With slot 1 "x" not missing, slot 2 "y" missing and chkor1,
            ' cond becomes "!is.na(X) | is.na(Y)".
            If chkand1.Checked = True Then
                cond = cond & " & " & cond2
            End If
            If chkor1.Checked = True Then
                cond = cond & " | " & cond2
            End If
        End If

        If txtvar3.Text.Trim > "" Then
            If chknmiss3.Checked = True Then
                cond3 = "!is.na(" & txtvar3.Text.Trim.ToUpper & ")"
            End If
            If chkmiss3.Checked = True Then
                cond3 = "is.na(" & txtvar3.Text.Trim.ToUpper & ")"
            End If
            cond3 = cbxvar3.Text.Trim & cond3 & cbxvar3s.Text.Trim
            If chkand2.Checked = True Then
                cond = cond & " & " & cond3
            End If
            If chkor2.Checked = True Then
                cond = cond & " | " & cond3
            End If
        End If

        If txtvar4.Text.Trim > "" Then
            If chknmiss4.Checked = True Then
                cond4 = "!is.na(" & txtvar4.Text.Trim.ToUpper & ")"
            End If
            If chkmiss4.Checked = True Then
                cond4 = "is.na(" & txtvar4.Text.Trim.ToUpper & ")"
            End If
            cond4 = cbxvar4.Text.Trim & cond4 & cbxvar4s.Text.Trim
            If chkand3.Checked = True Then
                cond = cond & " & " & cond4
            End If
            If chkor3.Checked = True Then
                cond = cond & " | " & cond4
            End If
        End If

        ' Refresh repaints the box at once. The expression is published here even when the method
        ' is called only for preview from lblcondexpr.
        txtcond.Text = cond
        txtcond.Refresh()
        condOk = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' txtcond is emptied before the dialog closes with Cancel.
        txtcond.Text = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cond_missing_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lstvars.Items.Clear()

        ' The number of entries scanned is a0.nnv, switching to a0.nv when the current form's
        ' thisTableIndex is 1 and a current form exists.
        Dim covset As Integer = a0.nnv
        If MainFrame.curFormObj IsNot Nothing AndAlso MainFrame.curFormObj.thisTableIndex = 1 Then
            covset = a0.nv
        End If

        For i As Integer = 1 To covset
            ' Blank entries are skipped, but the first column keeps the original index i, so the
            ' numbers shown can have gaps.
            If Trim(a0.vtxt(i)) > "" Then
                ' Each nonblank entry is expected to hold at least five NUL-separated fields.
                ' Field 0 is shown as the name, field 4 as the label and field 1 as the type, and
                ' the name column (subitem 1) is what the slot buttons copy.
                Dim allvtxt() As String = Split(a0.vtxt(i), vbNullChar)
                Dim row1 As New ListViewItem(i)

                row1.SubItems.Add(allvtxt(0)) '变量名
                row1.SubItems.Add(allvtxt(4)) '变量注解
                row1.SubItems.Add(allvtxt(1)) 'type
                lstvars.Items.Add(row1)
            End If
        Next

        ' Reset so the first click on the name header sorts by column 1.
        sortvname = False

        ' Only when no condition is preloaded are all slot controls disabled. The user then starts
        ' by selecting a list row, which enables btnvar1.
        If txtcond.Text = "" Then
            btnvar1.Enabled = False
            chknmiss1.Enabled = False
            chkmiss1.Enabled = False
            txtvar1.Enabled = False
            btnvar2.Enabled = False
            chknmiss2.Enabled = False
            chkmiss2.Enabled = False
            txtvar2.Enabled = False
            btnvar3.Enabled = False
            chknmiss3.Enabled = False
            chkmiss3.Enabled = False
            txtvar3.Enabled = False
            btnvar4.Enabled = False
            chknmiss4.Enabled = False
            chkmiss4.Enabled = False
            txtvar4.Enabled = False
            chkand1.Enabled = False
            chkand2.Enabled = False
            chkand3.Enabled = False
            chkor1.Enabled = False
            chkor2.Enabled = False
            chkor3.Enabled = False
            cbxvar1.Enabled = False
            cbxvar1s.Enabled = False
            cbxvar2.Enabled = False
            cbxvar2s.Enabled = False
            cbxvar3.Enabled = False
            cbxvar3s.Enabled = False
            cbxvar4.Enabled = False
            cbxvar4s.Enabled = False
        End If
    End Sub

#Region "lstvars 相关的程序"

    ''' <summary>
    ''' Alternates header clicks on column 1 between sorting by column 1 (true afterward) and
    ''' sorting back by column 0 (false afterward).
    ''' </summary>
    Dim sortvname As Boolean

    Private Sub lstvars_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lstvars.ColumnClick
        ' Clicks on any other column header are ignored.
        If e.Column = 1 Then
            If sortvname = False Then
                Call SortMyListView(lstvars, 1, False, True, "")
                sortvname = True
            Else
                Call SortMyListView(lstvars, 0, False, True, "")
                sortvname = False
            End If
        End If
    End Sub

    Private Sub lstvars_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstvars.SelectedIndexChanged
        ' The check runs from slot 3 downward, so the button enabled is the one for the first
        ' empty slot after the filled ones. With slots 1 and 2 filled and slot 3 blank, btnvar3 is
        ' enabled. Nothing here disables a button.
        If lstvars.SelectedItems.Count > 0 Then
            If txtvar3.Text.Trim > "" Then
                btnvar4.Enabled = True
            Else
                If txtvar2.Text.Trim > "" Then
                    btnvar3.Enabled = True
                Else
                    If txtvar1.Text.Trim > "" Then
                        btnvar2.Enabled = True
                    Else
                        btnvar1.Enabled = True
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region "第一个变量"

    Private Sub btnvar1_Click(sender As System.Object, e As System.EventArgs) Handles btnvar1.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar1.Enabled = True
            ' Setting Text raises txtvar1_TextChanged, which enables this slot's check boxes,
            ' bracket combos and the slot-1 connectors.
            txtvar1.Text = lstvars.SelectedItems(0).SubItems(1).Text '得到变量名
            ' Defaults to "not missing" only when neither box is set, so an earlier choice
            ' survives a change of variable.
            If chknmiss1.Checked = False And chkmiss1.Checked = False Then
                chknmiss1.Checked = True
            End If

        End If
    End Sub

    Private Sub txtvar1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtvar1.TextChanged
        ' Everything is disabled first and then re-enabled when the text is nonblank, so clearing
        ' the box (as btnrefresh does) locks the slot's controls again.
        chknmiss1.Enabled = False
        chkmiss1.Enabled = False
        cbxvar1.Enabled = False
        cbxvar1s.Enabled = False
        chkand1.Enabled = False
        chkor1.Enabled = False
        If txtvar1.Text.Trim > "" Then
            chknmiss1.Enabled = True
            chkmiss1.Enabled = True
            cbxvar1.Enabled = True
            cbxvar1s.Enabled = True
            chkand1.Enabled = True
            chkor1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This pair acts like radio buttons. Checking one unchecks the other, but unchecking does not
    ''' re-check anything, so both can be off and the slot then contributes only its brackets.
    ''' </summary>
    Private Sub chknmiss1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chknmiss1.CheckedChanged
        If chknmiss1.Checked = True Then
            chkmiss1.Checked = False
        End If
    End Sub

    Private Sub chkmiss1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkmiss1.CheckedChanged
        If chkmiss1.Checked = True Then
            chknmiss1.Checked = False
        End If
    End Sub

#End Region

#Region "第二个变量"
    ''' <summary>
    ''' Same as slot 1: it copies the selected row's name and defaults to "not missing".
    ''' </summary>
    Private Sub btnvar2_Click(sender As System.Object, e As System.EventArgs) Handles btnvar2.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar2.Enabled = True
            txtvar2.Text = lstvars.SelectedItems(0).SubItems(1).Text '得到变量名
            If chknmiss2.Checked = False And chkmiss2.Checked = False Then
                chknmiss2.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also toggles chkand2/chkor2, the connector between slots 2 and 3.
    ''' </summary>
    Private Sub txtvar2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtvar2.TextChanged
        chknmiss2.Enabled = False
        chkmiss2.Enabled = False
        cbxvar2.Enabled = False
        cbxvar2s.Enabled = False
        chkand2.Enabled = False
        chkor2.Enabled = False
        If txtvar2.Text.Trim > "" Then
            chknmiss2.Enabled = True
            chkmiss2.Enabled = True
            cbxvar2.Enabled = True
            cbxvar2s.Enabled = True
            chkand2.Enabled = True
            chkor2.Enabled = True
        End If
    End Sub

    Private Sub chknmiss2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chknmiss2.CheckedChanged
        If chknmiss2.Checked = True Then
            chkmiss2.Checked = False
        End If
    End Sub

    Private Sub chkmiss2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkmiss2.CheckedChanged
        If chkmiss2.Checked = True Then
            chknmiss2.Checked = False
        End If
    End Sub

#End Region

#Region "第三个变量"
    Private Sub btnvar3_Click(sender As System.Object, e As System.EventArgs) Handles btnvar3.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar3.Enabled = True
            txtvar3.Text = lstvars.SelectedItems(0).SubItems(1).Text '得到变量名
            If chknmiss3.Checked = False And chkmiss3.Checked = False Then
                chknmiss3.Checked = True
            End If
        End If
    End Sub
    Private Sub txtvar3_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtvar3.TextChanged
        chknmiss3.Enabled = False
        chkmiss3.Enabled = False
        cbxvar3.Enabled = False
        cbxvar3s.Enabled = False
        chkand3.Enabled = False
        chkor3.Enabled = False
        If txtvar3.Text.Trim > "" Then
            chknmiss3.Enabled = True
            chkmiss3.Enabled = True
            cbxvar3.Enabled = True
            cbxvar3s.Enabled = True
            chkand3.Enabled = True
            chkor3.Enabled = True
        End If
    End Sub

    Private Sub chknmiss3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chknmiss3.CheckedChanged
        If chknmiss3.Checked = True Then
            chkmiss3.Checked = False
        End If
    End Sub

    Private Sub chkmiss3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkmiss3.CheckedChanged
        If chkmiss3.Checked = True Then
            chknmiss3.Checked = False
        End If
    End Sub

#End Region

#Region "第四个变量"
    Private Sub btnvar4_Click(sender As System.Object, e As System.EventArgs) Handles btnvar4.Click
        If lstvars.SelectedItems.Count >= 1 Then
            txtvar4.Enabled = True
            txtvar4.Text = lstvars.SelectedItems(0).SubItems(1).Text '得到变量名
            If chknmiss4.Checked = False And chkmiss4.Checked = False Then
                chknmiss4.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 has no following connector, so only its own check boxes and bracket combos are
    ''' toggled.
    ''' </summary>
    Private Sub txtvar4_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtvar4.TextChanged
        chknmiss4.Enabled = False
        chkmiss4.Enabled = False
        cbxvar4.Enabled = False
        cbxvar4s.Enabled = False
        If txtvar4.Text.Trim > "" Then
            chknmiss4.Enabled = True
            chkmiss4.Enabled = True
            cbxvar4.Enabled = True
            cbxvar4s.Enabled = True
        End If
    End Sub

    Private Sub chknmiss4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chknmiss4.CheckedChanged
        If chknmiss4.Checked = True Then
            chkmiss4.Checked = False
        End If
    End Sub

    Private Sub chkmiss4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkmiss4.CheckedChanged
        If chkmiss4.Checked = True Then
            chknmiss4.Checked = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Any change to the first connector, checked or not, enables btnvar2 so that a second variable
    ''' can be picked.
    ''' </summary>
    Private Sub chkand1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkand1.CheckedChanged
        If chkand1.Checked = True Then
            chkor1.Checked = False
        End If
        btnvar2.Enabled = True
    End Sub

    Private Sub chkor1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkor1.CheckedChanged
        If chkor1.Checked = True Then
            chkand1.Checked = False
        End If
        btnvar2.Enabled = True
    End Sub

    Private Sub chkand2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkand2.CheckedChanged
        If chkand2.Checked = True Then
            chkor2.Checked = False
        End If
        btnvar3.Enabled = True

        ' When OR joins slots 1 and 2 and AND is placed after slot 2, slots 1 and 2 are wrapped in
        ' brackets if both opening combos are blank, so "A | B & C" becomes "(A | B) & C". One "("
        ' and one ")" are added together, which keeps the counts in getCondExpression balanced.
        If chkor1.Checked = True Then
            If cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" Then
                cbxvar1.Text = "("
                cbxvar2s.Text = ")"
            End If
        End If
    End Sub

    Private Sub chkor2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkor2.CheckedChanged
        If chkor2.Checked = True Then
            chkand2.Checked = False
        End If
        btnvar3.Enabled = True

        ' The mirror case turns "A & B | C" into "(A & B) | C" under the same blank-combo
        ' condition.
        If chkand1.Checked = True Then
            If cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" Then
                cbxvar1.Text = "("
                cbxvar2s.Text = ")"
            End If
        End If
    End Sub

    Private Sub chkand3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkand3.CheckedChanged
        If chkand3.Checked = True Then
            chkor3.Checked = False
        End If
        btnvar4.Enabled = True

        ' Only when slots 1 to 3 are all joined by OR does an AND before slot 4 wrap the first
        ' three: "(A | B | C) & D". All three opening combos must be blank.
        If chkor1.Checked = True And chkor2.Checked = True Then
            If cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "" Then
                cbxvar1.Text = "("
                cbxvar3s.Text = ")"
            End If
        End If
    End Sub

    Private Sub chkor3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkor3.CheckedChanged
        If chkor3.Checked = True Then
            chkand3.Checked = False
        End If
        btnvar4.Enabled = True

        ' The mirror case: three AND-joined slots followed by OR give "(A & B & C) | D".
        If chkand1.Checked = True And chkand2.Checked = True Then
            If cbxvar1.Text.Trim = "" And cbxvar2.Text.Trim = "" And cbxvar3.Text.Trim = "" Then
                cbxvar1.Text = "("
                cbxvar3s.Text = ")"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the four text boxes raises their TextChanged handlers, which disable each slot's
    ''' controls. The check boxes keep their checked state, and the slot buttons stay as they were.
    ''' </summary>
    Private Sub btnrefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnrefresh.Click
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

    Private Sub lblcondexpr_Click(sender As Object, e As System.EventArgs) Handles lblcondexpr.Click
        ' Shows a preview in txtcond, with any validation messages, without closing the dialog.
        ' condOk is updated but is read only by OK.
        Call getCondExpression()

    End Sub
End Class
