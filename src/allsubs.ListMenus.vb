' Builds right-click menus for variable list views and holds the handlers those menus call. The
' two show routines build a fresh ContextMenuStrip from the clicked list's item count, selection
' and the clipboard text, then pop it up at the cursor. Every handler acts on MainFrame.curLstObj
' rather than on the list passed in, so that field must hold the same list when an item is
' clicked. The four paste wrappers differ only in the mode number they pass to pasteAllLstItem1.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Math
Imports AlviVio.MainScript
Imports AlviVio.MainFrame
Partial Module allsubs

    Public Sub showlstYvarContextMenu(ByRef theListView As Object, ByVal yidx As Integer, Optional ByVal ylstidx As Integer = 0)
        ' Late-bound errors are skipped so that a failing step drops its entries while the menu is
        ' still shown.
        On Error Resume Next
        Dim x As ListViewItem
        Dim mycm As New ContextMenuStrip
        Dim requireSeparate As Boolean = False
        If theListView.items.count > 1 Then
            mycm.Items.Add("全选", Nothing, AddressOf selectAllLstItem)
        End If
        If theListView.selecteditems.count > 0 Then
            mycm.Items.Add("删除", Nothing, AddressOf removeSltLstItem)
            mycm.Items.Add("复制变量清单", Nothing, AddressOf copySltLstItemVname)
            If yidx = 3 Then
                ' The label of the edit entry takes its text from the header of column 4 of
                ' MainFrame.curLstObj.
                Dim rst As String = "修改 " & Trim(MainFrame.curLstObj.Columns(4).text)
                mycm.Items.Add(rst, Nothing, AddressOf changeDegreeFreedom)
            End If
        End If

        If theListView.selecteditems.count = 1 Then
            ' Each ylstidx from 1 to 4 adds a header entry with no handler, followed by option
            ' entries that all call changeTiesMethod. The yidx = 1 entry appears only when ylstidx
            ' is outside 1 to 4, as with the default 0.
            If ylstidx = 1 Then
                mycm.Items.Add(New ToolStripSeparator)
                mycm.Items.Add("替换重复事件处理方法为：", Nothing, Nothing)
                mycm.Items.Add("  Efron", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  Breslow", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  Exact", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  Discrete", Nothing, AddressOf changeTiesMethod)
            ElseIf ylstidx = 2 Then
                mycm.Items.Add(New ToolStripSeparator)
                mycm.Items.Add("变量类型：", Nothing, Nothing)
                mycm.Items.Add("  gaussian", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  binomial", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  ordinal", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  poisson", Nothing, AddressOf changeTiesMethod)
            ElseIf ylstidx = 3 Then
                mycm.Items.Add(New ToolStripSeparator)
                mycm.Items.Add("变量分布：", Nothing, Nothing)
                mycm.Items.Add("  gaussian", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  binomial", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  poisson", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  Gamma", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  negbin", Nothing, AddressOf changeTiesMethod)
            ElseIf ylstidx = 4 Then
                mycm.Items.Add(New ToolStripSeparator)
                mycm.Items.Add("变量类型：", Nothing, Nothing)
                mycm.Items.Add("  gaussian", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  binomial", Nothing, AddressOf changeTiesMethod)
                mycm.Items.Add("  multinomial", Nothing, AddressOf changeTiesMethod)
            ElseIf yidx = 1 Then
                mycm.Items.Add("更改联系函数", Nothing, AddressOf changeyfunction)
            End If
            ' This is set for any single selection, even when no entry was added above.
            requireSeparate = True
        End If

        ' This is true whenever the clipboard holds text that is not just whitespace.
        If Clipboard.GetText.Trim > "" Then
            If requireSeparate Then
                mycm.Items.Add(New ToolStripSeparator)
            End If
            ' Clipboard text maps yidx 1, 2 and 3 to paste modes 1, 2 and 3. Any other yidx gets
            ' no paste entry, though the separator may still be added.
            If yidx = 1 Then
                mycm.Items.Add("粘贴变量", Nothing, AddressOf pasteAllLstItemYvar)
            End If
            If yidx = 2 Then
                mycm.Items.Add("粘贴变量", Nothing, AddressOf pasteAllLstItemYCox)
            End If
            If yidx = 3 Then
                mycm.Items.Add("粘贴变量", Nothing, AddressOf pasteAllLstItemXgam)
            End If
        End If
        mycm.Show(Cursor.Position, ToolStripDropDownDirection.Default)
    End Sub

    Public Sub showListviewContextMenu(ByRef theListView As Object)
        On Error Resume Next
        Dim i As Object
        Dim mycm As New ContextMenuStrip
        If theListView.items.count > 1 Then
            mycm.Items.Add("全选", Nothing, AddressOf selectAllLstItem)
        End If
        If theListView.selecteditems.count > 0 Then
            mycm.Items.Add("删除", Nothing, AddressOf removeSltLstItem)
            mycm.Items.Add("复制变量清单", Nothing, AddressOf copySltLstItemVname)
        End If
        Dim requireSeparate As Boolean = False

        If theListView.selectedindices.count = 1 Then
            Dim aselectedRowIdx As Object = theListView.selectedindices(0)
            Dim theitem As ListViewItem = theListView.items(aselectedRowIdx)
            Dim bservavariable As Boolean = False
            ' A row whose column 1 is blank is treated as a value-code row under a variable. The
            ' chosen row counts as expanded if the next row or the row itself has a blank column
            ' 1, and this is checked only when it is not the last row.
            If aselectedRowIdx < theListView.items.count - 1 Then
                If theListView.items(aselectedRowIdx + 1).subitems(1).text.trim = "" Then
                    bservavariable = True
                End If
                If theListView.items(aselectedRowIdx).subitems(1).text.trim = "" Then
                    bservavariable = True
                End If
            End If
            ' The test reads the selection of MainFrame.curLstObj; a column 3 of "0" adds no show
            ' or hide entry.
            If MainFrame.curLstObj.SelectedItems(0).SubItems(3).text.Trim <> "0" Then
                mycm.Items.Add(New ToolStripSeparator)
                If bservavariable Then
                    mycm.Items.Add("隐藏取值编码", Nothing, AddressOf hideTableListviewTheVarCode)
                Else
                    mycm.Items.Add("显示取值编码", Nothing, AddressOf showTableListViewTheVarCode)
                End If
            End If
            requireSeparate = True
        End If

        Dim numOfSet As Integer = 0
        Dim numOfAll As Integer = 0
        If theListView.items.count > 1 Then
            For i = 0 To theListView.items.count - 1
                ' This compares strings, so "2" > "0" counts while "0" and an empty cell do not.
                If theListView.items(i).subitems(3).text.trim > "0" Then
                    numOfAll = numOfAll + 1
                    If i < theListView.items.count - 1 Then
                        If theListView.items(i + 1).subitems(1).text.trim = "" Then
                            numOfSet = numOfSet + 1
                        End If
                    End If
                End If
            Next
            If requireSeparate Then
                mycm.Items.Add(New ToolStripSeparator)
            End If
            ' With three coded variables and one expanded, numOfSet = 1 and numOfAll = 3, so both
            ' the show-all and hide-all entries appear.
            If numOfSet < numOfAll Then
                mycm.Items.Add("显示所有取值编码", Nothing, AddressOf ShowTableListViewAllVarCode)
            End If
            If numOfSet > 0 Then
                mycm.Items.Add("隐藏所有取值编码", Nothing, AddressOf hideTableListviewAllVarCode)
            End If
            requireSeparate = True
        End If

        If Clipboard.GetText.Trim > "" Then
            If requireSeparate Then
                mycm.Items.Add(New ToolStripSeparator)
            End If
            mycm.Items.Add("粘贴变量", Nothing, AddressOf pasteAllLstItem)
        End If
        mycm.Show(Cursor.Position, ToolStripDropDownDirection.Default)
    End Sub

    Public Sub selectAllLstItem()
        Dim i As Object
        For i = 0 To MainFrame.curLstObj.items.count - 1
            MainFrame.curLstObj.items(i).selected = True
        Next
    End Sub

    Public Sub removeSltLstItem()
        Dim i As Object
        If MsgBox("你要删除所选条目吗？", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        ' The loop walks backwards so that RemoveAt shifts only rows already visited. With rows 1
        ' and 2 selected, row 2 goes first and row 1 keeps its index.
        For i = MainFrame.curLstObj.items.count - 1 To 0 Step -1
            If MainFrame.curLstObj.items(i).selected Then
                MainFrame.curLstObj.Items.RemoveAt(i)
            End If
        Next
    End Sub

    Public Sub copySltLstItemVname()
        ' The names of the selected rows are taken from column 1 and joined with commas.
        Clipboard.Clear()
        Clipboard.SetText(joinListViewSltVarName(MainFrame.curLstObj, 1, ","))
    End Sub

    Public Sub pasteAllLstItem()
        ' Mode 0 is the paste mode of the general list menu.
        pasteAllLstItem1(0)
    End Sub

    Public Sub pasteAllLstItemYvar()
        pasteAllLstItem1(1)
    End Sub

    Public Sub pasteAllLstItemYCox()
        pasteAllLstItem1(2)
    End Sub

    Public Sub pasteAllLstItemXgam()
        pasteAllLstItem1(3)
    End Sub

End Module
