' Stand-in for the vendor web service (wb3w / wb3wx) on 127.0.0.1: answers the program's requests in the shapes it parses; sign-in and register always refuse.
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Module Server
    Const SEP As String = "##<->##"
    Const RCODE As String = "###R code###"
    Dim dataDir As String

    ' The TextBox controls of src/all_Rfunction.Designer.vb; each gets its section from rlib/<name>.R.
    ReadOnly rlibNames As String() = {"stat", "glmpred", "gampred", "recodevar", "zscorevar1", "zscorebygroup1", "zscorevar",
        "zscorebygroup", "groupvarbypctl", "groupvar", "rankbygroup", "rankvar", "datadst", "zscorevname", "datadsthtm", "mltid",
        "printTxt", "writeMatrix2Html", "cmb2catgvar", "countRepeats", "matchStr", "bcTransform", "createDST", "readEPD",
        "strMultiReplace", "allOthers", "htmldatabook", "date2ymdhns", "countTotal"}

    Function Main(args As String()) As Integer
        Dim port As String = Environment.GetEnvironmentVariable("ALVIVIO_SERVER_PORT")
        dataDir = Environment.GetEnvironmentVariable("ALVIVIO_SERVER_DIR")
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = args(i + 1)
            If args(i) = "--dir" Then dataDir = args(i + 1)
        Next
        If String.IsNullOrEmpty(port) Then port = "8631"
        If String.IsNullOrEmpty(dataDir) Then
            ' The exe sits in stubs/server/bin/<cfg>/net48: go up to the folder holding server.vbproj.
            Dim d As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "server.vbproj"))
                d = d.Parent
            End While
            If d Is Nothing Then
                Console.Error.WriteLine("server: data folder not found, give --dir or ALVIVIO_SERVER_DIR")
                Return 1
            End If
            dataDir = d.FullName
        End If
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("server: http://127.0.0.1:" & port & "/alvivio/ data " & dataDir)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Respond(ctx)
            Catch ex As Exception
                Console.Error.WriteLine("server: " & ex.Message)
            End Try
        Loop
    End Function

    Sub Respond(ctx As HttpListenerContext)
        Dim raw As String = ctx.Request.RawUrl
        Dim qpos As Integer = raw.IndexOf("?"c)
        Dim urlPath As String = If(qpos >= 0, raw.Substring(0, qpos), raw)
        Dim q As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If qpos >= 0 Then
            For Each kv As String In raw.Substring(qpos + 1).Split("&"c)
                Dim eq As Integer = kv.IndexOf("="c)
                If eq > 0 Then q(kv.Substring(0, eq)) = kv.Substring(eq + 1) Else If kv <> "" Then q(kv) = ""
            Next
        End If
        Dim name As String = urlPath.Substring(urlPath.LastIndexOf("/"c) + 1)
        Dim body As String = Nothing
        Dim zip As Byte() = Nothing
        If urlPath.StartsWith("/alvivio/", StringComparison.OrdinalIgnoreCase) Then
            If name.Equals("service.aspx", StringComparison.OrdinalIgnoreCase) OrElse name.Equals("service2.aspx", StringComparison.OrdinalIgnoreCase) Then
                body = Answer(q)
            ElseIf Regex.IsMatch(name, "^xfidPackages[^/]*\.txt$", RegexOptions.IgnoreCase) Then
                body = ""
            ElseIf name.Equals("AlviVio_examples.zip", StringComparison.OrdinalIgnoreCase) Then
                ' the example projects: the folder examples/, zipped when asked
                Dim tmp As String = Path.Combine(Path.GetTempPath(), "AlviVio_examples." & Guid.NewGuid().ToString("N") & ".zip")
                ZipFile.CreateFromDirectory(Path.Combine(dataDir, "examples"), tmp)
                zip = File.ReadAllBytes(tmp)
                File.Delete(tmp)
            End If
        End If
        Dim status As Integer = 200
        If body Is Nothing AndAlso zip Is Nothing Then
            status = 404
            body = "<html><head><meta charset=""utf-8""><title>404 Not Found</title></head><body>Not found</body></html>"
        End If
        Console.WriteLine(status & " " & urlPath & " p=" & Arg(q, "p") & " m=" & Arg(q, "m"))
        Dim bytes As Byte() = If(zip, New UTF8Encoding(False).GetBytes(body))
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = If(zip IsNot Nothing, "application/zip", If(name.EndsWith(".txt", StringComparison.OrdinalIgnoreCase), "text/plain; charset=utf-8", "text/html; charset=utf-8"))
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ' A query value, percent-decoded with "+" read as a space.
    Function Arg(q As Dictionary(Of String, String), key As String) As String
        Dim v As String = Nothing
        If Not q.TryGetValue(key, v) Then Return ""
        Return Uri.UnescapeDataString(v.Replace("+", " "))
    End Function

    Function Answer(q As Dictionary(Of String, String)) As String
        Dim p As String = Arg(q, "p")
        Dim m As String = Arg(q, "m")
        ' ss is an opaque token of the program's own encoding: only percent-decoded, never read.
        Dim ss As String = ""
        If q.ContainsKey("ss") Then ss = Uri.UnescapeDataString(q("ss"))
        Select Case p
            Case "regLogin"
                Return "|本服务是本机替身，不接受登录、注册或改密码 (this local stand-in never accepts a sign-in)|"
            Case "chkRegis"
                Return "|1|本服务是本机替身，不发送验证码，也不接受注册 (this local stand-in never registers)|"
            Case "chkss"
                Return "|0|"
            Case "empowerRDTMG"
                Dim sb As New StringBuilder("empowerRDTMG")
                Dim dstkeys As String = ReadData("", "dstkeys.txt").Trim()
                For Each n As String In rlibNames
                    sb.Append(SEP).Append("###").Append(n).Append("###").Append(ReadData("rlib", n & ".R").Replace("{dstkeys}", dstkeys))
                Next
                sb.Append(SEP).Append("###projHTML###").Append(ReadData("rlib", "projHTML.htm"))
                sb.Append(SEP).Append("###projMENU###").Append(ReadData("rlib", "projMENU.htm"))
                Return sb.Append(SEP).Append("###END###").ToString()
            Case "wrtRcode"
                Return CodeReply(p, q, "wrtRcode.R")
            Case "wrtRdtmg"
                Return CodeReply(p, q, "wrtRdtmg_" & Arg(q, "idx") & ".R")
            Case "webtpost"
                Return "<html><head><meta charset=""utf-8""><title>webtpost</title></head><body><pre>" & RCODE & vbLf &
                    WebtoolCode(Arg(q, "x")) & RCODE & ss & RCODE & "</pre></body></html>"
        End Select
        Dim key As String = If(p = "", m, p)
        Dim title As String = key
        If p = "page0" Then
            Dim go As String = Arg(q, "go")
            title = If(go = "createNew" OrElse go = "openProject", go, "AlviVio")
        End If
        Dim page As String = ""
        If Regex.IsMatch(key, "^[A-Za-z0-9_]+$") Then page = ReadData("pages", key & ".htm")
        If page = "" Then page = ReadData("pages", "page.htm")
        Return page.Replace("{title}", WebUtility.HtmlEncode(title)).Replace("{p}", WebUtility.HtmlEncode(key)) _
            .Replace("{m}", WebUtility.HtmlEncode(m)).Replace("{ss}", WebUtility.HtmlEncode(ss))
    End Function

    Function ReadData(folder As String, fname As String) As String
        Dim f As String = Path.Combine(dataDir, folder, fname)
        If File.Exists(f) Then Return File.ReadAllText(f, Encoding.UTF8)
        Return ""
    End Function

    ' p=wrtRcode / p=wrtRdtmg: header, RC (the table index), insertPos (tbn: the table's node is trvw.Nodes(tbn + 1), the
    ' data step's trvw.Nodes(1).Nodes(tbn + 1)), fnm, then the R code between two ###R code### markers.
    Function CodeReply(p As String, q As Dictionary(Of String, String), codeName As String) As String
        Dim fnm As String = Arg(q, "fnm"), idx As String = Arg(q, "idx"), tbn As String = Arg(q, "tbn"), pm As String = Arg(q, "pm")
        Dim msg As String = Nothing
        If Not Regex.IsMatch(idx, "^[0-9]+$") OrElse Not Regex.IsMatch(tbn, "^[0-9]+$") Then
            msg = "请求参数不正确 (bad idx or tbn)"
        ElseIf Not File.Exists(Path.Combine(dataDir, "rcode", codeName)) Then
            msg = "服务未提供此表的R代码 (no R code for " & p & " " & idx & ")"
        End If
        If msg IsNot Nothing Then
            Return "<html><head><meta charset=""utf-8""><title>" & msg & "</title></head><body>" & msg & "</body></html>"
        End If
        Dim body As String = ReadData("rcode", codeName).Replace(vbCrLf, vbLf)
        ' the library functions that the code calls go with it
        For Each f As String In Directory.GetFiles(Path.Combine(dataDir, "rlib"), "*.R")
            If body.Contains(Path.GetFileNameWithoutExtension(f) & "(") Then body = ReadData("rlib", Path.GetFileName(f)).Replace(vbCrLf, vbLf) & vbLf & body
        Next
        Dim code As String = "fnm <- " & RStr(fnm) & vbLf & "idx <- " & RStr(idx) & vbLf & "tbn <- " & RStr(tbn) & vbLf &
            "pm <- " & RStr(pm) & vbLf & body
        Return "<html><head><meta charset=""utf-8""><title>" & p & "</title></head><body><pre>" & SEP & idx & SEP & tbn & SEP &
            fnm & SEP & RCODE & vbLf & code & vbLf & RCODE & vbLf & SEP & "</pre></body></html>"
    End Function

    ' An R string literal holding s.
    Function RStr(s As String) As String
        Dim sb As New StringBuilder("""")
        For Each c As Char In s
            Select Case c
                Case "\"c : sb.Append("\\")
                Case """"c : sb.Append("\""")
                Case ChrW(10) : sb.Append("\n")
                Case ChrW(13) : sb.Append("\r")
                Case ChrW(9) : sb.Append("\t")
                Case Else
                    If AscW(c) < 32 Then sb.Append("\x").Append(AscW(c).ToString("x2")) Else sb.Append(c)
            End Select
        Next
        Return sb.Append("""").ToString()
    End Function

    ' p=webtpost: R code for the web tool form (descriptive statistics of the numbers the user entered), with the markers
    ' webtools.wrtRcode reads kept in R comments.
    Function WebtoolCode(x As String) As String
        Return String.Join(vbLf, {
            "# ##Title##描述统计 (descriptive statistics)##Title##",
            "# ##Output##webtool##Output##",
            "# ##Save2path##.##Save2path##",
            "wt.input <- " & RStr(x),
            "wt.x <- suppressWarnings(as.numeric(strsplit(trimws(wt.input), ""[[:space:],;]+"")[[1]]))",
            "wt.x <- wt.x[!is.na(wt.x)]",
            "sink(""webtool.txt"")",
            "cat(""n ="", length(wt.x), ""\n"")",
            "if (length(wt.x) > 0) { print(summary(wt.x)); cat(""SD ="", sd(wt.x), ""\n"") }",
            "if (length(wt.x) > 1 && sd(wt.x) > 0) print(t.test(wt.x))",
            "sink()", ""})
    End Function
End Module
