' Supports program startup and form input with one routine that reads two stored text files into
' shared a0 fields, plus small hardware-query and validation helpers. chkMsdfile reads a first
' line and a decoded second line from an .ipi file beside the executable, then requires
' initialEmpowerStats to succeed before it reads the file named by a0.msdFName line by line. It
' returns False when a required file or line is missing or malformed, and otherwise reports
' whether the user ID, expiry and category checks passed. The membership helpers wrap both the
' list and the target in Chr(0), so one InStr call matches whole items only and never part of an
' item.
Partial Module allsubs

    ''' <summary>
    ''' Filled by chkMsdfile from the first line of the .ipi file, split on "|", with no check on
    ''' how many fields it holds.
    ''' </summary>
    Public skey() As String
    ''' <summary>
    ''' Code page number passed to Encoding.GetEncoding for both readers in chkMsdfile, so it must
    ''' hold a valid code page before that call.
    ''' </summary>
    Public rencode As Integer
    Function chkMsdfile() As Boolean
        ' With Resume Next, a runtime error such as an out-of-range s(1) skips that statement and
        ' the check goes on, so missing fields leave earlier a0 values in place.
        On Error Resume Next
        Dim badkey As Boolean
        Dim s() As String
        Dim dname As String

        If Not System.IO.Directory.Exists(a0.msdpath) Then
            System.IO.Directory.CreateDirectory(a0.msdpath)
        End If

        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\empower.ipi") Then
            chkMsdfile = False
            Exit Function
        End If

        Dim rd0 As New System.IO.StreamReader(My.Application.Info.DirectoryPath & "\empower.ipi", System.Text.Encoding.GetEncoding(rencode))
        If rd0.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If

        skey = Split(rd0.ReadLine.Trim, "|")
        If rd0.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If


        ' The second line goes through revx and must yield at least two "|" fields, and only the
        ' first two are kept.
        s = Split(revx(rd0.ReadLine.Trim, 31), "|")
        If UBound(s) < 1 Then
            chkMsdfile = False
            Exit Function
        End If

        a0.wb3w = s(0)
        a0.wb3wx = s(1)

        rd0.Close()

        a0.chkmsdStr = "Empower"
        ' Despite its name, badkey True means the key passes; the soft checks below only ever
        ' clear it, and it becomes the result.
        badkey = True

        If initialEmpowerStats() = False Then
            chkMsdfile = False
            Exit Function
        End If

        ' The attribute is set to Normal here and set back to Hidden after the whole file has been
        ' read.
        System.IO.File.SetAttributes(a0.msdFName, IO.FileAttributes.Normal)
        If Not System.IO.File.Exists(a0.msdFName) Then
            chkMsdfile = False
            Exit Function
        End If

        Dim rd As New System.IO.StreamReader(a0.msdFName, System.Text.Encoding.GetEncoding(rencode))

        If rd.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If

        ' The first line carries nothing that is used, and the second holds bitness and default
        ' version separated by "@@".
        rd.ReadLine()
        If rd.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If

        s = Split(rd.ReadLine, "@@")

        ' Bitness and version are only overwritten for an exact "x64" or "i386" and for a
        ' four-character version, so other values keep what a0 held before.
        If s(0) = "x64" Then
            a0.osbitstr = "x64"
        End If
        If s(0) = "i386" Then
            a0.osbitstr = "i386"
        End If

        If Len(s(1)) = 4 Then
            a0.RdefaultVersion = s(1)
        End If

        'user ID, expire date
        If rd.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If
        ' This line needs four fields: field 1 must match a0.userid on its first 12 characters
        ' ignoring case, field 2 must be numeric, and field 3 must give a 10-character date
        ' through ymd10. Fewer fields only clear badkey, while short email or password lines below
        ' return False.
        s = Split(revx(rd.ReadLine, 29), "@@")
        If UBound(s) < 3 Then
            badkey = False
        Else
            If StrComp(Mid(s(1), 1, 12), Mid(a0.userid, 1, 12), vbTextCompare) <> 0 Then
                badkey = False
            End If
            a0.expireDate = ymd10(Trim(s(3)))

            If IsNumeric(s(2)) = False Then
                badkey = False
            End If
            If Len(a0.expireDate) <> 10 Then
                badkey = False
            End If
        End If

        'user email
        If rd.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If
        s = Split(revx(rd.ReadLine, 29), "@@")
        If UBound(s) < 1 Then
            chkMsdfile = False
            Exit Function
        End If
        ' An email that fails IsValidEmail is blanked and ends the check at once.
        a0.useremail = s(1)

        If IsValidEmail(a0.useremail) = False Then
            a0.useremail = ""
            chkMsdfile = False
            Exit Function
        End If

        'user pwd
        If rd.Peek = -1 Then
            chkMsdfile = False
            Exit Function
        End If
        ' Field 1 is the password and field 2 the user category, so at least three fields are
        ' required.
        s = Split(revx(rd.ReadLine, 29), "@@")
        If UBound(s) < 2 Then
            chkMsdfile = False
            Exit Function
        End If
        a0.userpwd = Trim(s(1))
        If isValidPassword(a0.userpwd) = False Then
            a0.userpwd = ""
            chkMsdfile = False
            Exit Function
        End If
        a0.userCatg = Trim(s(2))
        If IsNumeric(a0.userCatg) = False Then
            ' A non-numeric category is replaced by 9 and the key is marked bad.
            a0.userCatg = 9
            badkey = False
        End If
        ' Expiry is enforced only for categories below 2, so for example category 3 with an
        ' expireDate before a0.tdate still passes.
        If a0.userCatg < 2 And a0.expireDate < a0.tdate Then badkey = False

        ' Each remaining line is a project path; only paths that exist are kept, stored from index
        ' 1 and capped at 40 entries.
        a0.noldproject = 0
        While rd.Peek <> -1
            dname = rd.ReadLine
            If System.IO.File.Exists(dname) Then
                a0.noldproject += 1
                a0.oldproject(a0.noldproject) = dname
                If a0.noldproject >= 40 Then Exit While
            End If
        End While

        rd.Close()

        System.IO.File.SetAttributes(a0.msdFName, IO.FileAttributes.Hidden)

        chkMsdfile = badkey
    End Function

    ''' <summary>
    ''' Returns the largest 12-character physical address string that is not all zeros, so the
    ''' result does not depend on interface order, or an empty string if none qualifies.
    ''' </summary>
    Function getmacaddress()
        Dim maxc As String = ""
        Dim acv As String = ""
        For Each ni As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            acv = Mid(Trim(ni.GetPhysicalAddress.ToString), 1, 12)
            If acv <> "000000000000" Then
                If acv > maxc Then
                    maxc = acv
                End If
            End If
        Next
        maxc = Trim(maxc.ToUpper)
        Return maxc
    End Function

    Function getCPUid() As String
        Dim theSerialNumber As String
        Dim theItems As Object
        Dim objWMIService As Object
        Dim objitem As Object
        ' Binds to the local machine's root\cimv2 WMI namespace with impersonation, and the query
        ' returns one item per processor.
        objWMIService = GetObject("winmgmts:" _
                                & "{impersonationLevel=impersonate}!\\" _
                            & "." _
                            & "\root\cimv2")
        theItems = objWMIService.ExecQuery _
            ("Select * from Win32_Processor")
        theSerialNumber = ""
        For Each objitem In theItems
            theSerialNumber = theSerialNumber & _
                 ", " & objitem.ProcessorId
        Next
        ' Drops the leading ", " added before the first ID, so two processors with IDs A and B
        ' give "A, B".
        If theSerialNumber.Length > 0 Then theSerialNumber = theSerialNumber.Substring(2)

        Return theSerialNumber
    End Function

    ''' <summary>
    ''' Each character is upper-cased and looked up in validChr ignoring case, so any case passes;
    ''' an empty name returns True.
    ''' </summary>
    Function IsValidString(ByVal name As String, Optional ByVal validChr As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.:\/_-") As Boolean
        Dim nname As Integer
        Dim i As Integer
        nname = Len(name)
        Dim chr As String = ""
        For i = 1 To nname
            chr = Mid(name, i, 1).ToUpper
            If InStr(validChr, chr, vbTextCompare) <= 0 Then
                Return False
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' Null or empty input fails. The first character must be a letter and the rest letters, digits
    ''' or underscore, so "a_1" passes and "1a" fails.
    ''' </summary>
    Function IsValidPName(ByVal name As String) As Boolean
        Dim nname As Integer
        Dim i As Integer
        Dim valid As Boolean = True
        Dim chr As String = ""
        If String.IsNullOrEmpty(name) Then
            valid = False
            IsValidPName = valid
            Exit Function
        End If

        nname = Len(name)
        For i = 1 To nname
            chr = Mid(name, i, 1).ToUpper
            If i > 1 Then
                ' And binds tighter than Or, so this reads as letter, or underscore, or digit.
                If chr <= "Z" And chr >= "A" Or chr = "_" Or chr <= "9" And chr >= "0" Then
                Else
                    valid = False
                    Exit For
                End If
            Else
                If chr <= "Z" And chr >= "A" Then
                Else
                    valid = False
                    Exit For
                End If
            End If
        Next
        IsValidPName = valid

    End Function

    ''' <summary>
    ''' Only the last character is examined. A single non-letter gives "", and a longer string loses
    ''' one trailing character that is not a letter, a digit or in allowChr, so "ab$$" becomes
    ''' "ab$".
    ''' </summary>
    Public Function validateTxt(ByVal tt As String, Optional ByVal allowChr As String = "") As String
        If tt = "" Then
            validateTxt = ""
            Exit Function
        End If
        If Len(tt) = 1 And Not ((tt >= "A" And tt <= "Z") Or (tt >= "a" And tt <= "z")) Then
            validateTxt = ""
            Exit Function
        End If
        Dim c As String
        c = Mid(tt, Len(tt), 1)
        If Not ((c >= "A" And c <= "Z") Or (c >= "a" And c <= "z") Or (c >= "0" And c <= "9") Or InStr(allowChr, c, vbTextCompare) > 0) Then
            tt = Mid(tt, 1, Len(tt) - 1)
        End If
        validateTxt = tt
    End Function

    Public Function IsValidEmail(ByVal email As String) As Boolean
        ' Return true if email is in valid e-mail format.
        Dim sFilter As String
        sFilter = "^[-a-zA-Z0-9_][-.a-zA-Z0-9_]*@[-.a-zA-Z0-9]+(\.[-.a-zA-Z0-9]+)*\.(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|tv|[a-zA-Z]{2})$"
        Dim regex As New System.Text.RegularExpressions.Regex(sFilter, System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace)
        Dim bvalue As Boolean = False

        If String.IsNullOrEmpty(email) Then
            bvalue = False
        Else
            bvalue = regex.IsMatch(email.ToLower)
        End If
        IsValidEmail = bvalue
    End Function

    Function isValidPassword(ByVal pwd As String)

        ' Length must be 4 to 20 characters inclusive, and none of > < = ( ) space , ; may appear,
        ' so "pass;1" fails.
        If Len(pwd) > 20 Or Len(pwd) < 4 Then
            isValidPassword = False
            Exit Function
        End If

        If InStr(pwd, ">", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, "<", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, "=", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, "(", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, ")", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, " ", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, ",", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If
        If InStr(pwd, ";", vbTextCompare) > 0 Then
            isValidPassword = False
            Exit Function
        End If

        isValidPassword = True

    End Function

    Function IsInArray(ByVal FindValue, ByVal arrSearch) As Boolean
        ' Return True if FindValue is an element of arrSearch.
        Dim sSearch As String
        On Error GoTo BadSearch

        If Not IsArray(arrSearch) Then
            IsInArray = False
            Exit Function

        ElseIf Not IsNumeric(FindValue) Then
            ' Only the search value is upper-cased; the elements are joined as they are and
            ' compared in binary mode, so "abc" matches an element "ABC" but not "abc".
            FindValue = UCase(FindValue)
        End If
        sSearch = Chr(0)
        sSearch = sSearch & Join(arrSearch, Chr(0)) & Chr(0)
        FindValue = Chr(0) & FindValue & Chr(0)

        IsInArray = (InStr(1, sSearch, FindValue, vbBinaryCompare) > 0)
        Exit Function

' Any error while joining or searching gives False rather than being raised.
BadSearch:
        IsInArray = False

    End Function

    Function IsVNameExist(ByVal varname As String) As Boolean
        On Error Resume Next
        Dim fstr As String = a0.strvname

        ' Names from vtxt entries nv+1 to nnv (the text before each first Chr(0), trimmed) are
        ' added to a0.strvname, each ending in Chr(0).
        For j = a0.nv + 1 To a0.nnv
            fstr = fstr & Split(a0.vtxt(j), Chr(0))(0).Trim & Chr(0)
        Next
        ' The name is trimmed and upper-cased, but the appended names are not, so a match needs
        ' them stored in upper case.
        Dim vvr As String = Chr(0) & Trim(UCase(varname)) & Chr(0)
        If InStr(1, Chr(0) & fstr, vvr, vbBinaryCompare) > 0 Then
            IsVNameExist = True
        Else
            IsVNameExist = False
        End If
    End Function

    Function IsInListStr(ByVal findStr, ByVal searchStr, ByVal delim) As Boolean
        ' Return True if FindValue is in the searchStr.
        'searchStr - string delimited by delim
        'findStr - string
        'delim - delimter character
        Dim sSearch As String
        Dim s As String

        ' Case-sensitive whole-item test: "b" is found in "a,bc,b" with delimiter ",", while "c"
        ' is not.
        s = Chr(0) & Replace(searchStr, delim, Chr(0)) & Chr(0)

        sSearch = Chr(0) & findStr & Chr(0)

        Return InStr(1, s, sSearch, vbBinaryCompare) > 0

    End Function

    ''' <summary>
    ''' Late-bound, so any object with items.count and indexable items works; it matches an item's
    ''' ToString ignoring case, and gives False for an empty findStr or an empty list.
    ''' </summary>
    Function isInListBox(ByVal findStr As Object, ByRef searchObj As Object) As Boolean
        Dim i As Integer = 0

        If (searchObj.items.count > 0) And (findStr > "") Then
            For k = 0 To searchObj.items.count - 1
                If StrComp(findStr, searchObj.items(k).ToString, vbTextCompare) = 0 Then
                    i = 1
                    Exit For
                End If
            Next
        End If
        isInListBox = (i > 0)

    End Function

    ''' <summary>
    ''' Keyed by the trimmed text of subitem 1. For each item with a non-blank key and enough
    ''' subitems, it takes column theSubitemNumber for the first item with each key only. Keys A, B,
    ''' A with values 1, 2, 3 and delim "," give "1,2".
    ''' </summary>
    Function joinListViewVarName(ByRef theListview As Object, ByVal theSubitemNumber As Integer, ByVal delim As String, Optional ByVal nonblank As Boolean = False) As String
        Dim ss As String = ""
        Dim ap As String = ""
        Dim first As String = ""

        If theListview.items.count = 0 Then
            joinListViewVarName = ""
            Exit Function
        End If

        For k = 0 To theListview.items.count - 1
            ss = theListview.items(k).subitems(1).text.trim
            If (theListview.items(k).subitems.count > theSubitemNumber) And (ss > " ") Then
                If first = "" Then
                    first = ss
                    ap = theListview.items(k).subitems(theSubitemNumber).text.trim
                Else
                    If InStr(1, delim & first & delim, delim & ss & delim, vbBinaryCompare) = 0 Then
                        first = first & delim & ss
                        ap = ap & delim & theListview.items(k).subitems(theSubitemNumber).text.Trim
                    End If
                End If
            End If
        Next

        joinListViewVarName = Trim(ap)

    End Function

End Module
