' Fills and reorders the table list views of variables by drag and drop. dragDropTableListView
' finds a drop index, moving it past rows whose second column is blank. When
' MainFrame.dragVarToTable is non-negative, it copies the rows selected in MainFrame.varvw into
' the list. Otherwise it moves the list's own selected rows. hideTableListviewTheVarCode deletes
' the blank-column rows around the first selected row of MainFrame.curLstObj; both subs run under
' On Error Resume Next, so a failing step is skipped.
Partial Module allsubs
    Public Sub hideTableListviewTheVarCode()
        On Error Resume Next
        Dim v As String = "", vlstName As Object, vlstIdx As Object
        vlstName = MainFrame.curLstObj.selectedindices(0)
        vlstIdx = vlstName + 1
        ' RemoveAt shifts the next row into vlstIdx, so the index is not advanced; the loop stops
        ' at the first non-blank row after the selection, or at the list end.
        Do While v = ""
            If vlstIdx >= MainFrame.curLstObj.Items.Count Then Exit Do
            v = MainFrame.curLstObj.Items(vlstIdx).SubItems(1).Text.Trim
            If v = "" Then MainFrame.curLstObj.Items.RemoveAt(vlstIdx)
        Loop
        vlstIdx = vlstName
        v = MainFrame.curLstObj.items(vlstIdx).subitems(1).text.trim
        ' Walks backward from the selected row itself, deleting rows while their second column is
        ' blank; nothing goes if the selected row is non-blank.
        Do While v = ""
            MainFrame.curLstObj.Items.RemoveAt(vlstIdx)
            vlstIdx = vlstIdx - 1
            If vlstIdx < 0 Then Exit Sub
            v = MainFrame.curLstObj.Items(vlstIdx).SubItems(1).Text.Trim
        Loop
    End Sub

    Public Sub dragDropTableListView(ByRef theListView As Object, ByRef dragToItem As Object)
        On Error Resume Next
        Dim lvName As String = theListView.name.ToString.Trim
        Dim varType As String = ""
        ' Mid from Len-3 gives the last four characters, so a name ending "xvar" yields "XVAR".
        If Len(lvName) > 3 Then varType = Mid(lvName, Len(lvName) - 3).ToUpper
        Dim s As String, theVarList As String, tp As String
        Dim v As Object
        Dim i As Integer, j As Integer, dr As Integer
        Dim irow As Integer, q As Integer
        Dim item As ListViewItem, dragFromItem As ListViewItem
        Dim ary As ListViewItem(), dd As ListViewItem
        If dragToItem Is Nothing Then
            dr = theListView.Items.Count
        Else
            dr = dragToItem.Index
            v = dragToItem.SubItems(1).Text.Trim
            ' A drop on a blank row moves down to the next non-blank row, or to the end.
            Do While v = ""
                dr = dr + 1
                If dr = theListView.items.count Then Exit Do
                v = theListView.items(dr).SubItems(1).Text.Trim
            Loop
        End If
        If MainFrame.dragVarToTable >= 0 Then
            ' Star delimiters let InStr match whole entries, ignoring case, so variables already
            ' listed are skipped.
            theVarList = "*" + joinListViewVarName(theListView, 0, "*", False) + "*"
            ReDim ary(MainFrame.varvw.SelectedItems.Count)
            For j = 0 To MainFrame.varvw.SelectedItems.Count - 1
                ary(j) = MainFrame.varvw.SelectedItems(j)
            Next
            ' Each copy is inserted at the same index dr, so walking in reverse keeps the
            ' selection order.
            For j = MainFrame.varvw.SelectedItems.Count - 1 To 0 Step -1
                dd = ary(j)
                s = "*" + dd.SubItems(1).Text + "*"
                If InStr(theVarList, s, CompareMethod.Text) > 0 Then GoTo nextselectedvar
                ' The first character of the fourth Chr(0)-separated field of the vtxt entry; "$"
                ' marks a string variable, which only an XVAR list takes, after confirmation.
                tp = Mid(Trim(Split(a0.vtxt(CInt(dd.SubItems(1).Text.Trim)), Chr(0))(3)), 1, 1)
                If CDbl(dd.SubItems(1).Text.Trim) > a0.nv Then tp = ""
                If tp = "$" Then
                    If varType = "XVAR" Then
                        If MsgBox(dd.SubItems(2).Text + " 是字符型, 确定要使用它吗?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                    Else
                        MsgBox(dd.SubItems(2).Text & " 是字符型，需要转换成数字型才能分析！")
                        Exit Sub
                    End If
                End If
                item = New ListViewItem(dd.SubItems(1).Text)
                item.SubItems.Add(dd.SubItems(2).Text)
                item.SubItems.Add(dd.SubItems(3).Text)
                item.SubItems.Add(dd.SubItems(4).Text)
                theListView.Items.Insert(dr, item)
                item.Selected = True
nextselectedvar:
            Next j
            Exit Sub
        End If
        If theListView.SelectedItems.Count = 0 Then Exit Sub
        ' Snapshot the selection first, because the moves below change indices.
        ReDim ary(theListView.SelectedItems.Count)
        For i = 0 To theListView.SelectedItems.Count - 1
            ary(i) = theListView.SelectedItems.Item(i)
        Next
        For i = 0 To theListView.SelectedItems.Count - 1
            dragFromItem = ary(i)
            irow = dr
            q = dragFromItem.Index
            ' Example: dr=2 with rows 5 and 6 selected puts row 5 at 2, then row 6 (still index 6)
            ' at 2+1=3. A row already at dr ends the whole move.
            If irow = q Then
                Exit Sub
            ElseIf q > irow Then
                irow = dr + i
            End If
            If irow > theListView.Items.Count Then irow = theListView.Items.Count
            ' Moving means inserting a clone, then removing the original.
            dd = dragFromItem.Clone
            theListView.Items.Insert(irow, dd)
            theListView.Items.Remove(dragFromItem)
            dd.Selected = True
        Next i
    End Sub

End Module
