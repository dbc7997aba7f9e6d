Option Strict Off
Option Explicit On

Imports System.Security.Cryptography


Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic

Partial Module allsubs

    Private excludeNames As Object

    ''' <summary>
    ''' Builds one row per space-separated name in varStr by copying columns 1 to 4 of the matching
    ''' MainFrame.varvw row, then adds the k-th token of distStr and then the k-th token of linkStr,
    ''' or a single space when linkStr is blank. Names with no match are skipped, but tokens are
    ''' still taken by their position k in varStr. Under On Error Resume Next, a missing token only
    ''' drops that one cell.
    ''' </summary>
    Sub varname2ListviewYvar(ByVal varStr As String, ByVal distStr As String, ByVal linkStr As String, ByRef theListview As Object)

        On Error Resume Next

        theListview.items.clear()

        ' The list is cleared before this check, so a blank varStr leaves it empty.
        If Trim(varStr) = "" Then Return

        Dim varIDs() As String = Split(varStr, " ")
        Dim varLinks() As String = Split(distStr, " ")
        Dim varDists() As String = Split(linkStr, " ")

        For k As Integer = 0 To UBound(varIDs)
            Dim litmvar As New ListViewItem
            Dim k4vl As Object = MatchVarName2VarvwIndex(varIDs(k))
            If k4vl >= 0 Then
                litmvar = MainFrame.varvw.Items(k4vl)
                Dim varName As String = litmvar.SubItems(1).Text
                Dim fileName As String = litmvar.SubItems(2).Text
                Dim varType As String = litmvar.SubItems(3).Text
                Dim varLabel As String = litmvar.SubItems(4).Text

                Dim litmvn As New ListViewItem(varName)
                litmvn.SubItems.Add(fileName)
                litmvn.SubItems.Add(varType)
                litmvn.SubItems.Add(varLabel)

                litmvn.SubItems.Add(varLinks(k))

                ' A string compared as greater than "" means linkStr has at least one non-space
                ' character.
                If Trim(linkStr) > "" Then
                    litmvn.SubItems.Add(varDists(k))
                Else
                    litmvn.SubItems.Add(" ")
                End If

                theListview.items.add(litmvn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like varname2ListviewYvar but with a single fifth column taken from tiesStr by
    ''' position.
    ''' </summary>
    Sub varname2ListviewSvar(ByVal varStr As String, ByVal tiesStr As String, ByRef theListview As Object)

        On Error Resume Next

        theListview.items.clear()

        If Trim(varStr) = "" Then Return

        Dim varIDs() As String = Split(varStr, " ")
        Dim varTies() As String = Split(tiesStr, " ")

        For k As Integer = 0 To UBound(varIDs)
            Dim litmvar As New ListViewItem
            Dim k4vl As Object = MatchVarName2VarvwIndex(varIDs(k))
            If k4vl >= 0 Then
                litmvar = MainFrame.varvw.Items(k4vl)
                Dim varName As String = litmvar.SubItems(1).Text
                Dim fileName As String = litmvar.SubItems(2).Text
                Dim varType As String = litmvar.SubItems(3).Text
                Dim varLabel As String = litmvar.SubItems(4).Text

                Dim litmvn As New ListViewItem(varName)
                litmvn.SubItems.Add(fileName)
                litmvn.SubItems.Add(varType)
                litmvn.SubItems.Add(varLabel)

                ' A zero tie count is shown as a dot, so ties "2 0 1" display as "2", ".", "1".
                If varTies(k) = "0" Then varTies(k) = "."
                litmvn.SubItems.Add(varTies(k))

                theListview.items.add(litmvn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the combo text to the name, and appends ": label" when the matching varvw row has a
    ''' nonblank column 3 that differs from the name ignoring case. For example, AGE with "Age in
    ''' years" shows "AGE: Age in years", but with "age" it stays "AGE".
    ''' </summary>
    Sub varname2cbxtext(ByVal varname As String, ByRef theCbx As Object)

        On Error Resume Next

        If Trim(varname) = "" Then
            theCbx.text = ""
        Else
            Dim litm As New ListViewItem
            Dim cbtext As String = varname
            Dim k4vl As Object = MatchVarName2VarvwIndex(varname)

            If k4vl >= 0 Then
                litm = MainFrame.varvw.Items(k4vl)
                Dim varlbl As String = litm.SubItems(3).Text.Trim
                If varlbl > "" And StrComp(cbtext, varlbl, CompareMethod.Text) <> 0 Then cbtext = cbtext & ": " & varlbl
            End If

            theCbx.text = cbtext
        End If
    End Sub

    ''' <summary>
    ''' Scans the varvw rows in order and compares column 2 with vname, both trimmed and uppercased.
    ''' It returns the index of the first match, or -1, which every caller tests with &gt;= 0.
    ''' </summary>
    Function MatchVarName2VarvwIndex(ByVal vname As String) As Object

        On Error Resume Next

        Dim dun As Boolean = False
        Dim k As Integer = 0
        Dim findPOS As Integer = -1
        ' The loop stops at the first match or after the last row has been checked.
        While dun = False
            If vname.ToUpper.Trim = MainFrame.varvw.Items(k).SubItems(2).Text.ToUpper.Trim Then
                dun = True
                findPOS = k
            Else
                k = k + 1
                If k >= MainFrame.varvw.Items.Count Then
                    Exit While
                Else
                    Continue While
                End If
            End If
        End While

        Return findPOS

    End Function

    ''' <summary>
    ''' Compares varname, ignoring case, with the text before the first Chr(0) of a0.vtxt(1) through
    ''' a0.vtxt(a0.nnv). It returns the first matching 1-based index, or -1 when there is no match
    ''' or the name is blank.
    ''' </summary>
    Function varname2varid(ByVal varname As String) As Object

        On Error Resume Next

        Dim alvar As Object
        Dim findPOS As Integer = -1

        If Trim(varname) = "" Then Return -1

        alvar = a0.nnv

        For k As Integer = 1 To alvar
            If StrComp(varname, Split(a0.vtxt(k), Chr(0))(0), CompareMethod.Text) = 0 Then
                findPOS = k
                Exit For
            End If
        Next

        Return findPOS

    End Function

    ''' <summary>
    ''' Selects the combo item whose text before the first colon equals parmset, ignoring case and
    ''' surrounding spaces. If there is none, the value is inserted just before a trailing blank
    ''' entry and selected.
    ''' </summary>
    Sub parmset2CbxPopslt(ByVal parmset As String, ByRef theCbx As Object)

        On Error Resume Next

        If Trim(parmset) = "" Then
            theCbx.text = ""
        Else
            Dim i, k As Object
            Dim found As Boolean = False

            i = theCbx.items.count

            ' The first and last items are never searched; the last is the blank placeholder that
            ' is put back when a new value is added.
            For k = 1 To i - 2
                Dim cttNm As String = Trim(Split(theCbx.items(k).ToString, ":")(0))
                If StrComp(cttNm, Trim(parmset), CompareMethod.Text) = 0 Then
                    theCbx.text = theCbx.items(k).ToString
                    found = True
                    Exit For
                End If
            Next

            ' Removing the last item and re-adding " " keeps the blank entry at the end of the
            ' list.
            If found = False Then
                theCbx.items.RemoveAt(i - 1)
                theCbx.items.add(parmset)
                theCbx.items.add(" ")
                theCbx.text = parmset
            End If
        End If
    End Sub

    ''' <summary>
    ''' Joins an import directive from fields separated by sep: "DLM", the sep= clause,
    ''' c.names=c(...), skip=, nrows=, cols and v.label=c(...). varName and varlbl are read from
    ''' index 1 to nvar, uppercased and quoted.
    ''' </summary>
    Function getCode4Import(ByVal obs1line As Integer, ByVal nobs As Integer, ByVal varName As Array, ByVal txtdelim As String, ByVal nvar As Integer, ByVal cols As String, ByVal sep As String, ByVal varlbl As Array) As Object

        Dim varnm As String = Trim(varName(1)).ToUpper
        ' A name of exactly T, TRUE, F or FALSE is given a ".VAR" suffix, so TRUE becomes
        ' TRUE.VAR.
        If varnm = "T" Or varnm = "TRUE" Or varnm = "F" Or varnm = "FALSE" Then varnm = varnm & ".VAR"

        Dim strnames As String = "c.names=c(" & Chr(34) & varnm & Chr(34)
        Dim strlbls As String = "v.label=c(" & Chr(34) & Trim(varlbl(1)).ToUpper & Chr(34)

        For k As Integer = 2 To nvar
            varnm = Trim(varName(k)).ToUpper
            If varnm = "T" Or varnm = "TRUE" Or varnm = "F" Or varnm = "FALSE" Then varnm = varnm & ".VAR"
            strnames = strnames & "," & Chr(34) & varnm & Chr(34)
            strlbls = strlbls & "," & Chr(34) & Trim(varlbl(k)).ToUpper & Chr(34)
        Next k
        strnames = strnames & ")"
        strlbls = strlbls & ")"

        Dim strsep As String = "sep="
        ' A tab delimiter is written as the escape \t; an empty delimiter still leaves an empty
        ' field between two separators.
        If txtdelim > "" Then
            If txtdelim = vbTab Then
                strsep = strsep & Chr(34) & "\t" & Chr(34)
            Else
                strsep = strsep & Chr(34) & txtdelim & Chr(34)
            End If
        Else
            strsep = ""
        End If

        Dim strSkip As String = "skip=" & CInt(obs1line - 1)
        Dim strNrow As String = "nrows=-1"
        If nobs > 0 Then strNrow = "nrows=" & nobs

        cols = Trim(cols)
        getCode4Import = "DLM" & sep & strsep & sep & strnames & sep & strSkip & sep & strNrow & sep & cols & sep & strlbls

    End Function

    ''' <summary>
    ''' Bubble sort that repeats full passes until one pass makes no swap; Nothing is returned, and
    ''' the array is reordered in place.
    ''' </summary>
    Sub SortArray(ByRef TheArray As Object, ByVal sortAscend As Boolean)

        On Error Resume Next

        Dim isSorting As Boolean
        isSorting = False
        While Not (isSorting)
            isSorting = True
            For i As Integer = 0 To UBound(TheArray) - 1
                If sortAscend Then
                    ' Subtracting 0 makes the comparison numeric under Option Strict Off, so "10"
                    ' sorts after "9".
                    If TheArray(i) - 0 > TheArray(i + 1) - 0 Then
                        Dim tmp As Object = TheArray(i + 1)
                        TheArray(i + 1) = TheArray(i)
                        TheArray(i) = tmp
                        isSorting = False 'Keep sorting as changes were made
                    End If
                Else
                    'Each time through the array, make sure the items
                    'are in descending order
                    If TheArray(i) - 0 < TheArray(i + 1) - 0 Then
                        Dim tmp As Object = TheArray(i + 1)
                        TheArray(i + 1) = TheArray(i)
                        TheArray(i) = tmp
                        isSorting = False 'Keep sorting as changes were made
                    End If
                End If
            Next i
        End While

    End Sub

    ''' <summary>
    ''' Example: "Total score (%)" is cleaned to "Total_score_", and the trailing underscore is then
    ''' stripped to give "Total_score". The name is cut to 25 characters and never checked against
    ''' excludeNames.
    ''' </summary>
    Public Function str2ssdname(ByVal str As String, ByVal preChr As String) As String

        Dim ssdStr As String = Replace(str2varname(str, 25, preChr, False), ".", "_")
        While Len(ssdStr) > 0 AndAlso Mid(ssdStr, Len(ssdStr)) = "_"
            ssdStr = Mid(ssdStr, 1, Len(ssdStr) - 1)
        End While
        Return ssdStr

    End Function

    Public Function str2varname(ByVal str As String, ByVal l As Integer, ByVal preChr As String, ByVal chkexclude As Boolean) As String

        ' Clean a short name up so it can be a variale name or file name

        On Error Resume Next

        Dim strn As String = ""

        If Trim(str) = "" Then Return strn

        str = str.Trim

        Dim ch As String = ""
        ' Only the first l characters of the trimmed input are read, so the result is never longer
        ' than l plus the prefix.
        For k As Integer = 1 To Math.Min(Len(str), l)
            ch = Mid(str, k, 1)
            ' Letters, digits and underscores are kept. Each other character becomes an
            ' underscore, except before the first kept character, and back-to-back underscores
            ' produced this way collapse to one.
            If (ch >= "0" And ch <= "9") Or (ch >= "A" And ch <= "Z") Or (ch >= "a" And ch <= "z") Or ch = "_" Then
                strn = strn & ch
            ElseIf strn > "" Then
                strn = strn & "_"
                strn = strn.Replace("__", "_")
            End If
        Next

        If strn = "." Or strn = "" Or strn = "_" Then
            Return ""
        End If

        If Mid(strn, Len(strn)) = "." Then
            strn = Mid(strn, 1, Len(strn) - 1)
        End If

        ' A leading digit gets preChr, so "3rd visit" with "X" becomes "X3rd_visit".
        If (Mid(strn, 1, 1) >= "0" And Mid(strn, 1, 1) <= "9") Then
            strn = preChr & strn
        End If

        ' excludeNames is searched for the name padded with spaces, so only a whole entry matches,
        ' ignoring case; a match gets a "V" prefix.
        If chkexclude Then
            If InStr(1, excludeNames, " " & strn & " ", CompareMethod.Text) > 0 Then
                strn = "V" & strn
            End If
        End If

        Return strn

    End Function


End Module
