' Fills item lists with variable labels taken from the Chr(0)-delimited records in a0, and adds or
' removes rows that list a variable's codes in MainFrame.curLstObj. In each record, field 0 holds
' the name, field 4 an optional label, field 1 a number that must be positive for codes to be
' listed, and field 5 the codes separated by tabs. In the list views, a row counts as selected
' when its first column text sorts at or after "S". A row whose second column is blank is an
' inserted code row, and the show and hide routines use that marker to tell which variables are
' already expanded.
Option Strict Off
Option Explicit On
Partial Module allsubs
    Private d As Integer

    Public Sub addVar2Cbx(ByRef theObj As Object, ByVal vartype As Integer, ByVal sltvar As Boolean)
        'vartype is to differentiate the different types of variables
        On Error Resume Next
        ' Because On Error Resume Next is active, any failing statement (a short record, a missing
        ' vtxt key, a late-bound call) is skipped and the loop carries on.
        theObj.items.clear()
        Dim t() As String
        Dim s As String
        Dim S2 As String = ""
        With a0
            For i As Integer = 1 To .npopslt
                t = Split(.popslt(i), Chr(0))
                S2 = t(0).ToLower
                ' The label is "name: label" only when field 4 is non-blank and differs from the
                ' name ignoring case; for example, "AGE" with label "Age" stays "age".
                If t(4).Trim > "" And StrComp(t(4), t(0), CompareMethod.Text) <> 0 Then S2 = S2 & ": " & t(4)
                If vartype = 1 Or vartype = 2 Then theObj.Items.Add(S2)
                If i > 1 Then
                    ' Every selection step after the first also gets a pseudo-entry numbered by
                    ' its step.
                    S2 = "POPSLT.STEP" & i & ": 筛选标准" & i & " 后余下的记录"
                    If vartype = 1 Or vartype = 2 Then theObj.Items.Add(S2)
                End If
            Next
            ' Without a selection filter, or when no rows are selected, every variable 1 to nnv is
            ' a candidate; otherwise only the rows marked in varvw are.
            If Not sltvar Or MainFrame.varvw.sltrows = 0 Then
                For i As Integer = 1 To .nnv
                    t = Split(.vtxt(i), Chr(0))
                    If UBound(t) < 5 Then GoTo L99
                    If InStr(t(3), ",tmp.newcode)") > 0 Then GoTo L99 'not to add "tmp.newcode" 2012-4-9
                    S2 = t(0).ToLower
                    If t(4).Trim > "" And StrComp(t(4), t(0), CompareMethod.Text) <> 0 Then S2 = S2 & ": " & t(4)
                    ' vartype 2 takes every variable, 0 takes those whose field 1 is zero, and 1
                    ' takes those whose field 1 is positive.
                    If vartype = 2 Then
                        theObj.Items.Add(S2)
                    Else
                        If vartype = 0 And t(1) = 0 Then theObj.Items.Add(S2)
                        If vartype = 1 And t(1) > 0 Then theObj.Items.Add(S2)
                    End If
L99:            Next
            Else
                For i As Integer = 0 To MainFrame.varvw.Items.Count - 1
                    If MainFrame.varvw.Items(i).SubItems(0).Text.Trim >= "S" Then
                        s = MainFrame.varvw.Items(i).SubItems(1).Text.Trim
                        ' The text in the row's second column is the key into vtxt.
                        t = Split(.vtxt(s), Chr(0))
                        If UBound(t) < 5 Then GoTo L98
                        If InStr(t(3), ",tmp.newcode)") > 0 Then GoTo L98 'not to add "tmp.newcode" 2012-4-9
                        S2 = t(0).ToLower
                        If t(4).Trim > "" And StrComp(t(4), t(0), CompareMethod.Text) <> 0 Then S2 = S2 & ": " & t(4)
                        If vartype = 2 Then
                            theObj.Items.Add(S2)
                        Else
                            If vartype = 0 And t(1) = 0 Then theObj.Items.Add(S2)
                            If vartype = 1 And t(1) > 0 Then theObj.Items.Add(S2)
                        End If
                    End If
