''' <summary>
''' Lets the user choose several variables, give each a new variable name and an indicator value,
''' mark other variables to keep, and name an output dataset and a new indicator variable. loadform
''' fills lstvars from a0.vtxt and, for a positive importDtmgNumber, restores earlier settings into
''' the rows. Right-clicks find the column under the cursor with getcolumn and edit the selected
''' rows through setaction and setitemvalue. btnOK_Click checks the rows with chkLvwCols, gathers
''' them with gettpvars, and joins parameter names and values into strtdparm and strtdvset as
''' parallel Chr(0)-separated strings before saveDtmg and MainFrame.wrtCode4theDtmgNumber.
''' </summary>
Public Class d4_mvar2mobs
    Public thisDtmgNumber, thisTableIndex As Integer
    Public strtdvset, strtdparm, sasmacLsbName As String
    ''' <summary>
    ''' allvarStr wraps each loaded name in asterisks, so searching for *NAME* matches whole names
    ''' only; tpvar, newvar, newidx and keepvar are space-separated lists rebuilt by gettpvars.
    ''' </summary>
    Private allvarStr, nodeTxt, tpvar, newvar, newidx, keepvar As String
    Private curtpobj As Object
    ''' <summary>
    ''' True after the name column was sorted, so the next click on it sorts back by the number
    ''' column.
    ''' </summary>
    Private sortvname As Boolean = False
    Private Sub me_resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim tmp As Integer = Me.Height - lstvars.Location.Y
        ' The list only grows to fill the form when more than 452 pixels remain below its top;
        ' otherwise it keeps its height.
        If tmp > 452 Then lstvars.Height = tmp
        lstvars.Refresh()
    End Sub

    Private Sub d4_mv2mr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Parent Is Nothing Then Me.MdiParent = MainFrame
        MainFrame.curFormObj = Me
    End Sub
    Public Sub loadform(ByVal importDtmgNumber As Integer, ByVal tbname As String, ByVal tbidx As Integer)
        thisTableIndex = tbidx
        sasmacLsbName = tbname
        MainFrame.curFormObj = Me
        thisDtmgNumber = importDtmgNumber
        lstvars.Items.Clear()
        allvarStr = ""
        Dim nvar As Integer = 0
        For i = 1 To a0.nnv
            If Trim(a0.vtxt(i)) > "" Then
                ' Each entry is split on Chr(0); fields 0, 4 and 1 fill the name column and the
                ' next two, so an entry needs at least five fields.
                Dim vtmp() As String = Split(a0.vtxt(i), Chr(0))
                nvar += 1
                allvarStr &= "*" & vtmp(0) & "*"
                Dim lvItem As ListViewItem
                ' The row text is the 1-based entry position, which column-0 sorting uses to
                ' restore the loaded order.
                lvItem = New ListViewItem(CStr(i))
                lvItem.SubItems.Add(vtmp(0))
                lvItem.SubItems.Add(vtmp(4))
                lvItem.SubItems.Add(vtmp(1))
                ' Three blank cells: keep flag (column 4), new name (column 5) and indicator value
                ' (column 6).
                lvItem.SubItems.Add(" ")
                lvItem.SubItems.Add(" ")
                lvItem.SubItems.Add(" ")
                lstvars.Items.Add(lvItem)
            End If
        Next
        allvarStr &= "*"
        txtoutdata.Text = a0.ssdname & "_tp"
        ' NEW.VIDX is proposed only when no loaded variable already has that name.
        If InStr(1, allvarStr, "*NEW.VIDX*") <= 0 Then
            txtnewvidx.Text = "NEW.VIDX"
        End If
        nodeTxt = ""
        chkdelmissing.Checked = True

        If importDtmgNumber > 0 Then
            ' From here a failing statement is skipped and the next one runs.
            On Error Resume Next
            Dim titleParts() As String = Split(a0.strtdtitle(importDtmgNumber), Chr(0))
            Dim strtdvset() As String = Split(a0.strtdvset(importDtmgNumber), Chr(0))

            ' Saved settings must have exactly seven fields, in the order btnOK_Click writes them:
            ' var, newvar, newvidx, vidx, keep, delmiss, outdata.
            If UBound(strtdvset) <> 6 Then Return
            txtnewvidx.Text = strtdvset(2)
            ' Only "F" unticks the box; any other value keeps it ticked.
            If strtdvset(5) = "F" Then
                chkdelmissing.Checked = False
            Else
                chkdelmissing.Checked = True
            End If
            txtoutdata.Text = strtdvset(6)
            nodeTxt = titleParts(1)
            'read v2tr
            Dim tmpvar() As String = Split(strtdvset(0), " ") 'oldvar
            Dim tmpnvar() As String = Split(strtdvset(1), " ") 'newvar
            Dim tmpvidx() As String = Split(strtdvset(3), " ") 'vidx
            Dim tmpvkeep() As String = Split(strtdvset(4), " ") 'vkeep
            Dim k As Integer = UBound(tmpvar)
            ' The old-name, new-name and index lists must be the same length; if not, loading
            ' stops with the output name and checkbox already restored but no rows filled.
            If k <> UBound(tmpnvar) Or k <> UBound(tmpvidx) Then Return
            Dim varIdx As Integer = -1
            Dim tmpvar0 As String = ""
            Dim j As Integer
            For j = 0 To k
                Dim dsname As String = tmpvar(j)
                ' Looks the saved name up in column 1; a negative result is treated as not found.
                varIdx = str2LvwIndex(dsname, lstvars, 1)
                If varIdx >= 0 Then
                    lstvars.Items(varIdx).SubItems(4).Text = " "
                    lstvars.Items(varIdx).SubItems(5).Text = tmpnvar(j)
                    lstvars.Items(varIdx).SubItems(6).Text = tmpvidx(j)
                Else
                    ' Missing names are collected for the message; saved "X1 X2 X3" with X2 gone
                    ' gives " X2".
                    tmpvar0 &= " " & tmpvar(j)
                End If
            Next
            For j = 0 To UBound(tmpvkeep)
                Dim dsname As String = tmpvkeep(j)
                ' Splitting an empty keep list yields one empty element, which is skipped here.
                If dsname = "" Then Continue For
                varIdx = str2LvwIndex(dsname, lstvars, 1)
                If varIdx >= 0 Then
                    lstvars.Items(varIdx).SubItems(4).Text = "Y"
                    lstvars.Items(varIdx).SubItems(5).Text = " "
                    lstvars.Items(varIdx).SubItems(6).Text = " "
                Else
                    tmpvar0 &= " " & tmpvkeep(j)
                End If
            Next
            If tmpvar0 > "" Then
                MsgBox("如下变量已不存在： " & tmpvar0)
            End If
        End If
    End Sub

    Private Sub txtnewvidx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnewvidx.TextChanged
        ' Normalizes only when the text was set while the box lacks focus, not while the user
        ' types.
        If txtnewvidx.Focused Then Return
        If txtnewvidx.Text.Trim = "" Then Return
        Dim tmpvar As String = str2varname(txtnewvidx.Text.Trim, 25, "V", True)
        txtnewvidx.Text = tmpvar
        ' Case-insensitive whole-name check; clearing the text re-enters this handler, which stops
        ' at the blank check.
        If InStr(1, allvarStr, "*" & tmpvar & "*", CompareMethod.Text) > 0 Then
            MsgBox("变量已存在，请更换变量名！")
            txtnewvidx.Text = ""
        End If
    End Sub

    Private Sub txtoutdata_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtoutdata.TextChanged
        If txtoutdata.Focused Then Return
        If txtoutdata.Text.Trim = "" Then Return
        ' Same focus rule as above; the typed name is reduced by fname2name and then passed
        ' through str2ssdname.
        txtoutdata.Text = str2ssdname(fname2name(txtoutdata.Text.Trim), "D")
    End Sub
    Private Sub gettpvars()
        Dim tmpstr, tmpnstr, tmpidxstr, tmpkstr As String
        tmpstr = "" : tmpnstr = "" : tmpidxstr = ""
        tpvar = "" : newvar = "" : newidx = "" : keepvar = ""
        Dim i As Integer
        For i = 0 To lstvars.Items.Count - 1
            tmpstr = lstvars.Items(i).SubItems(1).Text.Trim
            tmpnstr = lstvars.Items(i).SubItems(5).Text.Trim
            tmpidxstr = lstvars.Items(i).SubItems(6).Text.Trim
            tmpkstr = lstvars.Items(i).SubItems(4).Text.Trim
            ' Trimmed blanks become "", so only rows with a new name join the three parallel
            ' lists.
            If tmpnstr > " " Then
                If tpvar = "" Then
                    tpvar = tmpstr : newvar = tmpnstr : newidx = tmpidxstr
                Else
                    ' Rows A(new Y, value 1), B(new Y, value 2) give tpvar "A B", newvar "Y Y",
                    ' newidx "1 2"; a row marked keep is listed in keepvar as well, even if it has
                    ' a new name.
                    tpvar &= " " & tmpstr : newvar &= " " & tmpnstr : newidx &= " " & tmpidxstr
                End If
            End If
            If tmpkstr = "Y" Then
                If keepvar = "" Then
                    keepvar = tmpstr
                Else
                    keepvar &= " " & tmpstr
                End If
            End If
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tmpoutdata As String = txtoutdata.Text.Trim
        Dim tmpnewvidx As String = txtnewvidx.Text.Trim
        If tmpoutdata = "" Then
            MsgBox("请输入要输出的数据文件名！")
            Return
        ElseIf tmpnewvidx = "" Then
            MsgBox("请输入要输出的新指示变量名！")
            Return
        Else
            ' chkLvwCols gives the count of fully filled rows, or -1 when a row has only one of
            ' new name and value.
            Dim k As Integer = chkLvwCols()
            If k = -1 Then
                MsgBox("要转换的变量、新变量名、指示变量取值不匹配！")
                Return
            ElseIf k < 2 Then
                MsgBox("要转换的变量数<2, 不需要转换！")
                Return
            End If
        End If
        gettpvars()
        ' Index i of vList names value i of vlist0; loadform reads the values back by these
        ' positions.
        Dim vList(6), vlist0(6) As String
        vList(0) = "var" : vlist0(0) = tpvar
        vList(1) = "newvar" : vlist0(1) = newvar
        vList(2) = "newvidx" : vlist0(2) = tmpnewvidx
        vList(3) = "vidx" : vlist0(3) = newidx
        vList(4) = "keep" : vlist0(4) = keepvar
        vList(5) = "delmiss"
        If chkdelmissing.Checked Then
            vlist0(5) = "T"
        Else
            vlist0(5) = "F"
        End If
        vList(6) = "outdata" : vlist0(6) = tmpoutdata
        strtdvset = Join(vlist0, Chr(0))
        strtdparm = Join(vList, Chr(0))
        ' Code is written only when saveDtmg returns True.
        If saveDtmg(tmpoutdata) Then
            MainFrame.wrtCode4theDtmgNumber(thisDtmgNumber)
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnaboutme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub

    Private Sub lstvars_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstvars.ColumnClick
        ' Column 1 alternates between sorting by name and by the original number column; columns 0
        ' and 3 do not sort.
        If e.Column = 1 Then
            If Not sortvname Then
                SortMyListView(Me.lstvars, 1, False, True, "")
                sortvname = True
            Else
                SortMyListView(Me.lstvars, 0, False, True, "")
                sortvname = False
            End If
        ElseIf e.Column = 2 Then
            SortMyListView(Me.lstvars, 2, False, True, "")
        ElseIf e.Column = 4 Then
            SortMyListView(Me.lstvars, 4, False, True, "")
        ElseIf e.Column = 5 Then
            SortMyListView(Me.lstvars, 5, False, True, "")
        ElseIf e.Column = 6 Then
            SortMyListView(Me.lstvars, 6, False, True, "")
        End If
    End Sub
    ''' <summary>
    ''' Adds column widths starting with columns 0 and 1; with widths 40, 80, 60, x=130 reaches 120
    ''' then 180 and returns 2, x=30 returns 1, and only x past the total width gives -1.
    ''' </summary>
    Private Function getcolumn(ByVal theX As Integer)
        Dim tmpCol As Integer = -1
        Dim i, k As Integer
        k = 0
        k = lstvars.Columns(0).Width
        For i = 1 To lstvars.Columns.Count - 1
            k += lstvars.Columns(i).Width
            If theX < k Then
                tmpCol = i
                Exit For
            End If
        Next
        Return tmpCol
    End Function
    Private Sub lstvars_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstvars.MouseUp
        If lstvars.SelectedItems.Count < 1 Then Return
        MainFrame.curLstObj = lstvars
        ' Only a right-click edits, and only the column under the cursor.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim k As Object = getcolumn(e.X)
            setaction(k)
        End If
    End Sub

    Private Sub lstvars_dClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstvars.MouseDoubleClick
        If lstvars.SelectedItems.Count < 1 Then Return
        MainFrame.curLstObj = lstvars
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim k As Object = getcolumn(e.X)
            setaction(k)
        End If
    End Sub
    Private Sub setaction(ByVal theCol As Integer)
        Dim tmptstr As String
        On Error Resume Next
        ' Yes sets the keep flag; No or Cancel clears it.
        If theCol = 4 Then
            If MsgBox("保留所选择的变量在新数据中?", MsgBoxStyle.YesNoCancel, "是否保留所选变量") = MsgBoxResult.Yes Then
                setitemvalue("Y", 4)
            Else
                setitemvalue(" ", 4)
            End If
        ElseIf theCol = 5 Then
            ' A cancelled input box returns "", which clears the cells.
            tmptstr = InputBox("转换成新变量名", "变量名").ToUpper.Trim
            setitemvalue(tmptstr, 5)
        ElseIf theCol = 6 Then
            tmptstr = InputBox("输入新数据中指示变量取值", "指示变量取值").Trim
            setitemvalue(tmptstr, 6)
        End If
    End Sub
    Private Sub setitemvalue(ByVal theV As String, ByVal theC As Integer)
        If lstvars.SelectedItems.Count < 1 Then Return

        Dim tmpstr() As String = Split(theV, ":")
        ' "a:b" with numbers and several selected rows fills a repeating sequence; "1:3" over five
        ' rows gives 1, 2, 3, 1, 2.
        If UBound(tmpstr) > 0 And IsNumeric(tmpstr(0)) AndAlso (IsNumeric(tmpstr(1)) And lstvars.SelectedItems.Count > 1) Then
            Dim tmpst As Double = CDbl(tmpstr(0)) - 1
            Dim i As Integer
            For i = 1 To lstvars.SelectedItems.Count
                ' Once the value reaches the upper bound it restarts at the lower bound before
                ' incrementing.
                If tmpst >= CDbl(tmpstr(1)) Then
                    tmpst = CDbl(tmpstr(0)) - 1
                End If
                tmpst += 1
                lstvars.SelectedItems.Item(i - 1).SubItems(theC).Text = CStr(tmpst)
            Next
            lstvars.Refresh()
            Return
        End If
        Dim i0 As Integer
        ' Any other input is copied unchanged into every selected row.
        For i0 = 1 To lstvars.SelectedItems.Count
            lstvars.SelectedItems.Item(i0 - 1).SubItems(theC).Text = theV
        Next
        lstvars.Refresh()
    End Sub

    Function chkLvwCols() As Integer
        Dim i, j As Integer
        j = 0
        For i = 0 To lstvars.Items.Count - 1
            ' Both cells filled counts the row; exactly one filled makes the whole check fail with
            ' -1.
            If lstvars.Items(i).SubItems(5).Text.Trim > "" And lstvars.Items(i).SubItems(6).Text.Trim > "" Then
                j += 1
            ElseIf lstvars.Items(i).SubItems(5).Text.Trim > "" Or lstvars.Items(i).SubItems(6).Text.Trim > "" Then
                Return -1
            End If
        Next
        Return j
    End Function
End Class
