''' <summary>
''' Walks the user down the variable list in MainFrame.varvw, collecting a label for each variable
''' and, for coded variables, a label for each code value. Each variable's record is read from
''' a0.vtxt as a Chr(0)-separated string. It is split into the shared arrays f, vc (codes) and vb
''' (code labels), edited, joined back and written to the store. labelSltVidx and labelSltVcode
''' select a row and fill the form, saveinput stores what was typed, and cmdnext or Enter call
''' saveinput and then move on. entMode picks variable-label entry (0) or per-code entry (1), with
''' curcodeidx as the 1-based code being labelled, and every save appends a fixed-width line to the
''' history box.
''' </summary>
Public Class view_inputlabel


    ''' <summary>
    ''' sltcode holds the chosen code-label text ("0" for the continuous option), varid is the key
    ''' into a0.vtxt and vtxt is that key's raw record.
    ''' </summary>
    Dim sltcode, vtxt, varid As String
    ''' <summary>
    ''' f holds the split record; vc and vb are the Tab-split fields f(2) and f(5), kept
    ''' index-aligned so vb(i) labels vc(i); txthis accumulates the history text.
    ''' </summary>
    Dim f(), vc(), vb(), txthis As String
    ''' <summary>
    ''' sltvidx is the current varvw row, entMode is 0 for variable label and 1 for code labels,
    ''' curcodeidx is 1-based, and nvc records how many codes were last labelled.
    ''' </summary>
    Dim sltvidx, entMode, curcodeidx, nvc As Integer
    Private Sub view_inputlabel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txthis = ""
        curcodeidx = 0
    End Sub

    ''' <summary>
    ''' Only a row whose record text is non-blank gets its form filled; an index at or past the end
    ''' of the list closes the form instead.
    ''' </summary>
    Public Sub labelSltVidx(vidx As Integer)
        'do variable identifier label selection in MainFrame.varvw.Items---
        MainFrame.varvw.SelectedItems.Clear()
        MainFrame.varvw.Items(vidx).Selected = True
        Call MainFrame.varvw.dropVarCCode()
        If vidx < MainFrame.varvw.Items.Count Then
            entMode = 0
            varid = MainFrame.varvw.Items(vidx).SubItems(1).Text.Trim
            sltvidx = vidx
            vtxt = a0.vtxt(varid.Trim)
            ' String comparison against "" is true for any non-empty text.
            If vtxt.Trim > "" Then
                Call labelVarId(vtxt)
            End If
        Else
            Me.Close()
            MainFrame.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into code-label mode for the code at 1-based codeidx of row vidx.
    ''' </summary>
    Public Sub labelSltVcode(vidx As Integer, codeidx As Integer)
        'do variable code label selection in MainFrame.varvw.Items---
        MainFrame.varvw.SelectedItems.Clear()
        MainFrame.varvw.Items(vidx).Selected = True
        Call MainFrame.varvw.dropVarCCode()
        entMode = 1
        varid = MainFrame.varvw.Items(vidx).SubItems(1).Text.Trim
        sltvidx = vidx
        vtxt = a0.vtxt(varid.Trim)
        ' curcodeidx is always taken from the caller; saveinput advances it afterwards.
        curcodeidx = codeidx
        Call labelVarCode(vtxt, codeidx)
    End Sub

    ''' <summary>
    ''' cidx is 1-based, so cidx - 1 indexes vc and vb; e.g. cidx 2 shows the second code and
    ''' prefills its current label for editing.
    ''' </summary>
    Public Sub labelVarCode(vv As String, cidx As Integer)

        Me.rbn1.Hide()
        Me.rbn2.Hide()
        Me.rbn3.Hide()
        Me.rbn4.Hide()
        Me.rbn5.Hide()

        f = Split(vv, Chr(0))   '--vTopic/NVC/vC/Vnote/VN/vB/InStata = f(0)-f(6)--
        f(0) = f(0).ToUpper '--to upper character--
        vc = Split(f(2), Chr(9))
        vb = Split(f(5), Chr(9))

        lblslt.Hide()
        lblenter.Text = "为如下变量或取值编码输入注解：" & f(0) & " = " & vc(cidx - 1)
        txtinput.Text = vb(cidx - 1)

    End Sub

    ''' <summary>
    ''' Builds the variable-label page: offers preset code-label choices matched to the variable's
    ''' code set, preselects one that matches the stored labels, and prefills the label box.
    ''' </summary>
    Public Sub labelVarId(vv As String)
        Me.rbn1.Hide()
        Me.rbn2.Hide()
        Me.rbn3.Hide()
        Me.rbn4.Hide()
        Me.rbn5.Hide()
        Me.rbn6.Hide()
        txtcode.Hide()
        Me.cmdClear.Hide()
        rbn1.Checked = False
        rbn2.Checked = False
        rbn3.Checked = False
        rbn4.Checked = False
        rbn5.Checked = False
        rbn6.Checked = False
        sltcode = ""

        f = Split(vv, Chr(0))   '--vTopic/NVC/vC/Vnote/VN/vB/InStata = f(0)-f(6)--
        f(0) = f(0).ToUpper '--to upper character--
        vc = Split(f(2), Chr(9))
        vb = Split(f(5), Chr(9))


        ' f(1) is text compared with a number, so it is converted numerically; it holds the code
        ' count.
        If f(1) > 0 Then
            rbn6.Show()
            txtcode.Show()

            ' Sorting works on copies so the stored order in f(2) and f(5) stays untouched.
            Dim vx() As String = Split(f(2), Chr(9))
            Dim vy() As String = Split(f(5), Chr(9))
            Dim txx, txy, txz As String
            Dim ix, iy As Integer
            ' Exchange sort by string order, swapping labels along with codes so pairs stay
            ' aligned; string order puts "10" before "2".
            For ix = 0 To UBound(vx) - 1
                For iy = ix + 1 To UBound(vx)
                    If vx(iy) < vx(ix) Then
                        txx = vx(iy) : vx(iy) = vx(ix) : vx(ix) = txx
                        txx = vy(iy) : vy(iy) = vy(ix) : vy(ix) = txx
                    End If
                Next
            Next
            ' txy is the current mapping in preset format, e.g. codes 1,0 with labels yes,no give
            ' "0=no 1=yes"; iy becomes 1 once any label differs from its code, i.e. labels already
            ' exist.
            txy = Trim(vx(0)) & "=" & Trim(vy(0))
            iy = 0 : If Trim(vy(0)) <> Trim(vx(0)) Then iy = 1
            For ix = 1 To UBound(vx)
                txy = txy & " " & Trim(vx(ix)) & "=" & Trim(vy(ix))
                If Trim(vy(ix)) <> Trim(vx(ix)) Then iy = 1
            Next

            ' txz concatenates the sorted codes, e.g. "0","1" gives "01", and picks the preset set
            ' below.
            txz = Join(vx, "")

            ' The sex/gender presets apply when either the variable name or its current label is
            ' SEX or GENDER.
            If f(0) = "SEX" Or f(0) = "GENDER" Or f(4).ToUpper = "SEX" Or f(4).ToUpper = "GENDER" Then
                If txz = "01" Then
                    rbn1.Text = "0=男 1=女" : rbn1.Show()
                    rbn2.Text = "0=女 1=男" : rbn2.Show()
                    rbn3.Text = "按连续性变量处理" : rbn3.Show()
                ElseIf txz = "12" Then
                    rbn1.Text = "1=男 2=女" : rbn1.Show()
                    rbn2.Text = "1=女 2=男" : rbn2.Show()
                    rbn3.Text = "按连续性变量处理" : rbn3.Show()
                End If
            ElseIf txz = "01" Then
                rbn1.Text = "0=否 1=是" : rbn1.Show()
                rbn2.Text = "0=低 1=高" : rbn2.Show()
                rbn3.Text = "0=是 1=否" : rbn3.Show()
                rbn4.Text = "0=高 1=低" : rbn4.Show()
                rbn5.Text = "按连续性变量处理" : rbn5.Show()
            ElseIf txz = "12" Then
                rbn1.Text = "1=否 2=是" : rbn1.Show()
                rbn2.Text = "1=低 2=高" : rbn2.Show()
                rbn3.Text = "1=是 2=否" : rbn3.Show()
                rbn4.Text = "1=高 2=低" : rbn4.Show()
                rbn5.Text = "按连续性变量处理" : rbn5.Show()
            ElseIf txz = "012" Then
                rbn1.Text = "0=低 1=中 2=高" : rbn1.Show()
                rbn2.Text = "按连续性变量处理" : rbn2.Show()
            ElseIf txz = "123" Then
                rbn1.Text = "1=低 2=中 3=高" : rbn1.Show()
                rbn2.Text = "按连续性变量处理" : rbn2.Show()
            ElseIf txz = "0123" Then
                rbn1.Text = "0=Q1 1=Q2 2=Q3 3=Q4" : rbn1.Show()
                rbn3.Text = "按连续性变量处理" : rbn3.Show()
            ElseIf txz = "1234" Then
                rbn1.Text = "1=Q1 2=Q2 3=Q3 4=Q4" : rbn1.Show()
                rbn2.Text = "按连续性变量处理" : rbn2.Show()
            ElseIf txz = "01234" Then
                rbn1.Text = "0=Q1 1=Q2 2=Q3 3=Q4 4=Q5" : rbn1.Show()
                rbn2.Text = "按连续性变量处理" : rbn2.Show()
            ElseIf txz = "12345" Then
                rbn1.Text = "1=Q1 2=Q2 3=Q3 4=Q4 5=Q5" : rbn1.Show()
                rbn2.Text = "按连续性变量处理" : rbn2.Show()
            Else
                rbn1.Text = "按连续性变量处理" : rbn1.Show()
            End If

            cmdClear.Show()
            lblslt.Text = "为如下变量选择取值编码注解：" & f(0) & " (" & Replace(f(2), Chr(9), ",") & ")"
            lblslt.Show()

            ' A visible preset whose text equals the stored mapping is checked; if none matches
            ' but labels exist, the mapping goes into the custom box under rbn6.
            ix = 0 : If txy = rbn1.Text And rbn1.Visible = True Then : rbn1.Checked = True : ix = 1 : End If
            If txy = rbn2.Text And rbn2.Visible = True Then : rbn2.Checked = True : ix = 1 : End If
            If txy = rbn3.Text And rbn3.Visible = True Then : rbn3.Checked = True : ix = 1 : End If
            If txy = rbn4.Text And rbn4.Visible = True Then : rbn4.Checked = True : ix = 1 : End If
            If txy = rbn5.Text And rbn5.Visible = True Then : rbn5.Checked = True : ix = 1 : End If
            If ix = 0 And iy = 1 Then : rbn6.Checked = True : txtcode.Text = txy : End If

        ElseIf UBound(vc) > 0 Then
            rbn1.Text = "按分类型变量处理" : rbn1.Show()
        Else
            lblslt.Hide()
        End If

        lblenter.Text = "为如下变量或取值编码输入注解：" & f(0)

        ' Prefill with the existing label, else with the variable name.
        If f(4).Trim > "" Then txtinput.Text = f(4) Else txtinput.Text = f(0)

    End Sub
    ''' <summary>
    ''' Saves first; in code mode it reloads the same row at the curcodeidx saveinput advanced to,
    ''' otherwise it moves to the next row with a non-blank id, closing the form when the list runs
    ''' out.
    ''' </summary>
    Private Sub cmdnext_Click(sender As Object, e As EventArgs) Handles cmdnext.Click
        If sltvidx > MainFrame.varvw.Items.Count - 1 Then
            Me.Close()
            Exit Sub
        End If
        Call saveinput()
        If entMode = 1 Then
            Call labelSltVcode(sltvidx, curcodeidx)
        Else
            sltvidx = sltvidx + 1
            If sltvidx > MainFrame.varvw.Items.Count - 1 Then
                Me.Close()
                Exit Sub
            End If
            Dim ft As String = MainFrame.varvw.Items(sltvidx).SubItems(1).Text.Trim
            Do While ft = ""
                sltvidx = sltvidx + 1
                If sltvidx > MainFrame.varvw.Items.Count - 1 Then
                    Me.Close()
                    Exit Sub
                End If
                ft = MainFrame.varvw.Items(sltvidx).SubItems(1).Text.Trim
            Loop
            Call labelSltVidx(sltvidx)
        End If
    End Sub

    ''' <summary>
    ''' Saves the pending entry before closing, so exiting does not lose it.
    ''' </summary>
    Private Sub cmdexit_Click(sender As Object, e As EventArgs) Handles cmdexit.Click
        Call saveinput()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter repeats exactly the cmdnext step sequence.
    ''' </summary>
    Private Sub txtinput_keyEnter(sender As Object, e As KeyEventArgs) Handles txtinput.KeyUp
        If e.KeyData = Keys.Enter Then
            If sltvidx > MainFrame.varvw.Items.Count - 1 Then
                Me.Close()
                Exit Sub
            End If
            Call saveinput()
            If entMode = 1 Then
                Call labelSltVcode(sltvidx, curcodeidx)
            Else
                sltvidx = sltvidx + 1
                If sltvidx > MainFrame.varvw.Items.Count - 1 Then
                    Me.Close()
                    Exit Sub
                End If
                Dim ft As String = MainFrame.varvw.Items(sltvidx).SubItems(1).Text.Trim
                Do While ft = ""
                    sltvidx = sltvidx + 1
                    If sltvidx > MainFrame.varvw.Items.Count - 1 Then
                        Me.Close()
                        Exit Sub
                    End If
                    ft = MainFrame.varvw.Items(sltvidx).SubItems(1).Text.Trim
                Loop
                Call labelSltVidx(sltvidx)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is saved while the input box is blank.
    ''' </summary>
    Public Sub saveinput()
        If txtinput.Text.Trim <> "" Then
            ' tx is an 80-column line; Mid overlays the name at column 1 and the label at column
            ' 20 so history lines align.
            Dim tx As String = Space(80)
            If entMode = 0 Then
                f(4) = txtinput.Text.Trim
                ' Only a visible, checked button counts, and a later match overrides an earlier
                ' one.
                If rbn1.Checked = True And rbn1.Visible = True Then sltcode = rbn1.Text.Trim
                If rbn2.Checked = True And rbn2.Visible = True Then sltcode = rbn2.Text.Trim
                If rbn3.Checked = True And rbn3.Visible = True Then sltcode = rbn3.Text.Trim
                If rbn4.Checked = True And rbn4.Visible = True Then sltcode = rbn4.Text.Trim
                If rbn5.Checked = True And rbn5.Visible = True Then sltcode = rbn5.Text.Trim
                If rbn6.Checked = True And rbn6.Visible = True Then sltcode = txtcode.Text.Trim

                If sltcode = "按连续性变量处理" Then sltcode = "0"

                ' With no codes yet, rbn1 is the categorical option, so checking it sets the count
                ' to the number of values, e.g. "1<Tab>2<Tab>3" gives 3, shown in column 4.
                If f(1) = 0 Then
                    If rbn1.Checked Then
                        f(1) = UBound(Split(f(2), Chr(9))) + 1
                        MainFrame.varvw.Items(sltvidx).SubItems(4).Text = f(1)
                    End If

                    a0.vtxt(varid) = Join(f, Chr(0))

                    Mid(tx, 1, Len(f(0))) = f(0)
                    Mid(tx, 20, Len(f(4))) = f(4)
                    txthis = txthis & vbCrLf & tx
                    txthistory.Text = txthis
                    nvc = 0

                ElseIf sltcode = "0" Then
                    f(1) = "0" : a0.vtxt(varid) = Join(f, Chr(0))

                    Mid(tx, 1, Len(f(0))) = f(0)
                    Mid(tx, 20, Len(f(4))) = f(4)
                    txthis = txthis & vbCrLf & tx
                    txthistory.Text = txthis
                    nvc = 0

                    MainFrame.varvw.Items(allsubs.MatchVarName2VarvwIndex(f(0))).subitems(4).text = "0"

                ElseIf sltcode > "" Then
                    ' Normalising spaces turns "0 = no  1 = yes" into "0=no 1=yes", so each pair
                    ' starts with "code=".
                    sltcode = Trim(StrmultipleSpace2oneSpace(sltcode))
                    sltcode = sltcode.Replace(" =", "=")
                    sltcode = sltcode.Replace("= ", "=")

                    ' The record is reloaded from the store, so the typed label is reapplied to
                    ' f(4) below.
                    f = Split(a0.vtxt(varid), Chr(0))   '--vTopic/NVC/vC/Vnote/VN/vB/InStata = f(0)-f(6)--
                    f(0) = f(0).ToUpper '--to upper character--
                    vc = Split(f(2), Chr(9))
                    vb = Split(f(5), Chr(9))
                    Dim p1(UBound(vc)), i1, p2 As Integer

                    For i1 = 0 To UBound(vc)
                        ' The leading space keeps "1=" from matching inside "11="; the result is
                        ' the position of the code within sltcode, found case-insensitively, or 0
                        ' if absent.
                        p1(i1) = InStr(1, " " & sltcode, " " & vc(i1).Trim & "=", CompareMethod.Text)
                    Next

                    ' p2 is the nearest later pair start, or the end plus one. For "0=no 1=yes"
                    ' code 0 spans 1 to 6 and yields "no " after dropping "0=", and code 1 yields
                    ' "yes". Codes not found keep their own value as label.
                    For i1 = 0 To UBound(vc)
                        p2 = Len(sltcode) + 1
                        For j1 = 0 To UBound(vc)
                            If p1(j1) > p1(i1) And p1(j1) < p2 Then p2 = p1(j1)
                        Next
                        If p1(i1) > 0 Then
                            vb(i1) = Mid(Mid(sltcode, p1(i1), p2 - p1(i1)), Len(vc(i1)) + 2)
                        Else
                            vb(i1) = vc(i1)
                        End If
                        ' f(2) and f(5) are rebuilt Tab-joined in code order.
                        If i1 > 0 Then
                            f(2) = f(2) & Chr(9) & vc(i1)
                            f(5) = f(5) & Chr(9) & vb(i1)
                        Else
                            f(2) = vc(i1)
                            f(5) = vb(i1)
                        End If
                    Next


                    f(4) = txtinput.Text.Trim
                    a0.vtxt(varid) = Join(f, Chr(0))

                    Mid(tx, 1, Len(f(0))) = f(0)
                    Mid(tx, 20, Len(f(4))) = f(4)
                    txthis = txthis & vbCrLf & tx

                    ' One indented history line per code, with the code at column 5 and its label
                    ' at column 25.
                    For jx = 0 To UBound(vb)
                        tx = Space(80)
                        Mid(tx, 5, Len(vc(jx))) = vc(jx)
                        Mid(tx, 25, Len(vb(jx))) = vb(jx)
                        txthis = txthis & vbCrLf & tx
                    Next
                    txthistory.Text = txthis
                    nvc = UBound(vc) + 1
                    MainFrame.varvw.showVarCCode()

                ElseIf f(1) > 0 Then
                    a0.vtxt(varid) = Join(f, Chr(0))

                    Mid(tx, 1, Len(f(0))) = f(0)
                    Mid(tx, 20, Len(f(4))) = f(4)
                    txthis = txthis & vbCrLf & tx
                    txthistory.Text = txthis
                    curcodeidx = 1
                    entMode = 1
                End If

                ' Column 3 of the row shows the variable label.
                If sltvidx <= MainFrame.varvw.Items.Count - 1 Then
                    MainFrame.varvw.Items(sltvidx).SubItems(3).Text = f(4)
                End If

            Else
                ' In code mode the typed label replaces the label of code curcodeidx; reaching the
                ' code count returns to variable mode, otherwise the index advances.
                vb(curcodeidx - 1) = txtinput.Text.Trim
                f(5) = Join(vb, Chr(9))
                a0.vtxt(varid) = Join(f, Chr(0))

                tx = Space(80)
                Mid(tx, 5, Len(vc(curcodeidx - 1))) = vc(curcodeidx - 1)
                Mid(tx, 25, Len(vb(curcodeidx - 1))) = vb(curcodeidx - 1)
                txthis = txthis & vbCrLf & tx
                txthistory.Text = txthis
                If curcodeidx = f(1) Then
                    entMode = 0
                    nvc = UBound(vb) + 1
                    MainFrame.varvw.showVarCCode()
                Else
                    curcodeidx = curcodeidx + 1
                    entMode = 1
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Unchecking the other five keeps one choice at a time, and sltcode follows it, with the
    ''' continuous option stored as "0".
    ''' </summary>
    Private Sub rbn1_CheckedChanged(sender As Object, e As EventArgs) Handles rbn1.CheckedChanged
        If rbn1.Checked = True Then
            rbn2.Checked = False
            rbn3.Checked = False
            rbn4.Checked = False
            rbn5.Checked = False
            rbn6.Checked = False
            sltcode = rbn1.Text.Trim
            If sltcode = "按连续性变量处理" Then sltcode = "0"
        End If
    End Sub

    Private Sub rbn2_CheckedChanged(sender As Object, e As EventArgs) Handles rbn2.CheckedChanged
        If rbn2.Checked = True Then
            rbn1.Checked = False
            rbn3.Checked = False
            rbn4.Checked = False
            rbn5.Checked = False
            rbn6.Checked = False
            sltcode = rbn2.Text.Trim
            If sltcode = "按连续性变量处理" Then sltcode = "0"
        End If
    End Sub

    Private Sub rbn3_CheckedChanged(sender As Object, e As EventArgs) Handles rbn3.CheckedChanged
        If rbn3.Checked = True Then
            rbn1.Checked = False
            rbn2.Checked = False
            rbn4.Checked = False
            rbn5.Checked = False
            rbn6.Checked = False
            sltcode = rbn3.Text.Trim
            If sltcode = "按连续性变量处理" Then sltcode = "0"
        End If
    End Sub

    Private Sub rbn4_CheckedChanged(sender As Object, e As EventArgs) Handles rbn4.CheckedChanged
        If rbn4.Checked = True Then
            rbn1.Checked = False
            rbn2.Checked = False
            rbn3.Checked = False
            rbn5.Checked = False
            rbn6.Checked = False
            sltcode = rbn4.Text.Trim
            If sltcode = "按连续性变量处理" Then sltcode = "0"
        End If
    End Sub

    Private Sub rbn5_CheckedChanged(sender As Object, e As EventArgs) Handles rbn5.CheckedChanged
        If rbn5.Checked = True Then
            rbn1.Checked = False
            rbn2.Checked = False
            rbn3.Checked = False
            rbn4.Checked = False
            rbn6.Checked = False
            sltcode = rbn5.Text.Trim
            If sltcode = "按连续性变量处理" Then sltcode = "0"
        End If
    End Sub

    ''' <summary>
    ''' The custom text is read when rbn6 is checked; saveinput reads txtcode again at save time.
    ''' </summary>
    Private Sub rbn6_CheckedChanged(sender As Object, e As EventArgs) Handles rbn6.CheckedChanged
        If rbn6.Checked = True Then
            rbn1.Checked = False
            rbn2.Checked = False
            rbn3.Checked = False
            rbn4.Checked = False
            rbn5.Checked = False
            sltcode = txtcode.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Clears every choice so saveinput falls through to the plain-label or per-code path.
    ''' </summary>
    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        rbn1.Checked = False
        rbn2.Checked = False
        rbn3.Checked = False
        rbn4.Checked = False
        rbn5.Checked = False
        rbn6.Checked = False
        sltcode = ""
    End Sub

    ''' <summary>
    ''' Double quotes, single quotes and colons become spaces, and tabs are removed because Tab
    ''' separates the code labels stored in f(5).
    ''' </summary>
    Private Sub txtinput_TextChanged(sender As Object, e As EventArgs) Handles txtinput.TextChanged
        txtinput.Text = Replace(txtinput.Text.ToString, Chr(34), " ")      ' --remove character CHR(34)--
        txtinput.Text = Replace(txtinput.Text.ToString, Chr(39), " ")      ' --remove character CHR(39)--
        txtinput.Text = Replace(txtinput.Text.ToString, ":", " ")      ' --remove character ":"--
        txtinput.Text = Replace(txtinput.Text.ToString, Chr(9), "")      ' --remove character CHR(9)--
    End Sub

    ''' <summary>
    ''' Help is looked up by this form's name.
    ''' </summary>
    Private Sub btnaboutme_Click(sender As Object, e As EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub
End Class
