Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.IO.Compression
Imports System.Web
Imports System.Text
Imports System.Security
Imports System.Net.NetworkInformation

Public Class a0

    Public createNewVarbyR As Boolean, validMsdFile As Boolean, geemyvar As Boolean, rememberme As Boolean, wrtRfunc As Boolean, chkmsd As Boolean
    Public wkpath As String, dstname As String, ssdname As String, ssdpath As String, projname As String, projdesp As String, chkmsdStr As String, myPath As String, myPath0 As String
    Public username As String, userid As String, useremail As String, userpwd As String, webaddress As String, bindcov1 As String, bindcov2 As String, lastdate As String, empowerUcode As String, RdefaultVersion As String, osbitstr As String
    ''' <summary>
    ''' For each variable index, bgn and edn hold the first and last row of that variable's block in
    ''' vt. Readdst fills them for the dataset's own variables and ReadNewVarDst fills them for
    ''' derived ones. Index 0 collects lines that belong to no matched block.
    ''' </summary>
    Public bgn(3000) As Integer, edn(3000) As Integer
    Public nv As Integer, nnv As Integer, nobs As Integer, vidx As Integer, nvt As Integer, npopslt As Integer
    ''' <summary>
    ''' vt holds the raw distribution lines: rows 1 to nvt come from the .dst file and rows after
    ''' nvt come from the derived-variable file. vtxt(k) is a Chr(0)-joined record for variable k,
    ''' built in Readdst.
    ''' </summary>
    Public vt(30000) As String, vtxt(3000) As String, sltvars As String, vname(3000) As String, vtype(3000) As String, vlabel(3000) As String, popslt(15) As String, strvname As String, vvidx As String
    ''' <summary>
    ''' The table and data-management arrays are used from index 1 up to ntable and ndtmg. Index 0
    ''' is left unused.
    ''' </summary>
    Public strtbtitle(500) As String, strtbparm(500) As String, strtbvset(500) As String, strtdtitle(200) As String, strtdparm(200) As String, strtdvset(200) As String, ntable As Integer, ndtmg As Integer
    Public nprojhost As Integer
    Public xvar As String, yvar As String, covf As String, covp As String, colvar As String, byvar As String, geesubj As String, geetype As String, dec As String, ftStr As String, svydesign As String
    Public startdatetime As DateTime
    Public empowerDate As String, exampleProjDate As String, myVerDate As String, tdate As String, msdFName As String, sasexename As String, computerName As String, msdpath As String
    Public expireDate As String, userCatg As Integer, sn As Integer, projhost As Integer, autoLogin As Integer
    Public runpcR = True
    Public noldproject As Integer, RwrtNrun As Integer, pdfwd As Integer, pdfht As Integer
    Public oldproject(50) As String, headline(10) As String, addMenu As String, addForm As String

    Public wb3w As String, wb3wx As String, RSourcePath As String, tabl As String, RFexpress As String, RnvformulaStr As String, tblChked As String, markch As String
    Public basePkgs() As String, wbpackage As String, popmsg As String, ipclient As String, countryCode As String, tCountry As String, RlibraryUpdate As String

    Public loginstatus = 0, newinstall = 0
    Public lastChkTime As Date
    ''' <summary>
    ''' Filled from the login reply by tstrp1. Readdst uses elements 1 to 6 as the section and
    ''' keyword markers it looks for in the .dst file.
    ''' </summary>
    Public tstr(6) As String

    '登录回复第 8 字段: .dst 关键字, 原样保存
    Sub tstrp1(ByVal field As String)
        ' Split replaces the whole array, so its size follows the number of "~" pieces. Readdst
        ' reads indexes 1 to 6, so the field needs at least seven pieces.
        tstr = Split(field, "~")
    End Sub

    ''' <summary>
    ''' Resets per-project analysis state before a project is opened or started. When newProj is
    ''' True, the working path, dataset names and description survive, so the caller can set them
    ''' before Readdst runs.
    ''' </summary>
    Sub a0_refresh(newProj As Boolean)
        nv = 0
        nnv = 0
        nobs = 0
        vidx = 1
        npopslt = 0
        vvidx = ""
        TopMost = False

        If Not newProj Then
            wkpath = ""
            dstname = ""
            ssdname = ""
            ssdpath = ""
            projdesp = ""
            lastdate = ""
        End If

        bindcov1 = ""
        bindcov2 = ""
        sltvars = ""
        yvar = ""
        xvar = ""
        covf = ""
        covp = ""
        colvar = ""
        byvar = ""
        geesubj = ""
        geetype = ""
        svydesign = ""
        startdatetime = Now()

        ' The clearing loops start at 1 to match how the table arrays are filled. The counts are
        ' zeroed afterwards so no stale entries are counted.
        If ntable > 0 Then
            For i = 1 To ntable
                strtbtitle(i) = ""
                strtbparm(i) = ""
                strtbvset(i) = ""
            Next
        End If
        ntable = 0

        If ndtmg > 0 Then
            For i = 1 To ndtmg
                strtdtitle(i) = ""
                strtdparm(i) = ""
                strtdvset(i) = ""
            Next
        End If
        ndtmg = 0
        ' ReDim without Preserve allocates fresh arrays, which empties every slot, including those
        ' past nv or nvt left by a larger earlier dataset.
        ReDim vt(30000), vtxt(3000), popslt(15), vname(3000), vtype(3000), vlabel(3000), bgn(3000), edn(3000)

        System.Windows.Forms.Clipboard.Clear()
    End Sub

    Function Getverdate()
        Dim xx() As String
        xx = Split(My.Application.Info.Version.ToString(), ".")
        xx(0) = "20"
        If Len(xx(1)) = 1 Then xx(1) = "0" & xx(1)
        If Len(xx(2)) = 1 Then xx(2) = "0" & xx(2)
        If Len(xx(3)) = 1 Then xx(3) = "0" & xx(3)
        Return xx(0) & xx(1) & "-" & xx(2) & "-" & xx(3)
    End Function

    ''' <summary>
    ''' Startup sequence: reject unusable user names and paths, build the machine identity, check
    ''' the local msd file, then navigate wbterm. Its DocumentCompleted handler continues into
    ''' login.
    ''' </summary>
    Private Sub a0_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pdfwd = 6
        pdfht = 6
        headline(0) = "EmpowerStats(易侕统计)：使数据分析变得简单"
        RwrtNrun = 1
        ftStr = "于 " & Format(Now, "yyyy-MM-dd") & " 使用 EmpowerStats(易侕统计)软件(http://www.analysis-suite.example)和R软件生成。"
        Dim uname = System.Environment.UserName.ToString
        ' Exit Sub after Close keeps the rest of the setup from running on a form that is already
        ' closing.
        If Not IsValidString(uname, ".ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_-") Then
            MsgBox("Windows 用户名不能有空格与中文字符: " & uname & vbCrLf & vbTab & "Please install AlviVio under another Windows user!")
            Me.Close()
            Exit Sub
        End If
        ' myPath is the forward-slash form of the application-data folder, and myPath0 keeps the
        ' backslash form of the same folder.
        myPath = Replace(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\AlviVio", "\", "/")
        myPath0 = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\AlviVio"
        startdatetime = Now()
        rememberme = True
        chkmsdStr = "empower"

        tdate = Format(Now, "yyyy-MM-dd")
        ' userid joins the CPU id and the first 12 characters of the MAC address. LoginPost later
        ' checks characters 4 and 10 of this string against field 2 of the server reply.
        userid = getCPUid() & "." & Mid(getmacaddress(), 1, 12)
        If Len(userid) < 12 Then
            MsgBox("未知的错误！")
            Me.Close()
        End If
        msdpath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\AlviVio"
        If Not IsValidString(msdpath, "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789.:\/_-") Then
            MsgBox("系统路径：" & msdpath & "含中文/空格或其它不能被接受的字符, 请更改系统路径名。")
            Me.Close()
        End If
        msdFName = msdpath & "\Empower(R).msd"
        myVerDate = Getverdate()

        computerName = (System.Environment.MachineName & "-" & System.Environment.UserName).Replace(">", "")

        tabl = ""
        tblChked = ""

        wrtRfunc = False
        userCatg = 2

        all_Rfunction.lblauthorize.Text = "0"
        btnstart.Enabled = False
        System.Windows.Forms.Clipboard.Clear()
        ' Wbterm_DocumentCompleted reads chkmsd to choose between automatic login and showing the
        ' login form.
        chkmsd = chkMsdfile()

        ' The architecture is only looked up when osbitstr is not already one of the two folder
        ' names used in the Rterm paths.
        If osbitstr <> "i386" And osbitstr <> "x64" Then osbitstr = GenerateArchitecture()
        wbterm.Navigate(wb3w & "?p=&m=termofuseCH")

    End Sub
    ''' <summary>
    ''' Compares the server build date with the local one as "yyyy-MM-dd" strings. If both are set
    ''' and the server date is not newer, the OK button is disabled. If the server date is empty,
    ''' the message just says an update is needed. Otherwise the user is asked. The dialog is shown
    ''' in every case.
    ''' </summary>
    Sub UpdateEmpower()
        Dim giveneeds2update As Boolean = True, msgstr As String
        empowerDate = Trim(empowerDate)
        myVerDate = Trim(myVerDate)
        msgstr = "新版本 (产生于 " & empowerDate & ") 已发布！ "
        msgstr = msgstr & vbCrLf & vbCrLf & "你的版本生成于 " & myVerDate
        If empowerDate > "" And myVerDate > "" And empowerDate <= myVerDate Then
            giveneeds2update = False
            msgstr = msgstr & vbCrLf & vbCrLf & "你的软件版本已更新！"
        ElseIf empowerDate = "" Then
            msgstr = "你的软件版本需要更新！"
        Else
            msgstr = msgstr & vbCrLf & vbCrLf & "你要更新到新版本吗？"
        End If
        a0_updateMe.txtversion.Text = msgstr
        If Not giveneeds2update Then a0_updateMe.OK_Button.Enabled = False
        UpdateMe()
    End Sub
    ''' <summary>
    ''' On OK, deletes earlier setup files, downloads the installer, writes a one-line batch file
    ''' that runs the quoted msi path, launches it, and closes this form. The form also closes when
    ''' the download fails.
    ''' </summary>
    Sub UpdateMe()
        a0_updateMe.ShowDialog()
        If a0_updateMe.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim updateBatchFile As String, setuppath As String
            For Each fn As String In Directory.GetFiles(msdpath, "AlviVio*_setup*")
                File.Delete(fn)
            Next
            updateBatchFile = msdpath & "\AlviVio_update.bat"
            setuppath = msdpath & "\" & My.Application.Info.AssemblyName & "_setup.msi"
            If downloadfiles(My.Application.Info.AssemblyName & "_setup.msi", "", False, False, True) Then
                ' rencode is the file encoding received in the login reply. Every text file here
                ' is read and written with it.
                Dim s1 As StreamWriter = New StreamWriter(updateBatchFile, False, System.Text.Encoding.GetEncoding(rencode))
                s1.WriteLine("""" & setuppath & """")
                s1.Close()
                Shell(updateBatchFile, AppWinStyle.NormalFocus)
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only runs for user categories up to 7, the same limit LoginPost uses. The order is: offer an
    ''' update, fetch listed and base R packages, confirm Rterm.exe exists, save the msd file, show
    ''' a waiting page, and call getDTMG. The reply to getDTMG arrives in
    ''' WbgetDTMG_DocumentCompleted.
    ''' </summary>
    Private Sub Btnstart_Click(sender As System.Object, e As System.EventArgs) Handles btnstart.Click

        If userCatg <= 7 Then
            ' String comparison of two "yyyy-MM-dd" values, so a later server date sorts higher.
            If empowerDate > myVerDate Then
                UpdateEmpower()
            End If
            GetRpackage(wbpackage, RlibraryUpdate)
            chkRbasePkgs()
            ' sasexename holds the Rterm.exe path for the default R folder and the current
            ' architecture.
            sasexename = msdpath & "\" & RdefaultVersion & "\bin\" & osbitstr & "\Rterm.exe"
            If Not File.Exists(sasexename) Then
                MsgBox("R not installed successfully!")
                Exit Sub
            End If

            a1_openproject.writemsd()
            Dim status As String = "<html><meta charset = 'utf-8' ><body><center><font size='-0.5'>下载统计分析模块 ...... 请稍等！</font></center></body></html>"
            wbterm.Document.Write(status)
            getDTMG()
        End If

    End Sub

    ''' <summary>
    ''' Parses the .dst file in three parts. First a header, read until a line equals tstr(1), with
    ''' fixed-column keywords whose values start at column 25. Then nv variable lines giving name,
    ''' type, label and an optional value-label list. Then, after two skipped lines, the
    ''' per-variable distribution blocks. Returns False only when the file is missing.
    ''' </summary>
    Function Readdst(newProj As Boolean) As Boolean

        If Not File.Exists(wkpath & "\" & dstname) Then
            MsgBox("数据分布文件（.dst file）未找到！")
            Readdst = False
            Exit Function
        End If

        Dim fp1 As StreamReader, fp As Integer
        Dim str1 As String, ss1 As String, ds1 As String
        fp1 = New StreamReader(wkpath & "\" & dstname, System.Text.Encoding.GetEncoding(rencode))
        str1 = ""
        ss1 = ""
        ds1 = ""
        ' From here on, any runtime error skips its statement. For example, a non-numeric count
        ' leaves nobs or nv at the value a0_refresh set.
        On Error Resume Next
        While str1 <> tstr(1) AndAlso fp1.Peek <> -1
            str1 = Trim(fp1.ReadLine())
            If Trim(Mid(str1, 1, 14)) = tstr(2) Then ss1 = Mid(str1, 25)
            If Trim(Mid(str1, 1, 13)) = tstr(3) Then ds1 = Mid(str1, 25)
            ' Subtracting 0 forces the trimmed text to a number before it is stored.
            If Trim(Mid(str1, 1, 14)) = tstr(4) Then nobs = Trim(Mid(str1, 25)) - 0
            If Trim(Mid(str1, 1, 14)) = tstr(5) Then nv = Trim(Mid(str1, 25)) - 0
        End While
        ' Names already set by the caller win; values from the file only fill empty ones.
        If ssdname = "" Then ssdname = ss1
        If ssdpath = "" Then ssdpath = ds1

        Dim linedataM As String, dd() As String, pos1 As Integer, pos2 As Integer, xv As Integer, dd2() As String, n2 As Integer, n3 As Integer
        pos1 = 0 : pos2 = 0
        Dim wek2 As String() = New String(nv + 1) {}
        Dim vmk2 As String() = New String(nv + 1) {}
        For fp = 1 To nv
            linedataM = Trim(fp1.ReadLine)
            ' Column positions come from the first variable line only: pos1 is where the second
            ' token starts and pos2 where the third starts. For "AGE   num   Age in years", pos1
            ' is 7 and pos2 is 13. Later lines are cut at the same columns, so the list must be
            ' fixed-width.
            If pos1 = 0 Or pos2 = 0 Then
                dd = Split(StrmultipleSpace2oneSpace(linedataM), " ")
                pos1 = InStr(linedataM, dd(1))
                If UBound(dd) > 1 Then pos2 = InStr(pos1, linedataM, dd(2))
            End If
            ' Names are stored upper-cased and without tabs. That form is also what ReadNewVarDst
            ' and strvname use.
            vname(fp) = Replace(Trim(Mid(linedataM, 1, pos1 - 1)), Chr(9), "").ToUpper.Trim
            If pos2 > pos1 Then
                vtype(fp) = Trim(Mid(linedataM, pos1, pos2 - pos1)).Trim
                ' After the type column, text up to the first tab is the label and the next
                ' tab-separated piece is the value-label list.
                dd2 = Split(Mid(linedataM, pos2), Chr(9))
                vlabel(fp) = dd2(0)
                ' Double quotes, apostrophes and colons in labels become spaces.
                vlabel(fp) = Replace(vlabel(fp), Chr(34), " ")
                vlabel(fp) = Replace(vlabel(fp), "'", " ")
                vlabel(fp) = Replace(vlabel(fp), ":", " ")
                If vlabel(fp) = "NA" Or vlabel(fp) = "" Then vlabel(fp) = vname(fp)
                If UBound(dd2) > 0 Then
                    Dim ddd0() As String, lb0 As String, vl0 As String
                    ' The value-label list is "code=label" pieces joined by "|", and pieces
                    ' without "=" are ignored. For example, "1=Male|2=Female" gives codes
                    ' "1<tab>2" in wek2 and labels "Male<tab>Female" in vmk2.
                    ddd0 = Split(dd2(1), "|")
                    lb0 = "" : vl0 = ""
                    For n2 = 0 To UBound(ddd0)
                        n3 = InStr(1, ddd0(n2), "=")
                        If n3 > 0 Then
                            If lb0 = "" Then
                                lb0 = Mid(ddd0(n2), 1, n3 - 1) : vl0 = Mid(ddd0(n2), n3 + 1)
                            Else
                                lb0 = lb0 & Chr(9) & Mid(ddd0(n2), 1, n3 - 1) : vl0 = vl0 & Chr(9) & Mid(ddd0(n2), n3 + 1)
                            End If
                        End If
                    Next
                    If lb0 > "" Then
                        wek2(fp) = lb0
                    Else
                        wek2(fp) = ""
                    End If
                    If vl0 > "" Then
                        vmk2(fp) = vl0
                    Else
                        vmk2(fp) = ""
                    End If
                End If
            Else
                ' A line with only a name and a type gets the name as its label and no value
                ' labels.
                vtype(fp) = Trim(Mid(linedataM, pos1))
                vlabel(fp) = vname(fp)
                wek2(fp) = ""
                vmk2(fp) = ""
            End If
        Next
        ' These two lines between the variable list and the distribution blocks are discarded.
        fp1.ReadLine()
        fp1.ReadLine()
        xv = 0 : fp = 0
        While fp1.Peek <> -1
            linedataM = fp1.ReadLine
            If InStr(linedataM, "****** THE END ******") <= 0 Then
                xv = xv + 1 : vt(xv) = linedataM
                ' A line starting with a non-blank character opens the next block, so block k is
                ' assumed to belong to variable k. edn is updated on every line, so a block ends
                ' on the line before the next header.
                If Mid(linedataM, 1, 1) > " " Then fp = fp + 1 : bgn(fp) = xv
                edn(fp) = xv
            End If
        End While
        fp1.Close()
        ' nvt marks where ReadNewVarDst starts appending derived-variable lines.
        nvt = xv


        ' For a new project, decides per variable whether it is categorical. When the second line
        ' of its block begins with tstr(6), the rows from bgn+2 to edn-2 are read as distinct
        ' values, taking the text before the last space of each row. Values ".", "" and "NA" and
        ' those containing "|" are skipped. j0 counts the kept values, and theline joins them with
        ' tabs.
        If newProj Then
            Dim theline As String, line2() As String, wyvar0 As Boolean, zvar0 As Boolean
            Dim line3 As String, j0 As Integer, q1 As String, q2 As String, q3 As String
            For fp = 1 To nv
                line2 = Split(LTrim(vt(bgn(fp) + 1)), " ")
                wyvar0 = False : zvar0 = False
                If line2(0) = tstr(6) Then
                    theline = "" : j0 = 0
                    For xv = bgn(fp) + 2 To edn(fp) - 2
                        q1 = Trim(vt(xv))
                        q2 = Trim(Mid(q1, 1, InStrRev(q1, " ")))
                        q2 = Replace(q2, Chr(9), "")
                        If InStr(q2, "|") <= 0 Then line3 = q2 Else line3 = ""
                        If line3 <> "." And line3 > "" And line3.ToUpper <> "NA" Then
                            j0 = j0 + 1
                            If j0 = 1 Then
                                theline = line3
                            Else
                                theline = theline & Chr(9) & line3
                            End If
                            ' wyvar0 records that a numeric value has a decimal point, and zvar0
                            ' records that some value is non-numeric.
                            If IsNumeric(line3) Then
                                If InStr(line3, ".", CompareMethod.Text) > 0 Then wyvar0 = True
                            Else
                                zvar0 = True
                            End If
                        End If
                    Next
                Else
                    ' Setting j0 to 0 marks the variable as continuous. theline is assigned "0"
                    ' through implicit conversion.
                    j0 = 0 : theline = 0
                End If
                ' The user is only asked when all kept values are numeric, at least one has a
                ' decimal point and there are more than four. Answering Yes sets j0 to 0, which
                ' marks the variable continuous.
                If wyvar0 And Not zvar0 And j0 > 4 Then
                    q3 = vname(fp) & " 只有 " & j0 & " 个不同的取值，被看作分类变量." & vbCrLf & theline & vbCrLf & vbCrLf & "你要把它当作连续性变量分析吗?"
                    If MsgBox(q3, vbYesNo) = vbYes Then j0 = 0
                End If

                Dim vm21 As String = theline
                ' When the value-label codes equal the collected values exactly, in the same
                ' order, the labels replace the raw values as display text.
                If wek2(fp) > "" And wek2(fp) = theline Then vm21 = vmk2(fp)
                ' Record layout, split on Chr(0): name, distinct-value count (0 means continuous),
                ' values, type, label, display values.
                vtxt(fp) = vname(fp) & Chr(0) & j0 & Chr(0) & theline & Chr(0) & vtype(fp)
                vtxt(fp) = vtxt(fp) & Chr(0) & vlabel(fp) & Chr(0) & vm21
            Next
            ' nnv equal to nv means no derived variables exist yet.
            nnv = nv
        Else
            ' Passing no argument leaves recur False, so a missing derived-variable file is not
            ' regenerated from here.
            ReadNewVarDst()
        End If
        ' strvname lists every name with a trailing Chr(0), in variable order.
        strvname = ""
        For fp = 1 To nv
            strvname = strvname & vname(fp) & Chr(0)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Only acts when derived variables exist (nnv &gt; nv). Clears old temporary files or creates
    ''' the datastep folder, writes the R data step, and runs it. It then reads the resulting .dst
    ''' with recur False, so a second failure does not loop back here.
    ''' </summary>
    Sub GetNewVarDist()
        If nnv > nv Then
            Dim newpgm As String, newdstfile As String, fn As String
            Dim newlogfile As String
            newpgm = "_tmpnewvardst"
            If System.IO.Directory.Exists(wkpath & "\datastep") = True Then
                For Each fn In Directory.GetFiles(wkpath & "\datastep", newpgm & ".*")
                    File.Delete(fn)
                Next
            Else
                Directory.CreateDirectory(wkpath & "\datastep")
            End If

            newdstfile = wkpath & "\datastep\" & newpgm & ".R"
            newlogfile = wkpath & "\datastep\" & newpgm & ".log"
            all_Rfunction.wrtRDataSteps("datastep", newdstfile, False, False, True, "0")

            MainFrame.runRprogram(newdstfile, False, "")

            ReadNewVarDst(False)
        End If
    End Sub

    ''' <summary>
    ''' Builds str0 as " NAME:index" for each derived variable with a record, then appends the
    ''' temporary .dst lines to vt after row nvt. Each block header is mapped to its variable index
    ''' to set bgn and edn. For example, vtxt(41) named BMI2 adds " BMI2:41", and a header line
    ''' starting "BMI2" sets bgn(41). condst stays 1 only if the file exists and every header maps.
    ''' </summary>
    Sub ReadNewVarDst(Optional recur As Boolean = False)
        Dim newpgm As String = "_tmpnewvardst"
        Dim newdstfile As String = wkpath & "\datastep\" & newpgm & ".R"
        Dim newdstfile00 As String = wkpath & "\datastep\" & newpgm & ".dst"

        Dim str0 As String = ""
        Dim newvarnm As String = ""
        Dim condst As Integer = 0
        Dim varidx As Integer = 0
        Dim nidx As Integer, kx As Integer
        For fp = nv + 1 To nnv
            If vtxt(fp) > "" Then
                str0 = str0 & " " & Split(vtxt(fp), Chr(0))(0) & ":" & fp
            End If
        Next
        nidx = 0
        kx = 0
        If File.Exists(newdstfile00) Then
            condst = 1
            Dim fp1 As StreamReader, fp As Integer
            fp1 = New StreamReader(newdstfile00, System.Text.Encoding.GetEncoding(rencode))
            fp = nv
            Dim xstr As String = ""
            While fp1.Peek <> -1
                xstr = fp1.ReadLine
                varidx = varidx + 1
                ' varidx restarts at 0 on each call, so a reread overwrites the same rows after
                ' nvt instead of growing vt.
                vt(varidx + nvt) = xstr
                If Mid(xstr, 1, 1) > " " Then
                    newvarnm = Trim(Split(xstr, " ")(0))
                    ' The leading space and the trailing colon make the search match a whole name,
                    ' so "AGE" does not match "AGE2:". The Text comparison ignores case.
                    nidx = InStr(str0, " " & newvarnm & ":", CompareMethod.Text)
                    If nidx > 0 Then
                        Dim nidx2() As String = Split(Split(Trim(Mid(str0, nidx)), " ")(0), ":")
                        If UBound(nidx2) = 1 Then
                            kx = nidx2(1)
                        Else
                            kx = 0 : condst = 0
                        End If
                        bgn(kx) = varidx + nvt
                    Else
                        condst = 0 : kx = 0
                    End If
                End If
                ' Lines after a header that did not map are counted into edn(0) rather than into a
                ' variable's block.
                edn(kx) = nvt + varidx
            End While
            fp1.Close()
        End If
        If File.Exists(newdstfile) Then File.Delete(newdstfile)
        ' When called with recur True and any block unmatched or the file missing, the data step
        ' is rerun once through GetNewVarDist.
        If condst = 0 And recur = True Then GetNewVarDist()
    End Sub


    ''' <summary>
    ''' The server reply is split on "|". With fewer than 25 fields, field 1 is an error message,
    ''' and an update is offered when it contains "Please update". Otherwise nothing is applied
    ''' unless the decoded field 2 equals characters 4 and 10 of userid. Only then are the remaining
    ''' fields copied into session settings.
    ''' </summary>
    Sub LoginPost(wbtxt As String)
        Dim bbb() As String = Split(wbtxt, "|")
        If UBound(bbb) >= 1 Then
            If UBound(bbb) < 24 Then
                MsgBox(bbb(1))
                If InStr(bbb(1), "Please update", CompareMethod.Text) > 0 Then
                    UpdateEmpower()
                End If
            Else
                markch = bbb(9)
                If StrComp(revx(bbb(2), 0), Mid(userid, 4, 1) & Mid(userid, 10, 1), CompareMethod.Text) = 0 Then

                    userCatg = revx(bbb(1), 0)
                    expireDate = Trim(revx(bbb(3), 0))
                    tdate = revx(bbb(4), 0)
                    empowerDate = revx(bbb(5), 0)
                    exampleProjDate = revx(bbb(6), 0)
                    sn = revx(bbb(7), 0)
                    tstrp1(bbb(8))
                    rencode = revx(bbb(10), 0)
                    wbpackage = bbb(11)
                    addMenu = Trim(bbb(12))
                    addForm = Trim(bbb(13))
                    ' headline is replaced by the split array, so its size follows the reply
                    ' rather than the declared ten elements.
                    headline = Split(bbb(14), "~")
                    If Trim(bbb(15)) > "" Then
                        wb3w = Trim(bbb(15))
                    End If
                    popmsg = Trim(bbb(16))
                    empowerUcode = Trim(bbb(17))
                    RFexpress = Trim(bbb(18))
                    RnvformulaStr = Trim(bbb(19))
                    ' A three-character value v becomes "R" & v. That is the folder name under
                    ' msdpath used for Rterm.exe and the package library. Any other length keeps
                    ' the previous RdefaultVersion.
                    If Len(Trim(bbb(20))) = 3 Then
                        RdefaultVersion = "R" & Trim(bbb(20))
                    End If

                    ssid = revx(bbb(21), 0)
                    ' A session id of 0 closes the form. Otherwise ChkSSID sends this id in its
                    ' periodic checks.
                    If ssid = 0 Then Me.Close()
                    nprojhost = bbb(22)
                    ipclient = bbb(23)
                    countryCode = bbb(24)
                    RlibraryUpdate = bbb(25)
                    RSourcePath = Trim(bbb(26))
                    basePkgs = Split(bbb(27), ";")

                    ' loginstatus = 1 is what lets WbgetDTMG_DocumentCompleted act on its replies.
                    If userCatg < 8 And popmsg > "" Then
                        loginstatus = 1
                        StartEmpower()
                    Else
                        MsgBox("请上网登录入你的账号！")
                        Relogin()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A regLogin reply must begin with "|" to be parsed. Anything else turns off automatic login
    ''' and shows the login form again. A logout page closes the application form.
    ''' </summary>
    Private Sub Wblogin_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wblogin.DocumentCompleted
        Dim xurl As String, str9 As String
        xurl = wblogin.Url.ToString
        str9 = wblogin.DocumentText.ToString
        ' InStr returns a position, and any nonzero position counts as True here.
        If InStr(xurl, "p=regLogin", CompareMethod.Text) Then
            If Mid(str9, 1, 1) <> "|" Then
                If autoLogin = 1 Then autoLogin = 0
                MsgBox("请重新登陆!")
                Relogin()
            Else
                LoginPost(str9)
            End If
        ElseIf InStr(xurl, "p=logout", CompareMethod.Text) > 0 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears all project state, including paths, sets the title and authorisation label by user
    ''' category, and closes the login form. The start button is enabled only after that.
    ''' lastChkTime starts the 30-minute window used by ChkSSID.
    ''' </summary>
    Sub StartEmpower()
        a0_refresh(False)
        If userCatg < 2 Then
            Me.Text = "欢迎使用《易侕统计》分析软件!"
            all_Rfunction.lblauthorize.Text = "1"
        Else
            Me.Text = "欢迎使用《易侕统计》分析软件 (简易版)!"
        End If

        btnstart.Visible = True
        btnstart.Enabled = False
        btnwelcommsg.Visible = True
        btnrelogin.Visible = True

        btnwelcommsg.Text = "欢迎 " & useremail & " !"
        btnwelcommsg.Text = btnwelcommsg.Text & vbCrLf & vbCrLf & popmsg
        TopLevel = True

        Login.Close()
        btnstart.Enabled = True
        lastChkTime = Now()
    End Sub

    Private Sub Btnrelogin_Click(sender As System.Object, e As System.EventArgs) Handles btnrelogin.Click
        autoLogin = 0
        Relogin()
    End Sub

    ''' <summary>
    ''' Refills the login form with the stored email and password and shows it. The main form stops
    ''' being top-level while the login form is in front.
    ''' </summary>
    Sub Relogin()
        webaddress = ""
        Login.txtemal.Text = useremail
        Login.txtpwd.Text = userpwd
        Login.Show()
        Login.Focus()
        TopLevel = False
    End Sub

    ''' <summary>
    ''' Reads the identifier of processor 0 from the registry. "i386" is returned when it contains
    ''' "x86", otherwise "x64"; these are the R bin folder names used in the Rterm paths.
    ''' </summary>
    Public Shared Function GenerateArchitecture() As String
        Dim architecture = "x64"
        If My.Computer.Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0").GetValue("Identifier").ToString().Contains("x86") Then
            architecture = "i386"
        End If
        Return architecture
    End Function

    ''' <summary>
    ''' Ensures R packages exist for one R version. "0" means the default folder, and any other
    ''' value v means "R" &amp; v. Each space-separated entry "name@..." in Rpackages is downloaded
    ''' when its library folder is missing. RlibUpdate has the form "date:pkg pkg". When the first
    ''' 10 characters of libraryUpdate.txt sort before that date, those packages are deleted and
    ''' fetched again. The new date is then written back.
    ''' </summary>
    Sub GetRpackage(Rpackages As String, Optional RlibUpdate As String = "", Optional Rversion As String = "0")
        ' Errors skip single statements. For example, RlibUpdate without ":" makes libUpd(1) fail,
        ' and only that assignment is skipped.
        On Error Resume Next
        If Rversion = "0" Then
            Rversion = RdefaultVersion
        Else
            Rversion = "R" & Rversion
        End If
        Dim RpackageBinURL As String = RSourcePath & Rversion & "/"
        Dim filers As String = msdpath & "\" & Rversion & "\bin\" & osbitstr & "\Rterm.exe"
        If Not System.IO.File.Exists(filers) Then
            MsgBox("R not installed correctly!")
            Exit Sub
        End If

        Dim pkgdir As String = msdpath & "\" & Rversion & "\library"
        If Directory.Exists(pkgdir) Then
            If Trim(Rpackages) > "" Then
                Dim pkg() As String = Split(Trim(Rpackages), " ")
                For m = 0 To UBound(pkg)
                    Dim pkg1() As String = Split(pkg(m), "@")
                    Dim fileind As String = pkg1(0)
                    Dim filename As String = msdpath & "\" & Rversion & "\library\" & fileind
                    Dim filename1 As String = "\" & Rversion & "\library"
                    If Not Directory.Exists(filename) Then
                        downloadfiles(RpackageBinURL & "library.zip/" & fileind & ".zip", filename1, True, True, True)
                    End If
                Next
            End If

            If Trim(RlibUpdate) > "" Then
                Dim libUpd() As String = Split(RlibUpdate, ":")
                Dim dmdate As String = libUpd(0)
                Dim pkgd() As String = Split(libUpd(1), " ")
                ' "0000-00-00" sorts before any digit-based date, so a missing libraryUpdate.txt
                ' always triggers the refresh.
                Dim curdate As String = "0000-00-00"
                Dim filetxt As String = msdpath & "\" & Rversion & "\library\libraryUpdate.txt"
                If File.Exists(filetxt) Then
                    Dim fp1 As StreamReader = New StreamReader(filetxt, System.Text.Encoding.GetEncoding(rencode))
                    curdate = Mid(fp1.ReadLine(), 1, 10)
                    fp1.Close()
                End If
                If curdate < dmdate Then
                    For m = 0 To UBound(pkgd)
                        Dim pkgname As String = Trim(pkgd(m))
                        If pkgname > "" Then
                            Dim filename As String = msdpath & "\" & Rversion & "\library\" & pkgname
                            Dim filename1 As String = "\" & Rversion & "\library"
                            If Directory.Exists(filename) Then Directory.Delete(filename, True)
                            downloadfiles(RpackageBinURL & "library.zip/" & pkgname & ".zip", filename1, True, True, True)
                        End If
                    Next
                    downloadfiles(RpackageBinURL & "xfidPackages" & Rversion & ".txt", "", False, True, True)
                End If

                Dim ftxtup As StreamWriter
                ftxtup = New StreamWriter(filetxt, False, System.Text.Encoding.GetEncoding(rencode))
                ftxtup.WriteLine(dmdate)
                ftxtup.Close()

            End If
        Else
            Return
        End If
    End Sub


    ''' <summary>
    ''' Downloads the packages listed for one table index in the xfidPackages file, whose lines have
    ''' the form "index:pkg,pkg". tblChked records indexes already handled, so each is checked once
    ''' per run. For example, with tblChked ":3:7", index "7" is found in ":3:7:" and skipped. The
    ''' trailing colon stops "7" from matching "71".
    ''' </summary>
    Sub checkRpackage4theTable(theTableIndex As String, Optional Rnum As String = "")
        Dim Rversion As String = RdefaultVersion
        If Rnum > "" Then Rversion = "R" & Rnum
        Dim xfidP As String = msdpath & "\xfidPackages" & Rversion & ".txt"
        If Not File.Exists(xfidP) Then downloadfiles(RSourcePath & Rversion & "/xfidPackages" & Rversion & ".txt", "", False, True, True)
        If InStr(tblChked & ":", ":" & theTableIndex & ":", CompareMethod.Text) <= 0 Then
            tblChked = tblChked & ":" & theTableIndex
            Dim fp1 As StreamReader = New StreamReader(xfidP, System.Text.Encoding.GetEncoding(rencode))
            While fp1.Peek <> -1
                Dim strTemp As String() = Split(fp1.ReadLine().Trim(), ":")
                If Trim(strTemp(0)) = theTableIndex Then
                    If Trim(strTemp(1)) > "" Then
                        Dim strPkgs As String() = Split(Trim(strTemp(1)), ",")
                        For m = 0 To UBound(strPkgs)
                            Dim file1 As String = msdpath & "\" & Rversion & "\library\" & Trim(strPkgs(m))
                            Dim file1x As String = "\" & Rversion & "\library"

                            If Not Directory.Exists(file1) Then downloadfiles(RSourcePath & Rversion & "/library.zip/" & strPkgs(m) & ".zip", file1x, True, True, False)
                        Next
                    End If
                    ' Only the first line with a matching index is used.
                    Exit While
                End If
            End While
            fp1.Close()
        End If
    End Sub
    ''' <summary>
    ''' basePkgs entries have the form "version:pkg pkg" without the "R" prefix. Only the first
    ''' entry whose version matches is installed, then the method returns.
    ''' </summary>
    Sub chkRbasePkgs(Optional Rver As String = "")
        If Rver = "" Then Rver = RdefaultVersion
        For j = 0 To UBound(basePkgs)
            Dim psp() As String = Split(basePkgs(j), ":")
            If Rver = "R" & Trim(psp(0)) Then
                Dim rpkgs() As String = Split(psp(1), " ")
                For ir = 0 To UBound(rpkgs)
                    Dim file1 As String = msdpath & "\" & Rver & "\library\" & Trim(rpkgs(ir))
                    Dim file1x As String = "\" & Rver & "\library"

                    If Not Directory.Exists(file1) Then downloadfiles(RSourcePath & Rver & "/library.zip/" & rpkgs(ir) & ".zip", file1x, True, True, True)
                Next
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replies are ignored until login has succeeded. A DTMG reply goes to wb2text, and the
    ''' analysis window opens when wrtRfunc ends up True. A session-check reply must have exactly
    ''' three "|" fields with a field 1 value of zero or less. Anything else logs the user out, and
    ''' success renews lastChkTime.
    ''' </summary>
    Private Sub WbgetDTMG_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbgetDTMG.DocumentCompleted
        Dim xurl As String, str9 As String
        xurl = wbgetDTMG.Url.ToString
        str9 = wbgetDTMG.DocumentText.ToString
        If loginstatus <> 0 Then
            If InStr(xurl, "p=empowerRDTMG", CompareMethod.Binary) > 0 Then
                wb2text(str9, xurl)
                If wrtRfunc Then
                    Me.Hide()
                    MainFrame.Show()
                    MainFrame.SetDesktopLocation(0, 0)
                    MainFrame.formload(0)
                End If
            ElseIf InStr(xurl, "p=chkss", CompareMethod.Binary) > 0 Then
                Dim ccx As String() = Split(str9, "|")
                If UBound(ccx) <> 2 Then
                    MsgBox("You have been logout!")
                    Me.Close()
                ElseIf ccx(1) > 0 Then
                    MsgBox("You have been logout!")
                    Me.Close()
                Else
                    lastChkTime = Now()
                End If
            End If
            ' newinstall is cleared before installRpkgs runs, so a later page load does not offer
            ' the installation again.
            If newinstall = 1 Then newinstall = 0 : installRpkgs()
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, writes an R script that sources the remote installPackages.R, writes a
    ''' batch file that runs Rscript on that script, and launches the batch file. Cancel does
    ''' nothing.
    ''' </summary>
    Sub installRpkgs()
        If MsgBox("Install all R packages now?", vbOKCancel) <> vbCancel Then
            Dim installpgm As String = msdpath & "\installPackage.R"
            If File.Exists(installpgm) Then File.Delete(installpgm)
            Dim s3 As StreamWriter = New StreamWriter(installpgm, False, System.Text.Encoding.GetEncoding(rencode))
            s3.WriteLine("source(""" & RSourcePath & RdefaultVersion & "/installPackages.R" & """)")
            s3.Close()

            Dim install_bat_file As String = msdpath & "\installPackages.bat"
            If File.Exists(install_bat_file) Then File.Delete(install_bat_file)
            Dim sro As StreamWriter
            sro = New StreamWriter(install_bat_file, False, System.Text.Encoding.GetEncoding(rencode))
            sro.WriteLine(msdpath & "\" & RdefaultVersion & "\bin\" & osbitstr & "\Rscript " & msdpath & "\installPackage.R")
            sro.Close()
            ShellStart(install_bat_file)
        End If
    End Sub

    Sub ChkSSID()
        ' At most one session check is sent per 30 minutes. The chkss branch of
        ' WbgetDTMG_DocumentCompleted renews lastChkTime on success.
        If DateDiff(DateInterval.Minute, lastChkTime, Now()) > 30 Then
            wbgetDTMG.Navigate(wb3w & "?p=chkss&dd=" & transEmailPassword(ssid, 31))
        End If
    End Sub

    ''' <summary>
    ''' Once the terms page loads, login starts. A page without the expected text in its first 99
    ''' characters, served from the wb3w host, makes later requests use wb3wx instead. Then
    ''' automatic login runs when the msd check passed, otherwise the login form is shown.
    ''' </summary>
    Private Sub Wbterm_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbterm.DocumentCompleted
        Dim xurl As String, str9 As String, id1 As Integer
        xurl = wbterm.Url.ToString
        str9 = Trim(wbterm.DocumentText.ToString)
        If InStr(xurl, "termofuseCH", CompareMethod.Text) > 0 Then
            id1 = InStr(1, str9, "我理解", CompareMethod.Text)
            If Not (id1 > 0 And id1 < 100) Then
                If InStr(xurl, fname2path(wb3w), CompareMethod.Text) > 0 Then
                    wbterm.DocumentText = ""
                    wb3w = wb3wx
                End If
            End If

            If chkmsd Then
                autoLogin = 1
                Login.send4login(1, 0)
                rememberme = True
            Else
                Relogin()
            End If

        End If
    End Sub
End Class
