Option Strict On

Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' Compares two ListViewItems by one column as dates, for use as a ListView's ListViewItemSorter.
''' Every cell in that column must parse with CDate, or the comparison throws and the sort stops.
''' </summary>
Public Class ListViewColumnSorter
    Implements System.Collections.IComparer
    ''' <summary>
    ''' Only this class sees this nested enum. The other sorters resolve SortOrder to the Windows
    ''' Forms enum, where Ascending is 1 and Descending is 2.
    ''' </summary>
    Public Enum SortOrder
        Ascending = 0
        Descending = 1
    End Enum
    Private mSortColumn As Integer    ' Specifies which column to sort by.
    Private mSortOrder As SortOrder   ' Specifies whether sort order is ascending or descending.


    ' The constructor sets the default sort column and order.
    '''<summary>
    ''' Constructor of this class.
    ''' </summary>
    ''' <param name="sortColumn">insert 0 for 1 - n for 1  -l. if mView change make sure 0 is the first item in ListView, and incremental</param>
    ''' <param name="sortOrder">insert SortOrder.Ascending for ascending sort or SortOrder.Descending for descending sort</param>
    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub


    ' To implement the IComparer interface just one function is required.
    ' It compares the two rows
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                Implements System.Collections.IComparer.Compare
        ' x and y should be listview items.
        Dim item As ListViewItem = CType(x, ListViewItem)
        Dim other As ListViewItem = CType(y, ListViewItem)

        Dim result As Integer

        ' Column 0 is the item's own text. Higher indexes read SubItems, which must exist on every
        ' row.
        If mSortColumn = 0 Then
            ' if column clicked = 0
            result = Date.Compare(CDate(item.Text), CDate(other.Text))

        Else
            result = Date.Compare(CDate(item.SubItems(mSortColumn).Text), _
                                CDate(other.SubItems(mSortColumn).Text))
        End If

        ' Negating the result turns ascending into descending, and equal rows stay 0.
        If (mSortOrder = SortOrder.Descending) Then
            result = -result
        End If

        Return result
    End Function
End Class

''' <summary>
''' Same date comparison as ListViewColumnSorter, but it takes the Windows Forms SortOrder.
''' </summary>
Public Class ListViewDateSort
    Implements System.Collections.IComparer
    Private mSortColumn As Integer    ' Specifies which column to sort by.
    Private mSortOrder As SortOrder  ' Specifies whether sort order is ascending or descending.

    ' The constructor sets the default sort column and order.
    '''<summary>
    ''' Constructor of this class.
    ''' </summary>
    ''' <param name="sortColumn">insert 0 for 1 - n for 1  -l. if mView change make sure 0 is the first item in ListView, and incremental</param>
    ''' <param name="sortOrder">insert SortOrder.Ascending for ascending sort or SortOrder.Descending for descending sort</param>
    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    ' To implement the IComparer interface just one function is required.
    ' It compares the two rows
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements System.Collections.IComparer.Compare
        ' x and y should be listview items.
        Dim item As ListViewItem = CType(x, ListViewItem)
        Dim other As ListViewItem = CType(y, ListViewItem)
        Dim result As Integer

        If mSortColumn = 0 Then
            ' if column clicked = 0
            result = Date.Compare(CDate(item.Text), CDate(other.Text))

        Else
            result = Date.Compare(CDate(item.SubItems(mSortColumn).Text), _
                                CDate(other.SubItems(mSortColumn).Text))

        End If

        If (mSortOrder = SortOrder.Descending) Then
            result = -result
        End If

        Return result

    End Function
End Class

''' <summary>
''' Compares the column as Decimal values.
''' </summary>
Public Class ListViewNumericSort
    Implements System.Collections.IComparer
    Private mSortColumn As Integer    ' Specifies which column to sort by.
    Private mSortOrder As SortOrder  ' Specifies whether sort order is ascending or descending.

    ' The constructor sets the default sort column and order.
    '''<summary>
    ''' Constructor of this class.
    ''' </summary>
    ''' <param name="sortColumn">insert 0 for 1 - n for 1  -l. if mView change make sure 0 is the first item in ListView, and incremental</param>
    ''' <param name="sortOrder">insert SortOrder.Ascending for ascending sort or SortOrder.Descending for descending sort</param>
    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    ' To implement the IComparer interface just one function is required.
    ' It compares the two rows
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements System.Collections.IComparer.Compare
        ' x and y should be listview items.
        Dim item As ListViewItem = CType(x, ListViewItem)
        Dim other As ListViewItem = CType(y, ListViewItem)
        Dim result As Integer
        Dim itemdecimal, otherdecimal As Decimal


        ' Text that IsNumeric rejects, such as a blank cell, counts as 9999999. In ascending order
        ' it sorts after smaller numbers and ties with a real 9999999.
        If mSortColumn = 0 Then

            ' Check for non-numeric values.
            If IsNumeric(item.Text) Then
                itemdecimal = CType(item.Text, Decimal)
            Else
                itemdecimal = 9999999D
            End If

            If IsNumeric(other.Text) Then
                otherdecimal = CType(other.Text, Decimal)
            Else
                otherdecimal = 9999999D
            End If

            result = itemdecimal.CompareTo(otherdecimal)
        Else
            ' Check for non-numeric values.
            If IsNumeric(item.SubItems(mSortColumn).Text) Then
                itemdecimal = CType(item.SubItems(mSortColumn).Text, Decimal)
            Else
                itemdecimal = 9999999D
            End If

            If IsNumeric(other.SubItems(mSortColumn).Text) Then
                otherdecimal = CType(other.SubItems(mSortColumn).Text, Decimal)
            Else
                otherdecimal = 9999999D
            End If

            result = itemdecimal.CompareTo(otherdecimal)
        End If

        If (mSortOrder = SortOrder.Descending) Then
            result = -result
        End If

        Return result

    End Function
End Class

''' <summary>
''' Compares the column as text with String.CompareTo, which depends on the current culture. Numbers
''' sort by their characters, so "10" comes before "9".
''' </summary>
Public Class ListViewStringSort
    Implements System.Collections.IComparer
    Private mSortColumn As Integer    ' Specifies which column to sort by.
    Private mSortOrder As SortOrder  ' Specifies whether sort order is ascending or descending.

    ' The constructor sets the default sort column and order.
    '''<summary>
    ''' Constructor of this class.
    ''' </summary>
    ''' <param name="sortColumn">insert 0 for 1 - n for 1  -l. if mView change make sure 0 is the first item in ListView, and incremental</param>
    ''' <param name="sortOrder">insert SortOrder.Ascending for ascending sort or SortOrder.Descending for descending sort</param>
    Public Sub New(ByVal sortColumn As Integer, ByVal sortOrder As SortOrder)
        mSortColumn = sortColumn
        mSortOrder = sortOrder
    End Sub

    ' To implement the IComparer interface just one function is required.
    ' It compares the two rows
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
       Implements System.Collections.IComparer.Compare
        ' x and y should be listview items.
        Dim item As ListViewItem = CType(x, ListViewItem)
        Dim other As ListViewItem = CType(y, ListViewItem)
        Dim result As Integer

        If mSortColumn = 0 Then
            ' if column clicked = 0
            result = item.Text.CompareTo(other.Text)

        Else
            ' An empty cell sorts before any non-empty text.
            result = item.SubItems(mSortColumn).Text.CompareTo(other.SubItems(mSortColumn).Text)
        End If

        If (mSortOrder = SortOrder.Descending) Then
            result = -result
        End If

        Return result

    End Function
End Class
