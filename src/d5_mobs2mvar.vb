' Form that edits one seven-field setting record. Four list views hold variable groups, one combo
' box index is stored as the suffix field, another combo box picks a value of the single visit
' variable, and a text box names the output data. loadform fills the controls from a
' null-char-joined record in a0. btnOK reads them back into strtdvset in the same field order,
' with strtdparm holding the matching field names, then calls saveDtmg and, if that succeeds,
' MainFrame.wrtCode4theDtmgNumber. The four lists share identical mouse, focus and drag handlers
' that record the active list in MainFrame.curLstObj and bold only its label.
Option Explicit On
Imports System.Windows.Forms

Public Class d5_mobs2mvar
    ''' <summary>
    ''' Record number given to loadform; 0 opens an empty form, and btnOK passes this number to
    ''' MainFrame.wrtCode4theDtmgNumber after a successful save.
    ''' </summary>
    Public thisDtmgNumber As Integer
    Public thisTableIndex As Integer
    ''' <summary>
    ''' Filled only by btnOK, in the order id, var, visit, suffix, keep, keepvst, outdata, which is
    ''' the same order loadform reads from a0.strtdvset.
    ''' </summary>
    Public strtdvset As String '[id;var;visit], joined strings.
    ''' <summary>
    ''' Field names for strtdvset, matched position for position.
    ''' </summary>
    Public strtdparm As String '[id;var;visit;...], joined strings.
    Public sasmacLsbName As String

    ''' <summary>
    ''' Taken from field 1 of the stored title record, or empty for a new record.
    ''' </summary>
    Dim nodeTxt As String


    Private Sub me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attaches to MainFrame as an MDI child only when the form has no container parent.
        If Parent Is Nothing Then Me.MdiParent = MainFrame
        MainFrame.curFormObj = Me

    End Sub

    ''' <summary>
    ''' Resets every control to its default first, then overlays the stored values only for a
    ''' positive record number; a negative number leaves the defaults in place.
    ''' </summary>
    Sub loadform(ByVal importDtmgNumber As Integer, ByVal tbname As String, ByVal tbidx As Integer)
        thisTableIndex = tbidx
        sasmacLsbName = tbname
        MainFrame.curFormObj = Me

        thisDtmgNumber = importDtmgNumber
        lstxvar.Items.Clear()
        lstcovf.Items.Clear()
        lstcovp.Items.Clear()
        lstadj1.Items.Clear()

        txtoutdata.Text = a0.ssdname + "_tp"
        cbxnewname.SelectedIndex = 0

        If importDtmgNumber = 0 Then
            nodeTxt = ""
        ElseIf importDtmgNumber > 0 Then
            ' From here on, any statement that fails, such as indexing a record with fewer than
            ' seven fields, is skipped, and the controls keep what was set before it.
            On Error Resume Next
            Dim strtitle() As String, strvset() As String
            strtitle = Split(a0.strtdtitle(importDtmgNumber), vbNullChar)
            strvset = Split(a0.strtdvset(importDtmgNumber), vbNullChar)  '[id;var;visit], joined strings.

            txtoutdata.Text = strvset(6)
            nodeTxt = strtitle(1)

            ' Fields map to lists as 0 id to lstcovp, 1 var to lstcovf, 2 visit to lstadj1 and 4
            ' keep to lstxvar, mirroring the order btnOK writes.
            varname2ListviewItem(strvset(4), lstxvar)
            varname2ListviewItem(strvset(1), lstcovf)
            varname2ListviewItem(strvset(0), lstcovp)
            varname2ListviewItem(strvset(2), lstadj1)
            ' The suffix is restored only when it is 0 or 1; any other stored value leaves the
            ' index at 0.
            If strvset(3) = 0 Or strvset(3) = 1 Then
                cbxnewname.SelectedIndex = strvset(3)
            End If

            ' Must run before the keep text is restored, because it clears the combo and selects
            ' item 0, which would overwrite that text.
            setkeepvisit()
            If strvset(5).Trim > "" Then
                ' Example: a visit field V and keepvst 2 give the text V=2, which btnOK later
                ' splits back on the equals sign.
                cbxkeep.Text = strvset(2) + "=" + strvset(5)
            End If
        End If

    End Sub
    '=====事件
    Private Sub txtoutdata_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtoutdata.TextChanged
        ' Normalizes only text that changes while the box is unfocused, such as the names assigned
        ' in loadform, so typing is not rewritten keystroke by keystroke.
        If Not txtoutdata.Focused Then
            txtoutdata.Text = str2ssdname(fname2name(txtoutdata.Text.Trim), "D")
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Checks run in order: the conversion list, then the output name, then the visit list. The
        ' first failure shows a message and nothing is saved.
        If lstcovf.Items.Count < 1 Then MsgBox("没有要转换的变量！") : Exit Sub
        Dim strnewdata As String
        strnewdata = txtoutdata.Text.Trim
        If strnewdata = "" Then MsgBox("请输入要输出的数据文件名！") : Exit Sub
        If lstadj1.Items.Count < 1 Then MsgBox("没有指示（访问）变量！") : Exit Sub

        Dim covf As String
        Dim x As String

        covf = Trim(joinListViewVarName(lstcovf, 1, " ", False))

        x = joinListViewVarName(lstxvar, 1, " ", False)

        Dim strsetname(6) As String, strsetval(6) As String
        Dim s() As String
        '[id;var;visit], joined strings.
        strsetname(0) = "id" : strsetval(0) = joinListViewVarName(lstcovp, 1, " ", False).Trim
        strsetname(1) = "var" : strsetval(1) = covf
        ' Only the first visit item is used, taking its column 1 text.
        strsetname(2) = "visit" : strsetval(2) = lstadj1.Items(0).SubItems(1).Text.Trim
        strsetname(3) = "suffix" : strsetval(3) = cbxnewname.SelectedIndex
        strsetname(4) = "keep" : strsetval(4) = x
        strsetname(5) = "keepvst" : strsetval(5) = ""
        ' Takes the part after the equals sign when the text has exactly one. With none, the whole
        ' text is kept; with several, the part before the first one is kept. Example: V=2 stores
        ' 2, and V alone stores V.
        s = Split(cbxkeep.Text, "=")
        If UBound(s) = 1 Then
            strsetval(5) = s(1)
        Else
            strsetval(5) = s(0)
        End If

        strsetname(6) = "outdata" : strsetval(6) = strnewdata




        '[id;var;visit], joined strings.
        strtdvset = Join(strsetval, vbNullChar)
        '[id;var;visit;...], joined strings.
        strtdparm = Join(strsetname, vbNullChar)
        ' strtdvset and strtdparm are already set above when this runs. wrtCode4theDtmgNumber runs
        ' only when saveDtmg returns True.
        If saveDtmg(strnewdata) Then MainFrame.wrtCode4theDtmgNumber(thisDtmgNumber)
    End Sub
    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    Private Sub cbxkeep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxkeep.Click
        setkeepvisit()
    End Sub

    ''' <summary>
    ''' Offers each value of the visit variable as a keep choice, but only when lstadj1 holds
    ''' exactly one item. Column 0 is the key into a0.vtxt, and field 2 of that record is a
    ''' tab-separated list. With a single entry the method exits and leaves the combo untouched.
    ''' Example: values 1, 2, 3 for a variable shown as V give the items V = 1, V = 2, V = 3, with
    ''' the first one selected.
    ''' </summary>
    Sub setkeepvisit()
        If lstadj1.Items.Count <> 1 Then Exit Sub
        Dim i As Integer, a() As String, x As String
        x = lstadj1.Items(0).SubItems(0).Text

        a = Split(Split(a0.vtxt(x), vbNullChar)(2), vbTab)
        If UBound(a) = 0 Then Exit Sub
        x = lstadj1.Items(0).SubItems(1).Text.Trim
        cbxkeep.Items.Clear()

        For i = 0 To UBound(a)
            cbxkeep.Items.Add(x + " = " + a(i).Trim)
        Next
        cbxkeep.SelectedIndex = 0
    End Sub
    
    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

'=== frequently used subroutines======, you know what they do===
    Private Sub lstxvar_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstxvar.MouseUp
        ' Records this list as MainFrame's current list and bolds its label only if it is not
        ' already bold, so no new font is built on every click. A right click also opens the
        ' shared context menu.
        MainFrame.curLstObj = lstxvar
        If lblxvar.Font.Bold = False Then
            unboldlabel()
            lblxvar.Font = New Font(lblxvar.Font, FontStyle.Bold)
        End If
        If e.Button = MouseButtons.Right Then showListviewContextMenu(lstxvar)
    End Sub
    Private Sub lstxvar_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstxvar.MouseDoubleClick
        showTableListViewTheVarCode()
    End Sub
    Private Sub lstxvar_drag(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstxvar.ItemDrag
        ' Marks the drag as coming from a list view before starting it; the current selection is
        ' what gets moved.
        MainFrame.dragVarToTable = -1    '-1 means from a listview
        DoDragDrop(lstxvar.SelectedItems, DragDropEffects.Move)
    End Sub
    Private Sub lstxvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub lstxvar_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstxvar.DragDrop
        MainFrame.curLstObj = lstxvar
        Dim p As Point
        ' Drop coordinates arrive in screen space. After conversion, GetItemAt gives the item
        ' under the cursor, or Nothing when the drop lands on empty space, and either result goes
        ' to dragDropTableListView.
        p = lstxvar.PointToClient(New Point(e.X, e.Y))
        Dim ptarget As ListViewItem
        ptarget = lstxvar.GetItemAt(p.X, p.Y)
        dragDropTableListView(lstxvar, ptarget)

        If lblxvar.Font.Bold = False Then
            unboldlabel()
            lblxvar.Font = New Font(lblxvar.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub lstxvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstxvar.GotFocus
        ' Focus bolds the label unconditionally, after clearing the other three labels.
        unboldlabel()
        lblxvar.Font = New Font(lblxvar.Font, FontStyle.Bold)
        MainFrame.curLstObj = lstxvar
    End Sub

    ''' <summary>
    ''' Same handler set as lstxvar, bound to lstcovf and lblcovf.
    ''' </summary>
    Private Sub lstcovf_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovf.MouseUp
        MainFrame.curLstObj = lstcovf
        If lblcovf.Font.Bold = False Then
            unboldlabel()
            lblcovf.Font = New Font(lblcovf.Font, FontStyle.Bold)
        End If
        If e.Button = MouseButtons.Right Then showListviewContextMenu(lstcovf)
    End Sub
    Private Sub lstcovf_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovf.MouseDoubleClick
        showTableListViewTheVarCode()
    End Sub
    Private Sub lstcovf_drag(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstcovf.ItemDrag
        MainFrame.dragVarToTable = -1    '-1 means from a listview
        DoDragDrop(lstcovf.SelectedItems, DragDropEffects.Move)
    End Sub
    Private Sub lstcovf_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub lstcovf_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragDrop
        MainFrame.curLstObj = lstcovf
        Dim p As Point
        p = lstcovf.PointToClient(New Point(e.X, e.Y))
        Dim ptarget As ListViewItem
        ptarget = lstcovf.GetItemAt(p.X, p.Y)
        dragDropTableListView(lstcovf, ptarget)

        If lblcovf.Font.Bold = False Then
            unboldlabel()
            lblcovf.Font = New Font(lblcovf.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub lstcovf_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstcovf.GotFocus
        unboldlabel()
        lblcovf.Font = New Font(lblcovf.Font, FontStyle.Bold)
        MainFrame.curLstObj = lstcovf
    End Sub

    ''' <summary>
    ''' Same handler set as lstxvar, bound to lstcovp and lblcovp.
    ''' </summary>
    Private Sub lstcovp_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovp.MouseUp
        MainFrame.curLstObj = lstcovp
        If lblcovp.Font.Bold = False Then
            unboldlabel()
            lblcovp.Font = New Font(lblcovp.Font, FontStyle.Bold)
        End If
        If e.Button = MouseButtons.Right Then showListviewContextMenu(lstcovp)
    End Sub
    Private Sub lstcovp_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstcovp.MouseDoubleClick
        showTableListViewTheVarCode()
    End Sub
    Private Sub lstcovp_drag(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstcovp.ItemDrag
        MainFrame.dragVarToTable = -1    '-1 means from a listview
        DoDragDrop(lstcovp.SelectedItems, DragDropEffects.Move)
    End Sub
    Private Sub lstcovp_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovp.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub lstcovp_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovp.DragDrop
        MainFrame.curLstObj = lstcovp
        Dim p As Point
        p = lstcovp.PointToClient(New Point(e.X, e.Y))
        Dim ptarget As ListViewItem
        ptarget = lstcovp.GetItemAt(p.X, p.Y)
        dragDropTableListView(lstcovp, ptarget)

        If lblcovp.Font.Bold = False Then
            unboldlabel()
            lblcovp.Font = New Font(lblcovp.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub lstcovp_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstcovp.GotFocus
        unboldlabel()
        lblcovp.Font = New Font(lblcovp.Font, FontStyle.Bold)
        MainFrame.curLstObj = lstcovp
    End Sub

    ''' <summary>
    ''' Same handler set as lstxvar, bound to lstadj1 and lbladj1.
    ''' </summary>
    Private Sub lstadj1_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstadj1.MouseUp
        MainFrame.curLstObj = lstadj1
        If lbladj1.Font.Bold = False Then
            unboldlabel()
            lbladj1.Font = New Font(lbladj1.Font, FontStyle.Bold)
        End If
        If e.Button = MouseButtons.Right Then showListviewContextMenu(lstadj1)
    End Sub
    Private Sub lstadj1_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstadj1.MouseDoubleClick
        showTableListViewTheVarCode()
    End Sub
    Private Sub lstadj1_drag(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstadj1.ItemDrag
        MainFrame.dragVarToTable = -1    '-1 means from a listview
        DoDragDrop(lstadj1.SelectedItems, DragDropEffects.Move)
    End Sub
    Private Sub lstadj1_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstadj1.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub lstadj1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstadj1.DragDrop
        MainFrame.curLstObj = lstadj1
        Dim p As Point
        p = lstadj1.PointToClient(New Point(e.X, e.Y))
        Dim ptarget As ListViewItem
        ptarget = lstadj1.GetItemAt(p.X, p.Y)
        dragDropTableListView(lstadj1, ptarget)

        If lbladj1.Font.Bold = False Then
            unboldlabel()
            lbladj1.Font = New Font(lbladj1.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub lstadj1_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstadj1.GotFocus
        unboldlabel()
        lbladj1.Font = New Font(lbladj1.Font, FontStyle.Bold)
        MainFrame.curLstObj = lstadj1
    End Sub

    ''' <summary>
    ''' Resets all four labels to regular, so that at most one label, the active list's, is bold.
    ''' </summary>
    Sub unboldlabel()
        lblxvar.Font = New Font(lblxvar.Font, FontStyle.Regular)
        lblcovf.Font = New Font(lblcovf.Font, FontStyle.Regular)
        lblcovp.Font = New Font(lblcovp.Font, FontStyle.Regular)
        lbladj1.Font = New Font(lbladj1.Font, FontStyle.Regular)
    End Sub
End Class
