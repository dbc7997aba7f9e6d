' Handlers that edit the variable list in MainFrame.curLstObj, which every routine here reads as
' the current list. Menu and prompt handlers write into sub-item 4 of the selected rows, and a
' family choice also sets sub-item 5. The paste routine turns clipboard text into variable ids
' checked against a0.nnv, reads their fields from a0.vtxt, and appends rows whose ids are not
' already listed, with extra columns chosen by lstidx. varname2ListviewItem rebuilds another list
' view from a name string by copying columns of MainFrame.varvw. Most routines run under On Error
' Resume Next, so a failing step is skipped and the next one runs.
Partial Module allsubs

    ''' <summary>
    ''' Menu click handler: the clicked item's trimmed text becomes sub-item 4 of the first selected
    ''' row, and sub-item 5 gets the matching link; clicking " Poisson " stores "Poisson" and "log".
    ''' Any text outside the seven listed families clears the link.
    ''' </summary>
    Private Sub changeTiesMethod(sender As Object, e As EventArgs)
        On Error Resume Next
        Dim tsms As ToolStripMenuItem = sender
        MainFrame.curLstObj.SelectedItems(0).SubItems(4).Text = Trim(tsms.Text)
        Select Case Trim(tsms.Text).ToUpper
            Case "GAUSSIAN"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "identity"
            Case "BINOMIAL"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "logit"
            Case "ORDINAL"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "logit"
            Case "MULTINOMIAL"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "logit"
            Case "POISSON"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "log"
            Case "GAMMA"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "log"
            Case "NEGBIN"
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = "log"
            Case Else
                MainFrame.curLstObj.SelectedItems(0).SubItems(5).Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Prompts once and writes the answer into sub-item 4 of every selected row. The prompt and its
    ''' default depend on the header text of column 4. logittype is read only when exactly one row
    ''' is selected, and it decides whether the default is empty or a preset, so a row already
    ''' holding S is offered an empty default.
    ''' </summary>
    Public Sub changeDegreeFreedom(sender As Object, e As EventArgs)
        On Error Resume Next
        Dim fld2chg$ = Trim(MainFrame.curLstObj.Columns(4).text)
        Dim logittype$ = ""
        If MainFrame.curLstObj.SelectedItems.count = 1 And _
        MainFrame.curLstObj.SelectedItems(0).SubItems.Count >= 5 Then
            logittype = Trim(MainFrame.curLstObj.SelectedItems(0).SubItems(4).Text.ToUpper)
        End If
        Dim newds$ = ""
        If fld2chg.ToUpper = "自由度" Then
            newds = InputBox("修改自变量的自由度(如用GCV方法，输入0或.)", "自由度", 4).Trim
            ' Empty, non-numeric and zero answers all end up as "."; typing 4 keeps 4, while 0 or
            ' abc becomes ".".
            If newds = "" Then
                newds = "."
            End If
            If Not IsNumeric(newds) Then
                newds = "."
            End If
            If CDbl(newds) = 0 Then
                newds = "."
            End If
        ElseIf fld2chg.ToUpper = "选择" Then
            If logittype = "S" Then
                newds = InputBox("输入 S 表示选择, 置空表示不选:", "修改 " & fld2chg, "").Trim
            Else
                newds = InputBox("输入 S 表示选择, 置空表示不选:", "修改 " & fld2chg, "S").Trim
            End If
        ElseIf fld2chg.ToUpper = "曲线拟合" Then
            If logittype = "S" Then
                newds = InputBox("输入 S 表示选择曲线拟合, 置空表示不选:", "修改 " & fld2chg, "").Trim
            Else
                newds = InputBox("输入 S 表示选择曲线拟合, 置空表示不选:", "修改 " & fld2chg, "S").Trim
            End If
        ElseIf fld2chg.ToUpper = "等分组" Then
            ' Any non-empty current value counts, so only a blank row is offered the default of 3.
            If logittype > "" Then
                newds = InputBox("输入 2-5 之间的数字 表示分组数, 置空表示不分组:", "修改 " & fld2chg, "").Trim
            Else
                newds = InputBox("输入 2-5 之间的数字 表示分组数, 置空表示不分组:", "修改 " & fld2chg, "3").Trim
            End If
        Else
            newds = InputBox("输入: ", "修改 " & fld2chg, "").Trim
        End If
        ' Rows with fewer than five sub-items get the answer appended, which places it at index 4
        ' only when the row has exactly four.
        For ii = 0 To MainFrame.curLstObj.SelectedItems.count - 1
            If MainFrame.curLstObj.SelectedItems(ii).SubItems.Count < 5 Then
                MainFrame.curLstObj.SelectedItems(ii).SubItems.Add(newds)
            Else
                MainFrame.curLstObj.SelectedItems(ii).SubItems(4).Text = newds
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds variables from clipboard text given as names or numeric ids, separated by spaces or
    ''' commas. The user confirms once: before parsing when the first token is a name, after parsing
    ''' when it is a number, so the resolved labels can be shown.
    ''' </summary>
    Public Sub pasteAllLstItem1(ByVal lstidx As Integer)
        On Error Resume Next
        Dim tmps$ = Clipboard.GetText(TextDataFormat.Text)
        tmps = tmps.Replace(",", " ") '逗号修改为空格
        Dim vars$() = Split(tmps, " ")
        If Not IsNumeric(vars(0)) Then
            If MsgBox(tmps, MsgBoxStyle.YesNo, "你要添加下列变量吗？") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        tmps = ""
        Dim ivar%
        Dim vidxs$ = ""
        For ii = 0 To UBound(vars)
            vars(ii) = Trim(vars(ii))
            If vars(ii) > "" Then
                If Not IsNumeric(vars(ii)) Then
                    ivar = varname2varid(vars(ii)) '变量名转换成变量号
                Else
                    ivar = CInt(vars(ii))
                End If
                ' Ids outside 1 to a0.nnv, including names varname2varid cannot resolve to a
                ' positive id, are dropped here.
                If ivar > 0 And (ivar <= a0.nnv) Then
                    ' Each a0.vtxt entry holds fields joined by vbNullChar. Field 0 serves as the
                    ' name and field 4 as the label, with the name used when the label is blank.
                    Dim varidName$() = Split(a0.vtxt(ivar), vbNullChar)
                    If varidName(4).Trim = "" Then varidName(4) = varidName(0)
                    If tmps = "" Then
                        tmps = varidName(4)
                        vidxs = ivar
                    Else
                        tmps = tmps & ", " & varidName(4)
                        vidxs = vidxs & " " & ivar
                    End If
                End If
            End If
        Next

        If IsNumeric(vars(0)) And tmps > "" Then
            If MsgBox(tmps, MsgBoxStyle.YesNo, "你要添加下列变量吗？") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Wrapping the joined list in * lets the InStr test match whole ids: in *3*12*, *12* is
        ' found but *1* is not.
        Dim allvidx$ = "*" & joinListViewVarName(MainFrame.curLstObj, 0, "*", False) & "*" '列表现有变量
        If vidxs = "" Then Exit Sub
        Dim ivArgs$() = Split(vidxs, " ")
        For ii = 0 To UBound(ivArgs)
            ivar = CInt(ivArgs(ii))
            If InStr(allvidx, "*" & CStr(ivar) & "*", CompareMethod.Text) <= 0 Then
                Dim varidName$() = Split(a0.vtxt(ivar), vbNullChar)
                Dim item2sitm As New ListViewItem(CStr(ivar))
                item2sitm.SubItems.Add(varidName(0))
                If varidName(4).Trim = "" Then varidName(4) = varidName(0)
                item2sitm.SubItems.Add(varidName(4))
                item2sitm.SubItems.Add(varidName(1).ToString)
                varidName(1) = varidName(1).Trim
                '只需要输入 事件变量 结局变量->自变量
                If lstidx = 1 Then
                    If varidName(1) <> "2" Then '情况1 gaussian 2
                        item2sitm.SubItems.Add("Gaussian")
                        item2sitm.SubItems.Add("Identity")
                    Else
                        item2sitm.SubItems.Add("Binomial")
                        item2sitm.SubItems.Add("Logit")
                    End If
                ElseIf lstidx = 2 Then
                    item2sitm.SubItems.Add("Breslow")
                ElseIf lstidx = 3 Then
                    item2sitm.SubItems.Add("0")
                End If
                MainFrame.curLstObj.Items.Add(item2sitm)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places vchg_yvar at the top right of the primary screen's working area by setting its left
    ''' edge to the area width minus the form width.
    ''' </summary>
    Public Sub changeyfunction()
        vchg_yvar.Show()
        vchg_yvar.SetDesktopLocation(Screen.PrimaryScreen.WorkingArea.Width - vchg_yvar.Width, 0)
        vchg_yvar.Focus()
    End Sub


    ''' <summary>
    ''' Clears theListview first, so an empty varStr leaves it empty. Each space-separated name that
    ''' MatchVarName2VarvwIndex finds gets a new row with columns 1 to 4 of that MainFrame.varvw
    ''' row, and unmatched names are skipped.
    ''' </summary>
    Public Sub varname2ListviewItem(varStr$, ByRef theListview As Object)
        On Error Resume Next
        theListview.items.clear()
        If Trim(varStr) = "" Then Exit Sub
        Dim vars$() = Split(varStr)
        For ii = 0 To UBound(vars)
            Dim varvwitm As New ListViewItem
            Dim idx = MatchVarName2VarvwIndex(vars(ii))
            If idx >= 0 Then
                varvwitm = MainFrame.varvw.Items(idx)
                Dim varname$ = varvwitm.SubItems(1).Text
                Dim varLabel$ = varvwitm.SubItems(2).Text
                Dim varType$ = varvwitm.SubItems(3).Text
                Dim varRange$ = varvwitm.SubItems(4).Text
                Dim varitm As New ListViewItem(varname)
                varitm.SubItems.Add(varLabel)
                varitm.SubItems.Add(varType)
                varitm.SubItems.Add(varRange)
                theListview.items.add(varitm)
            End If
        Next
    End Sub
End Module