L98:            Next
            End If
        End With
        ' A trailing blank item is always appended after the variables.
        theObj.items.add("")
    End Sub
    ''' <summary>
    ''' Returns the selected rows' third-column names, each quoted and joined by commas, such as
    ''' "x","y". It returns an empty string when nothing is selected or MainFrame.openBlank is set.
    ''' </summary>
    Public Function getsltvarnamestring()
        Dim s As String = ""
        If MainFrame.openBlank Then
            getsltvarnamestring = ""
            Exit Function
        End If
        Dim i As Integer
        With MainFrame.varvw
            For i = 0 To .Items.Count - 1
                If .Items(i).SubItems(0).Text.Trim >= "S" Then
                    If s > "" Then s = s & ","
                    s = s & Chr(34) & .Items(i).SubItems(2).Text.Trim & Chr(34)
                End If
            Next
            getsltvarnamestring = s
        End With
    End Function
    ''' <summary>
    ''' Clears controls by the first three letters of their name, ignoring case: text is cleared for
    ''' TXT and CBX, items for LST, and the check mark for CKB or CHK.
    ''' </summary>
    Public Sub refreshForm(ByRef theForm As Object)
        Dim theCtrl As Control
        For Each theCtrl In theForm.Controls
            Select Case Mid(theCtrl.Name, 1, 3).ToUpper
                Case "TXT"
                    theCtrl.Text = ""
                Case "LST"
                    CType(theCtrl, ListView).Items.Clear()
                Case "CBX"
                    theCtrl.Text = ""
                Case "CKB", "CHK"
                    CType(theCtrl, CheckBox).Checked = False
            End Select
            'may want to expand this with other control types
        Next
    End Sub
    Public Sub ShowTableListViewAllVarCode() 'dd for data dictionary
        On Error Resume Next
        Dim s As String
        Dim i As Object
        Dim dix As Integer = 0
        Dim szVarBlock() As String
        Dim szVarCode() As String
        Dim lvi As ListViewItem
        Dim blnStopLVCode As Boolean = False
        ' The walk runs bottom-up so that rows inserted below i never shift the indices still to
        ' be visited.
        For i = MainFrame.curLstObj.Items.Count - 1 To 0 Step -1
            s = MainFrame.curLstObj.Items(i).SubItems(0).Text.Trim
            If MainFrame.curLstObj.Items(i).SubItems(1).Text.Trim > "" Then
                szVarBlock = Split(a0.vtxt(s), Chr(0))
                If szVarBlock(1) > 0 Then
                    dix = dix + 1
                    If Not blnStopLVCode Then
                        szVarCode = Split(szVarBlock(5), Chr(9))
                        ' Each code is inserted at i + 1, last code first, so the codes end up in
                        ' their stored order beneath the variable row.
                        For j = UBound(szVarCode) To 0 Step -1
                            lvi = New ListViewItem(s)
                            lvi.SubItems.Add("")
                            lvi.SubItems.Add("    " & szVarCode(j))
                            lvi.SubItems.Add("")
                            MainFrame.curLstObj.Items.Insert(i + 1, lvi)
                        Next
                    End If
                End If
            End If
            ' After row i is handled, the flag records whether it is a code row. The next, higher
            ' row then skips expansion if its codes already sit below it.
            If MainFrame.curLstObj.Items(i).SubItems(1).Text.Trim = "" Then 'add the stop levee criterea
                blnStopLVCode = True
            Else
                blnStopLVCode = False
            End If
        Next
    End Sub
    Public Sub showTableListViewTheVarCode() 'dd for data dictionary
        On Error Resume Next
        Dim s As Object
        Dim i As Object
        Dim szVarBlock() As String
        Dim szVarCode() As String
        Dim lvi As ListViewItem
        Dim blnStopLVCode As Boolean = False
        i = MainFrame.curLstObj.selectedindices(0)
        s = MainFrame.curLstObj.Items(i).SubItems(0).Text.Trim
        blnStopLVCode = False
        ' If the row just below the selection is a code row, the variable counts as expanded, and
        ' the selection toggles to the hide routine.
        If i < MainFrame.curLstObj.items.Count - 1 Then
            If MainFrame.curLstObj.Items(i + 1).SubItems(1).Text.Trim = "" Then 'add the stop levee criterea
                blnStopLVCode = True
            End If
        End If
        If blnStopLVCode Then
            hideTableListviewTheVarCode()
        Else
            szVarBlock = Split(a0.vtxt(s), Chr(0))
            If szVarBlock(1) > 0 And Not blnStopLVCode Then
                szVarCode = Split(szVarBlock(5), Chr(9))
                For j = UBound(szVarCode) To 0 Step -1 'Not in Right order now 2011-11-11
                    lvi = New ListViewItem(s.ToString)
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("    " & szVarCode(j))
                    lvi.SubItems.Add("")
                    MainFrame.curLstObj.Items.Insert(i + 1, lvi)
                Next
            End If
        End If
    End Sub
    Public Sub hideTableListviewAllVarCode()
        Dim i As Object
        ' Deleting bottom-up keeps the indices of rows not yet checked stable, and every code row
        ' (blank second column) is removed.
        For i = MainFrame.curLstObj.Items.Count - 1 To 0 Step -1
            If MainFrame.curLstObj.Items(i).SubItems(1).Text.Trim = "" Then 'add the stop levee criterea
                MainFrame.curLstObj.Items.RemoveAt(i)
            End If
        Next
    End Sub

End Module
