' Imports variable labels and value codes into the per-variable records in a0.vtxt, checks
' generated-variable expressions for unknown names, and converts a fixed-width record file into a
' tab-delimited one. readvlbl parses a label file in one of two layouts and sends one tab-joined
' line per variable to vlblstring2vtxt, which rewrites fields of that variable's
' null-char-separated record. chkNewVar scans the records from a0.nv+1 to a0.nnv. rec2dat reads a
' header of field widths, then slices each record by those widths.
Imports System.Text
Imports System.IO

Partial Module allsubs

    '编码类型

    Public Sub readvlbl(vlblfname As String)
        ' Any runtime error, such as a short line without a third tab field, is skipped and
        ' execution continues with the next statement.
        On Error Resume Next

        If File.Exists(vlblfname) = False Then Exit Sub

        Dim rec As New StreamReader(vlblfname, Encoding.GetEncoding(rencode))
        Dim vlblupdated As Boolean = False
        Dim vlblstyle As Integer = 0
        Dim vlblname() As String
        Dim vlbl_varname As String = ""
        Dim vlbl_varlable As String = ""
        Dim vlbl_varinfo As String = ""
        Dim rs As String = Trim(rec.ReadLine())

        ' The first non-blank line picks the layout and is not itself passed on as data.
        Do While rs = "" And Not rec.Peek = -1
            rs = Trim(rec.ReadLine())
        Loop

        Dim vlblline0 As Integer = 0
        ' A numeric first line gives the count of data lines to read, each already shaped as
        ' "name<TAB>label<TAB>code=label|code=label".
        If IsNumeric(rs) = True Then
            vlblstyle = 1
            vlblline0 = CInt(rs)
        End If
        ' Otherwise three or more tab-separated fields select the grouped layout: a line with a
        ' first field starts a variable, and lines with an empty first field add one code and
        ' label from fields 1 and 2.
        If vlblstyle = 0 Then
            Dim tmp As Integer = UBound(Split(rs, vbTab))
            If tmp >= 2 Then vlblstyle = 2
        End If

        If vlblstyle <> 0 Then
            Dim crec As Integer = 0
            Do Until rec.Peek = -1
                crec = crec + 1

                rs = rec.ReadLine()
                If vlblstyle = 1 Then
                    If vlblstring2vtxt(rs) Then vlblupdated = True
                    ' crec starts at 1, so a count of 3 stops after three lines, and a count of 0
                    ' stops after one.
                    If crec >= vlblline0 Then Exit Do
                Else
                    vlblname = Split(rs, vbTab)
                    ' A new name flushes the variable collected so far before starting the next
                    ' one.
                    If vlblname(0).Trim() > "" Then
                        If vlbl_varname > "" Then
                            If vlblstring2vtxt(vlbl_varname & vbTab & vlbl_varlable & vbTab & vlbl_varinfo) Then vlblupdated = True
                        End If
                        vlbl_varname = vlblname(0).Trim().ToUpper()
                        vlbl_varlable = ""
                        vlbl_varlable = vlblname(2)
                        vlbl_varinfo = ""
                    Else
                        ' Pairs accumulate as "1=Male|2=Female", the form vlblstring2vtxt splits
                        ' on "|" and "=".
                        If vlbl_varinfo > "" Then vlbl_varinfo = vlbl_varinfo & "|"
                        vlbl_varinfo = vlbl_varinfo & vlblname(1) & "=" & vlblname(2)
                    End If
                    ' The last variable has no following name line to flush it, so it is flushed
                    ' when the stream reaches its end.
                    If rec.Peek = -1 Then
                        If vlbl_varname > "" Then
                            If vlblstring2vtxt(vlbl_varname & vbTab & vlbl_varlable & vbTab & vlbl_varinfo) Then vlblupdated = True
                        End If
                    End If
                End If
            Loop
        End If
        rec.Close()

        ' The main view is reloaded and a success message shown only when at least one record
        ' changed.
        If vlblupdated = True Then
            MainFrame.mainframe_getdata()
            MsgBox("变量取值编码与注解更新成功")
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the variable exists and the label or the third field was written; a
    ''' present but empty third field still counts as a change.
    ''' </summary>
    Function vlblstring2vtxt(vlblstring As String)
        Dim varid As Integer = 0
        Dim changed As Boolean = False
        Dim vtxts() As String
        Dim vlblname() As String
        Dim lblname() As String
        Dim lblvalname As String
        Dim lblvallable As String
        Dim lblcount As Integer


        vlblname = Split(vlblstring, vbTab)
        varid = varname2varid(vlblname(0).Trim().ToUpper())

        ' Requires a known variable id above zero and at least a label field; otherwise the record
        ' is left untouched.
        If varid > 0 And UBound(vlblname) > 0 Then
            vtxts = Split(a0.vtxt(varid), vbNullChar)

            ' Double quote, single quote and colon become spaces, so the stored label never
            ' contains them.
            If Trim(vlblname(1)) > "" Then
                vlblname(1) = Replace(vlblname(1), Chr(34), " ")
                vlblname(1) = Replace(vlblname(1), Chr(39), " ")
                vlblname(1) = Replace(vlblname(1), Chr(58), " ")
                vtxts(4) = vlblname(1)
                changed = True
            End If
            If UBound(vlblname) > 1 Then
                lblname = Split(vlblname(2), "|")
                lblvalname = ""
                lblvallable = ""
                lblcount = 0
                ' Items without "=" are skipped. "1=Male|2=Female" gives codes "1<TAB>2" in field
                ' 2 and labels "Male<TAB>Female" in field 5.
                For i = 0 To UBound(lblname)
                    Dim spos As Integer = InStr(1, lblname(i), "=")
                    If spos > 0 Then
                        If lblvalname = "" Then
                            lblvalname = Mid(lblname(i), 1, spos - 1)
                            lblvallable = Mid(lblname(i), spos + 1)
                        Else
                            lblvalname = lblvalname & vbTab & Mid(lblname(i), 1, spos - 1)
                            lblvallable = lblvallable & vbTab & Mid(lblname(i), spos + 1)
                        End If
                        lblcount = lblcount + 1
                    End If
                Next

                If lblvalname > "" Then vtxts(2) = lblvalname
                If lblvallable > "" Then
                    lblvallable = Replace(lblvallable, Chr(34), " ")
                    lblvallable = Replace(lblvallable, Chr(39), " ")
                    lblvallable = Replace(lblvallable, Chr(58), " ")
                    vtxts(5) = lblvallable
                End If
                changed = True
            End If

            ' The record is rebuilt with the same null-char separators, keeping fields that were
            ' not replaced.
            a0.vtxt(varid) = Join(vtxts, vbNullChar)
        End If

        Return changed
    End Function
    ''' <summary>
    ''' Returns an empty string when there are no generated variables, or a message naming the first
    ''' new variable whose expression uses names not defined at or before its own position.
    ''' </summary>
    Public Function chkNewVar()
        If a0.nnv = a0.nv Then
            chkNewVar = ""
        Else
            Dim rec As String = ""
            Dim newvar As String = ""
            Dim errvar As String = ""
            Dim varid

            For i = a0.nv + 1 To a0.nnv
                If Trim(a0.vtxt(i)) > "" Then
                    Dim b() As String = Split(a0.vtxt(i), vbNullChar)
                    ' Field 3 holds the expression and field 0 the new variable's name; asterisks
                    ' at both ends make every token bounded by separators.
                    rec = "*" & b(3) & "*"
                    newvar = b(0)
                    rec = rec.Replace(" and ", " & ")
                    rec = rec.Replace(" or ", " | ")
                    rec = rec.Replace(" ", "")
                    ' "<-" and "(" become "$*", so the name before them ends with "$" and is
                    ' skipped as a target or function: "log(AGE)" yields "log$" and "AGE".
                    rec = rec.Replace("<-", "$*")
                    rec = rec.Replace("(", "$*")
                    rec = rec.Replace("/", "*")
                    rec = rec.Replace("+", "*")
                    rec = rec.Replace(">", "*")
                    rec = rec.Replace("<", "*")
                    rec = rec.Replace("-", "*")
                    rec = rec.Replace(")", "*")
                    rec = rec.Replace("[", "*")
                    rec = rec.Replace("]", "*")
                    rec = rec.Replace("=", "*")
                    rec = rec.Replace("!", "*")
                    rec = rec.Replace("^", "*")
                    rec = rec.Replace(",", "*")
                    rec = rec.Replace(";", "*")
                    rec = rec.Replace("&", "*")
                    rec = rec.Replace("|", "*")
                    Dim s() As String = Split(rec, "*")
                    For j = 0 To UBound(s)
                        s(j) = Trim(s(j))
                        If s(j) > "" Then
                            ' Only all-uppercase, non-numeric tokens without quotes or "%" are
                            ' treated as variable names.
                            If Not IsNumeric(s(j)) And Not Mid(s(j), Len(s(j))) = "$" And s(j).ToUpper() = s(j) And InStr(s(j), """", CompareMethod.Text) <= 0 And InStr(s(j), "%", CompareMethod.Text) <= 0 Then
                                ' excludeNames is matched with surrounding spaces, so only whole
                                ' names are excluded.
                                If InStr(1, excludeNames, " " & s(j) & " ", CompareMethod.Text) <= 0 Then
                                    varid = varname2varid(s(j))
                                    ' A negative id or one beyond the current position means the
                                    ' name is unknown or defined later.
                                    If varid < 0 Or varid > i Then
                                        errvar = errvar & " " & s(j)
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Expressions with these directives or with matchStr are exempt, and any
                    ' collected names are discarded.
                    If InStr(rec, "#varstat") > 0 Or InStr(rec, "#varprofile") > 0 Or InStr(rec, "#adjusting") > 0 Then
                        errvar = ""
                    ElseIf InStr(rec, "matchStr", CompareMethod.Text) > 0 Then
                        errvar = ""
                    End If

                    ' Scanning stops at the first new variable with unresolved names, so the
                    ' message names only that one.
                    If Trim(errvar) > "" Then Exit For
                End If
            Next

            If Trim(errvar) > "" Then
                errvar = "发现错误：生成新变量 " & newvar & " 时未找到变量：" & errvar
            End If

            chkNewVar = Trim(errvar)
        End If

    End Function
    ''' <summary>
    ''' Returns False only when the source file is missing; other failures propagate after both
    ''' streams are closed.
    ''' </summary>
    Public Function rec2dat(ByVal recfile As String, ByVal datfile As String) As Boolean
        If File.Exists(recfile) = False Then Return False
        Dim sline As Integer
        Dim rs As String

        Dim svars As String = ""
        Dim svarl() As Integer
        Dim svarp() As Integer
        Dim svarn() As String
        Dim nvar As Integer
        Dim mvar As Integer
        Dim fld As String = vbTab

        Dim rec As New StreamReader(recfile, Encoding.GetEncoding(rencode))
        Dim dat As StreamWriter = Nothing
        Try

        rs = rec.ReadLine()
        ' The first token of the first line is the number of variable description lines that
        ' follow.
        nvar = CInt(Split(rs.Trim(), " ")(0))
        ReDim svarl(0 To nvar)
        ReDim svarp(0 To nvar)
        ReDim svarn(0 To nvar)
        svarl(0) = 0
        svarp(0) = 0

        Dim curname As String = ""
        mvar = 0
        sline = 0
        For i = 1 To nvar
            rs = rec.ReadLine()
            ' After dropping the first character and collapsing spaces, token 0 is the name and
            ' token 7 the field width.
            rs = Trim(Mid(rs, 2))
            Dim tmp() As String = Split(StrmultipleSpace2oneSpace(rs), " ")
            ' Zero-width variables are dropped, so mvar counts only kept fields. Widths 3 and 5
            ' give start positions 1 and 4.
            If tmp(7) > 0 Then
                mvar = mvar + 1
                svarn(mvar) = tmp(0).ToUpper()
                svarp(mvar) = CInt(tmp(7))
                sline = sline + svarp(mvar)
                If mvar = 1 Then
                    svarl(mvar) = 1
                Else
                    svarl(mvar) = svarl(mvar - 1) + svarp(mvar - 1)
                End If
                If curname > "" Then
                    curname = curname & fld & svarn(mvar)
                Else
                    curname = svarn(mvar)
                End If
            End If
        Next

        nvar = mvar

        ' Each record spans ceiling(total width / 78) physical lines; a total of 100 gives 2
        ' lines.
        Dim linenum As Double = Math.Ceiling(sline / 78)
        dat = New StreamWriter(datfile, False, Encoding.GetEncoding(rencode))

        dat.WriteLine(curname)

        Do While rec.Peek <> -1
            svars = ""
            For mvar = 1 To linenum
                rs = rec.ReadLine()
                ' The last character of each physical line is removed and the rest padded to 78,
                ' so offsets run continuously across lines.
                If Len(rs) > 1 Then rs = Mid(rs, 1, Len(rs) - 1)
                If Len(rs) < 78 Then rs = rs & Space(78 - Len(rs))
                svars = svars & rs
            Next

            curname = ""
            For i = 1 To nvar
                ' Each field is cut by start and width, and tabs inside it are removed so they
                ' cannot shift the output columns.
                rs = Mid(svars, svarl(i), svarp(i))
                rs = Replace(rs, fld, "")

                If i = 1 Then
                    curname = rs
                Else
                    curname = curname & fld & rs
                End If
            Next
            svars = ""

            dat.WriteLine(curname)
        Loop

        Finally
            If dat IsNot Nothing Then dat.Close()
            rec.Close()
        End Try

        Return True
    End Function

End Module
