' Helpers that flatten ListView rows into one delimited string, collapse repeated spaces, sort a
' ListView by a column's type, and fill combo boxes with fixed or computed choices. The three join
' functions work alike: they walk the items in order and return a trimmed, delimiter-separated
' list. They differ in which rows they keep and how they fill gaps. Only SortMyListView keeps
' state between calls, in its Static variables.
Partial Module allsubs

    Public Function joinListViewSltVarName(ByRef theListview As Object, ByVal theSubitemNumber As Integer, ByVal delim As String) As String
        Dim sltspps = ""
        Dim nsltvars = ""
        joinListViewSltVarName = ""
        For i = 0 To theListview.items.count - 1
            sltspps = theListview.items(i).subitems(1).text.trim
            ' A row counts only if it is selected, has the requested column, and its column-1 text
            ' is not blank.
            If theListview.items(i).subitems.count > theSubitemNumber And sltspps > " " And theListview.items(i).selected Then
                If nsltvars = "" Then
                    joinListViewSltVarName = sltspps
                    nsltvars = theListview.items(i).subitems(theSubitemNumber).text.trim
                Else
                    ' Column-1 text is the de-duplication key; wrapping both sides in delim stops
                    ' "a" matching inside "ab". With delim ",", selected rows keyed "a","b","a"
                    ' whose requested column holds "x","y","z" give "x,y".
                    If InStr(1, delim & joinListViewSltVarName & delim, delim & sltspps & delim) = 0 Then
                        joinListViewSltVarName = joinListViewSltVarName & delim & sltspps
                        nsltvars = nsltvars & delim & theListview.items(i).subitems(theSubitemNumber).text.trim
                    End If
                End If
            End If
        Next
        ' The return value is the requested column's list, not the column-1 keys that were built
        ' up in the loop.
        joinListViewSltVarName = Trim(nsltvars)
    End Function

    ''' <summary>
    ''' Keeps every row, selected or not, so the result has one entry per row in ListView order.
    ''' </summary>
    Public Function joinListViewVarValue(ByRef theListview As Object, ByVal theSubitemNumber As Integer, ByVal delim As String, ByVal missChar As String) As String
        Dim sltvars = ""
        Dim allltvars = ""
        If theListview.items.count = 0 Then joinListViewVarValue = "" : Exit Function
        For i = 0 To theListview.items.count - 1
            sltvars = ""
            If theListview.items(i).subitems.count - 1 >= theSubitemNumber Then
                sltvars = theListview.items(i).subitems(theSubitemNumber).text.trim
            End If
            If sltvars = "" Then
                ' Missing or empty cells become missChar.
                sltvars = missChar
            End If
            ' Removing delim from each value keeps the entry count equal to the row count. With
            ' delim ",", the values "1", "" and "a,b" and missChar "." give "1,.,ab".
            sltvars = sltvars.Replace(delim, "")
            If allltvars = "" Then
                allltvars = sltvars
            Else
                allltvars = allltvars & delim & sltvars
            End If
        Next
        joinListViewVarValue = Trim(allltvars)
    End Function

    Public Function joinListViewVarDF(ByRef theListview As Object, ByVal theSubitemNumber As Integer, ByVal delim As String) As String
        Dim sltvars = ""
        If theListview.items.count = 0 Then joinListViewVarDF = "" : Exit Function
        Dim theFirst1 As String
        For i = 0 To theListview.items.count - 1
            ' Rows whose column-1 text is blank are skipped entirely.
            If theListview.items(i).subitems(1).text.trim > " " Then
                theFirst1 = ""
                If theListview.items(i).subitems.count < 5 Then
                    ' Rows with fewer than 5 subitems contribute 0, which implicit conversion
                    ' stores as "0".
                    theFirst1 = 0
                Else
                    theFirst1 = theListview.items(i).subitems(theSubitemNumber).text.trim
                    ' Empty or "." cells become "0". For example, cells "2", "." and "" give
                    ' "2,0,0" with delim ",".
                    If theFirst1 = "" Or theFirst1 = "." Then theFirst1 = "0"
                End If
                If sltvars = "" Then
                    sltvars = theFirst1
                Else
                    sltvars = sltvars & delim & theFirst1
                End If
            End If
        Next
        joinListViewVarDF = Trim(sltvars)
    End Function

    Public Function StrmultipleSpace2oneSpace(ByVal strSource As String) As String
        ' Each pass halves runs of spaces, so it repeats until none remain: "a    b" becomes "a
        ' b", then "a b".
        While InStr(strSource, "  ") <> 0
            strSource = Replace(strSource, "  ", " ")
        End While
        StrmultipleSpace2oneSpace = strSource
    End Function

    '-----------------------------------------------------
    ' SortMyListView   ver 040509
    '
    ' Sorts on a clicked column using a custom sort chosen
    ' by the column's type.
    '
    ' Arguments  ListViewToSort   The ListView to be sorted.
    '            ColumnNumber     The column being sorted.
    '-----------------------------------------------------
    ' If Resort is True, the routine uses the last sort
    ' direction. Otherwise clicking the same column again
    ' reverses the direction.
    ' Set ForceSort to True to sort a column without a type
    ' as text.
    '-----------------------------------------------------
    Friend Sub SortMyListView(ByVal ListViewToSort As ListView,
            ByVal ColumnNumber As Integer,
            Optional ByVal Resort As Boolean = False,
            Optional ByVal ForceSort As Boolean = False,
            Optional ByVal forcevartype As String = "")
        ' Static values persist across every call, whichever ListView is passed, so the toggle
        ' compares against the last column sorted anywhere.
        Static LastColumnClicked As Integer = -1
        Static LastSortOrder As SortOrder = Windows.Forms.SortOrder.Ascending
        Dim NewSortOrder As SortOrder
        Dim rvartype As String

        '-----------------------------------------------------
        ' Determine the sort order based on arguments
        '-----------------------------------------------------
        If Resort Then
            NewSortOrder = LastSortOrder
        ElseIf LastColumnClicked = ColumnNumber Then
            If LastSortOrder = Windows.Forms.SortOrder.Ascending Then
                NewSortOrder = SortOrder.Descending
            Else
                NewSortOrder = SortOrder.Ascending
            End If
        Else
            NewSortOrder = SortOrder.Ascending
        End If
        rvartype = forcevartype
        If rvartype = "" Then
            If String.IsNullOrEmpty(ListViewToSort.Columns(ColumnNumber).Tag) Then

                ' An untyped column with ForceSort False returns before the saved state changes.
                If Not ForceSort Then Exit Sub
                rvartype = "String"
            Else
                rvartype = ListViewToSort.Columns(ColumnNumber).Tag.ToString
            End If

        End If
        ' A Tag other than the three names sets no sorter, but the state below is still saved.
        Select Case rvartype
            Case "Numeric"
                '-----------------------------------------------------
                ' Sort the data based on the column clicked.
                '-----------------------------------------------------
                ListViewToSort.ListViewItemSorter = New ListViewNumericSort(ColumnNumber, NewSortOrder)
            Case "Date"
                '-----------------------------------------------------
                ' Sort the data based on the column clicked.
                '-----------------------------------------------------
                ListViewToSort.ListViewItemSorter = New ListViewDateSort(ColumnNumber, NewSortOrder)
            Case "String"
                '-----------------------------------------------------
                ' Sort the data based on the column clicked.
                '-----------------------------------------------------
                ListViewToSort.ListViewItemSorter = New ListViewStringSort(ColumnNumber, NewSortOrder)
        End Select
        ' Save the current state
        LastColumnClicked = ColumnNumber
        LastSortOrder = NewSortOrder
        ' Assigning ListViewItemSorter sorts immediately; clearing it afterwards leaves the items
        ' in sorted order with no comparer attached, so later additions are not re-sorted.
        ListViewToSort.ListViewItemSorter = Nothing
    End Sub

    Public Sub addPopsltCbxItems(ByRef theCbxObj As Object)
        Dim popslts() As String
        theCbxObj.Items.Clear()
        theCbxObj.Items.Add(": 所有数据记录")
        ' a0.popslt is read from index 1 to a0.npopslt. Each entry is split on ChrW(0), and fields
        ' 0 and 4 form the item text, so an entry needs at least five fields.
        For i = 1 To a0.npopslt
            popslts = Split(a0.popslt(i), ChrW(0))
            theCbxObj.Items.Add(popslts(0) & "=1: " & popslts(4))
        Next
        ' Step entries start at 2, so a0.npopslt below 2 adds none.
        For i = 2 To a0.npopslt
            theCbxObj.items.add("POPSLT.STEP" & i & "=1: 筛选标准" & i & " 后余下的记录")
        Next
        theCbxObj.items.add(" ")
        ' The first item, the fixed all-records entry, is always selected after filling.
        theCbxObj.Text = theCbxObj.Items(0).ToString
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with four fixed strings in this order.
    ''' </summary>
    Public Sub setGEEtype(ByRef theCbxObj As Object)
        theCbxObj.Items.Clear()
        theCbxObj.Items.Add("independence")
        theCbxObj.Items.Add("unstructured")
        theCbxObj.Items.Add("exchangeable")
        theCbxObj.Items.Add("AR1")
    End Sub

End Module
