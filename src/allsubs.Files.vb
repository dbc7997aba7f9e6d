Imports System.IO
Imports System.IO.Compression

Partial Module allsubs

    '文件名的各部分：路径、带扩展名的文件名、不带扩展名的文件名、不带扩展名的全名、扩展名
    Public Function fname2path(ByVal fname As String) As String
        ' Uses whichever separator, "\" or "/", comes last and returns the text before it. For
        ' example, "C:\a\b.txt" gives p = 5 and returns "C:\a". With no separator the result is
        ' "".
        Dim p As Integer = Math.Max(InStrRev(fname, "\"), InStrRev(fname, "/"))
        If p <= 0 Then Return ""
        Return Mid(fname, 1, p - 1)
    End Function

    Public Function fname2fname(ByVal fname As String) As String
        ' Skips the length of the path part and then trims the separator that follows. For
        ' example, "C:\a\b.txt" gives "\b.txt" and then "b.txt".
        Return Mid(fname, Len(fname2path(fname)) + 1).TrimStart("\"c, "/"c)
    End Function

    Public Function fname2name(ByVal fname As String) As String
        Dim f As String = fname2fname(fname)
        ' Only the last dot of the file name counts, so dots in folder names are ignored and
        ' "b.tar.gz" gives "b.tar".
        Dim p As Integer = InStrRev(f, ".")
        If p <= 0 Then Return f
        Return Mid(f, 1, p - 1)
    End Function

    Public Function fname2pname(ByVal fname As String) As String
        Dim ext As String = fname2extension(fname)
        ' Keeps the path and drops the extension together with its dot, so "C:\a\b.txt" gives
        ' "C:\a\b". A name ending in a dot has an empty extension and is returned unchanged.
        If ext = "" Then Return fname
        Return Mid(fname, 1, Len(fname) - Len(ext) - 1)
    End Function

    Public Function fname2extension(ByVal fname As String) As String
        Dim f As String = fname2fname(fname)
        Dim p As Integer = InStrRev(f, ".")
        If p <= 0 Then Return ""
        Return Mid(f, p + 1)
    End Function

    Public Sub chkdirexist(ByVal dname As String)
        If Not Directory.Exists(dname) Then Directory.CreateDirectory(dname)
    End Sub

    Public Function RemoveWhitespace(ByVal s As String) As String
        ' \s matches every whitespace character, including those inside the text.
        Return System.Text.RegularExpressions.Regex.Replace(s, "\s", "")
    End Function

    Public Function isNumeric1(ByVal s As String) As Boolean
        ' Accepts only an optional sign followed by digits, after trimming. "-12" passes, while
        ' "1.5" and an empty string fail.
        Return System.Text.RegularExpressions.Regex.IsMatch(Trim(s), "^[+-]?[0-9]+$")
    End Function

    Public Function ymd10(ByVal s As String) As String
        ' Text that is not a date comes back unchanged.
        If Not IsDate(s) Then Return s
        Return Format(CDate(s), "yyyy-MM-dd")
    End Function

    '条件文字转成 R 的逻辑表达式: 单个 "=" 为 "==", and/or 为 &/|
    Public Function txt2Rformula(ByVal txt As String, Optional ByVal flag As Boolean = True) As String
        If Trim(txt) = "" Then Return ""
        txt = txt.Replace(" and ", " & ").Replace(" or ", " | ")
        ' Only a lone "=" is doubled. For example, "a=1 and b>=2" becomes "a==1 & b>=2", and an
        ' existing "==" is left alone. The and/or swap applies only to lowercase words with a
        ' space on each side.
        Return System.Text.RegularExpressions.Regex.Replace(txt, "(?<![<>!=])=(?!=)", "==")
    End Function

    '拖入结果变量或样条变量列表, 同变量列表双击时添加的列
    Public Sub dragDropTableListViewYvar(ByRef theListView As Object, ByRef dragToItem As Object, ByVal dist As String, ByVal ylstidx As Integer)
        dragDropTableListView(theListView, dragToItem)
        ' Walks backwards because itm.Remove shifts the rows after it. Only rows with exactly four
        ' columns receive the distribution and link columns.
        For i As Integer = theListView.Items.Count - 1 To 0 Step -1
            Dim itm As ListViewItem = theListView.Items(i)
            If itm.SubItems.Count <> 4 Then Continue For
            Dim ylab As String = itm.SubItems(3).Text.Trim
            If dist = "." Then
                itm.SubItems.Add(".")
            ElseIf dist = "Breslow" Then
                If ylab = "2" Or ylab = "1" Then
                    itm.SubItems.Add("Breslow") : itm.SubItems.Add(" ")
                Else
                    itm.Remove()
                End If
            ElseIf ylab = "2" Then
                itm.SubItems.Add("Binomial") : itm.SubItems.Add("Logit")
            ElseIf ylstidx = 2 And Val(ylab) > 2 And Val(ylab) <= 5 Then
                itm.SubItems.Add("Ordinal") : itm.SubItems.Add(" ")
            ElseIf ylstidx <> 2 Or Val(ylab) = 0 Or Val(ylab) > 5 Then
                itm.SubItems.Add("Gaussian") : itm.SubItems.Add("Identity")
            End If
        Next
    End Sub

    '下载文件到 msdpath & destSub, unzip 为真时解压
    Public Function downloadfiles(ByVal src As String, ByVal destSub As String, ByVal unzip As Boolean, ByVal fullUrl As Boolean, ByVal flag As Boolean) As Boolean
        Dim url As String = src
        ' A relative src is resolved against the part of wb3w before its last slash.
        If Not fullUrl Then url = fname2path(a0.wb3w) & "/" & src
        Dim dest As String = a0.msdpath & destSub
        chkdirexist(dest)
        Dim fname As String = dest & "\" & fname2fname(src)
        Try
            Using wc As New System.Net.WebClient()
                wc.DownloadFile(url, fname)
            End Using
            If unzip Then
                ' The archive is unpacked into its own folder and then deleted.
                ZipFile.ExtractToDirectory(fname, dest)
                File.Delete(fname)
            End If
            Return True
        Catch ex As Exception
            ' Any failure removes the partial file and returns False.
            If File.Exists(fname) Then File.Delete(fname)
            Return False
        End Try
    End Function

    Public Sub getDTMG()
        a0.wbgetDTMG.Navigate(a0.wb3w & "?p=empowerRDTMG&dd=" & transEmailPassword(ssid, 31))
    End Sub

    '服务器传来的 R 函数和网页模板放入 all_Rfunction 的同名控件
    Public Sub wb2text(ByVal wbtext As String, ByVal url As String)
        Dim secs() As String = Split(wbtext, "##<->##")
        ' A response without a final "###END###" section is ignored entirely.
        If UBound(secs) < 1 OrElse Trim(secs(UBound(secs))) <> "###END###" Then Exit Sub
        For i As Integer = 1 To UBound(secs) - 1
            ' For example, section "###rf1###code" gives p = 7, name "rf1" and text "code".
            ' Section 0 is never read.
            Dim p As Integer = InStr(4, secs(i), "###")
            ' A malformed section stops the loop. Earlier sections stay applied, but wrtRfunc is
            ' not set.
            If Mid(secs(i), 1, 3) <> "###" Or p <= 0 Then Exit Sub
            Dim cname As String = Mid(secs(i), 4, p - 4)
            Dim ctext As String = Mid(secs(i), p + 3)
            If all_Rfunction.Controls.ContainsKey(cname) Then
                Dim c As Control = all_Rfunction.Controls(cname)
                If TypeOf c Is WebBrowser Then
                    CType(c, WebBrowser).DocumentText = ctext
                Else
                    ' Turning CR LF into LF and then every LF into CR LF gives uniform CR LF line
                    ' breaks without doubling any.
                    c.Text = ctext.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                End If
            End If
        Next
        a0.wrtRfunc = True
    End Sub

    '首次运行（尚无授权文件）: 准备 msdpath, 登录后安装 R 包, 需手动登录
    Public Function initialEmpowerStats() As Boolean
        If File.Exists(a0.msdFName) Then Return True
        chkdirexist(a0.msdpath)
        a0.newinstall = 1
        Return False
    End Function

End Module
