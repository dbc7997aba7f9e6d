Imports System.IO

Public Class webtools
    ''' <summary>
    ''' Name of the current analysis; it is the base name of the generated .R file and the prefix of
    ''' every output file matched later. It stays empty until wrtRcode reads it from the page.
    ''' </summary>
    Dim theFile As String
    ''' <summary>
    ''' Output folder without a trailing backslash. It is set only after wrtRcode has created the
    ''' folder, and runRcode does nothing while it is empty.
    ''' </summary>
    Dim thePath As String
    Dim theTitle As String
    ''' <summary>
    ''' Set to 1 by the Back and Forward buttons so that the next DocumentCompleted does not write
    ''' and run R code again for a page that is only being revisited.
    ''' </summary>
    Dim bfClick As Integer
    Dim spath As String

    ''' <summary>
    ''' Appended to the help topic name and recorded in a0.tabl after a successful run.
    ''' </summary>
    Public webToolsidx As Integer

    Private Sub webtools_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        spath = My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString + "\EmpowerStats\"
        If Not Directory.Exists(spath) Then
            Directory.CreateDirectory(spath)
        End If

        Me.Width = 900
        ' Height is 90% of the working area but at least 750 when the screen allows it. For
        ' example, an 800-pixel working area gives 720, which is raised to 750.
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height * 0.9
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then
            Me.Height = 750
        End If

        Dim x, y As Double
        ' Places the window so its right edge is near 80% of the screen width, never less than 10
        ' pixels from the edge. For example, a width of 1920 gives 1536 - 900 = 636.
        x = Math.Max(Screen.PrimaryScreen.WorkingArea.Width * 0.8 - Me.Width, 10)
        y = Math.Max(Screen.PrimaryScreen.WorkingArea.Height * 0.8 - Me.Height, 10)
        Me.SetDesktopLocation(x, y)

        theFile = ""
        thePath = ""
        theTitle = ""
        bfClick = 0
    End Sub


    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnback.Click
        bfClick = 1
        wb.GoBack()
    End Sub

    Private Sub btnForward_Click(sender As Object, e As EventArgs) Handles btnforward.Click
        bfClick = 1
        wb.GoForward()
    End Sub

    Private Sub runRcode()
        Dim theRfile, theLogfile As String
        ' Both values come from a successful wrtRcode, so running before one has succeeded does
        ' nothing.
        If theFile = "" Or thePath = "" Then
            Exit Sub
        End If
        theRfile = thePath + "\" + theFile + ".R"
        theLogfile = thePath + "\" + theFile + ".log"
        If File.Exists(theRfile) Then
            If MainFrame.runRprogram(theRfile, False, "") = 0 Then
                menuOutFiles.Text = thePath + "\"
                menuOutFiles.DropDownItems.Clear()
                Dim afile As String
                ' Lists every file in the folder whose name starts with theFile. Mid keeps only
                ' the file name by dropping the folder and its backslash.
                For Each afile In Directory.GetFiles(thePath, theFile + "*.*")
                    menuOutFiles.DropDownItems.Add(Mid(afile, Len(thePath) + 2))
                Next
                txt2htmlShow(thePath, theFile, theTitle)
                ' A colon is added on both sides so that only a whole entry matches. For example,
                ' ":3:12" + ":" contains ":12:" but not ":1:".
                If InStr(a0.tabl + ":", ":" + CStr(webToolsidx) + ":", CompareMethod.Text) <= 0 Then
                    a0.tabl = a0.tabl + ":" + CStr(webToolsidx)
                End If
                a0.ChkSSID()
            End If
        End If
    End Sub
    Private Function wrtRcode() As Integer
        ' Errors do not stop the method. Any error that was left is returned as Err.Number at the
        ' end, and the numbered returns 1 to 7 mark which check failed.
        On Error Resume Next
        theFile = ""
        thePath = ""

        Dim afile, txt, Rpst, strRversion, thelib, R, sq, sab As String
        Dim sa() As String
        txt = wb.DocumentText.ToString
        sq = "###R code###"
        sa = Split(txt, sq, -1, CompareMethod.Binary)
        ' Two markers are needed. "a###R code###X###R code###b" splits into {"a","X","b"}, so Rpst
        ' is "X" and sa(2) is the text after the second marker.
        If UBound(sa) < 2 Then
            Return 1
        End If
        Rpst = sa(1)

        sab = revx(Trim(sa(2)), 0)
        ' The text after the code block must give at least six ">>" pieces, and the fifth piece
        ' must equal ssid.
        sa = Split(sab, ">>", -1, CompareMethod.Binary)
        If UBound(sa) < 5 Then
            Return 2
        End If
        If sa(4) <> ssid Then
            Return 3
        End If
        'check ssid

        sa = Split(Rpst, "##Output##", -1, CompareMethod.Binary)
        If UBound(sa) < 2 Then
            Return 4
        End If
        theFile = sa(1).Trim
        sa = Split(Rpst, "##Save2path##", -1, CompareMethod.Binary)
        If UBound(sa) < 2 Then
            Return 5
        End If
        afile = sa(1).Trim

        ' An empty path means the default folder under Documents. "." means a folder named after
        ' the project under a0.wkpath, or the default folder when wkpath is blank. Any other text
        ' is used as it is.
        If afile = "" Then
            afile = spath + theFile
        End If
        If afile = "." Then
            If Not Trim(a0.wkpath) = "" Then
                afile = a0.wkpath & "\" & a0.projname & "_wbtools\" & theFile
            Else
                afile = spath + theFile
            End If
        End If

        If Not Directory.Exists(afile) Then
            Directory.CreateDirectory(afile)
        End If
        ' Here afile becomes the folder with a trailing backslash. For example, "C:\out" and the
        ' name "t1" give the files "C:\out\t1.*", and thePath becomes "C:\out".
        If Mid(afile, Len(afile), 1) <> "\" Then
            afile = afile + "\"
        End If
        If File.Exists(afile + theFile + ".R") Or File.Exists(afile + theFile + ".htm") Then
            If MsgBox("R程序文件与结果输出文件已存在，你要覆盖它们吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return 6
            Else
                Dim afile2 As String
                ' Overwriting removes the earlier run's theFile.* files and its theFile_*.png
                ' plots, so none of them are listed or shown with the new results.
                For Each afile2 In Directory.GetFiles(afile, theFile + ".*")
                    File.Delete(afile2)
                Next
                For Each afile2 In Directory.GetFiles(afile, theFile + "_*.png")
                    File.Delete(afile2)
                Next
            End If
        End If

        thePath = Mid(afile, 1, Len(afile) - 1)




        Dim theath As String
        ' R's setwd gets forward slashes in place of backslashes.
        theath = thePath.Replace("\", "/")


        sa = Split(Rpst, "##Title##", -1, CompareMethod.Binary)
        If UBound(sa) < 2 Then
            Return 7
        End If
        theTitle = sa(1).Trim

        Dim thelibs As String = ""
        ' The package and version sections are optional. If they are missing, no extra packages
        ' are loaded and the version is characters 2 to 4 of a0.RdefaultVersion.
        sa = Split(Rpst, "##R package##", -1, CompareMethod.Binary)
        If UBound(sa) > 1 Then
            thelibs = Trim(sa(1))
        End If


        strRversion = Mid(a0.RdefaultVersion, 2, 3)
        sa = Split(Rpst, "##R version##", -1, CompareMethod.Binary)
        If UBound(sa) > 1 Then
            strRversion = Trim(sa(1))
        End If

        Dim wrt As StreamWriter
        wrt = New StreamWriter(afile + theFile + ".R", False, System.Text.Encoding.GetEncoding(rencode))
        ' The first line records the R version and the package list. The library lines follow,
        ' then setwd, and the page's code comes last, so every package is loaded before the code
        ' runs.
        wrt.WriteLine("R.Version4RUN<-" & strRversion & "; #" & thelibs & " #;")

        thelib = a0.myPath & "/R" & strRversion & "/library"
        wrt.WriteLine("R.LibLocation <- """ & thelib & """")
        wrt.WriteLine("library(doBy,lib.loc=R.LibLocation)")

        If thelibs > "" Then
            ' Packages are separated by spaces. Empty pieces left by repeated spaces are skipped.
            sa = Split(thelibs, " ", -1, CompareMethod.Binary)
            For j As Integer = 0 To UBound(sa)
                If Trim(sa(j)) > "" Then
                    wrt.WriteLine("library(" + sa(j) + ",lib.loc=R.LibLocation)")
                End If

            Next
        End If

        wrt.WriteLine("setwd(""" & theath & """);")
        wrt.WriteLine(Rpst)
        wrt.Close()
        If Err.Number <> 0 Then
            Return Err.Number
        End If
        Return 0

    End Function


    Private Sub wb_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wb.DocumentCompleted
        On Error Resume Next
        menuRunRcode.Enabled = False
        Dim url, str2, txt As String
        url = wb.Url.ToString
        str2 = "p=webtpost"
        ' Only a URL containing "p=webtpost" leads to writing and running code. A back or forward
        ' visit to it only clears the flag.
        If InStr(url, str2, CompareMethod.Text) > 0 Then
            menuRunRcode.Enabled = True

            If bfClick = 1 Then
                bfClick = 0
            Else
                Dim errorCode As Integer
                errorCode = wrtRcode()

                If errorCode = 0 Then
                    runRcode()

                    bfClick = 0
                Else
                    MsgBox("Error code: " & CStr(errorCode))
                End If
            End If
        End If

        str2 = "p=webtools&"
        ' A URL containing "p=webtools&" turns the run menu off and clears the back/forward flag.
        If InStr(url, str2, CompareMethod.Text) > 0 Then
            menuRunRcode.Enabled = False

            bfClick = 0
        End If

    End Sub

    Private Sub menuOutputFiles_itemClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles menuOutFiles.DropDownItemClicked
        Dim str2 As String
        ' The menu's text holds the folder with a trailing backslash and each item holds a file
        ' name, so joining them gives the full path.
        str2 = menuOutFiles.Text.ToString.Trim + e.ClickedItem.Text.ToString.Trim
        MainFrame.ShowOutputFile(str2, thePath, theFile)
    End Sub
    Private Sub txt2htmlShow(ByVal fpath As String, ByVal fname As String, ByVal title As String)
        If Mid(fpath, Len(fpath), 1) <> "\" Then
            fpath = fpath + "\"
        End If
        ' The .htm result is shown first, then the .png. The .txt is wrapped into a _menu.htm page
        ' only when neither of the others exists.
        If Not File.Exists(fpath + fname + ".txt") And Not File.Exists(fpath + fname + ".htm") And Not File.Exists(fpath + fname + ".png") Then
            Exit Sub
        End If
        If File.Exists(fpath + fname + ".htm") Then
            wb.Navigate(fpath + fname + ".htm")
            Exit Sub
        End If
        If File.Exists(fpath + fname + ".png") Then
            wb.Navigate(fpath + fname + ".png")
            Exit Sub
        End If


        Dim rd As StreamReader
        rd = New StreamReader(fpath + fname + ".txt", System.Text.Encoding.GetEncoding(rencode))
        Dim txt, afile, plotfiles As String
        txt = ""
        plotfiles = ""
        While rd.Peek() <> -1
            ' Each line is written with "</br>" in front of it, so the lines stay separate in
            ' HTML.
            txt = txt + "</br>" + rd.ReadLine()
        End While
        rd.Close()


        afile = fpath + fname + "_menu.htm"
        Dim wrt As StreamWriter
        wrt = New StreamWriter(afile, False, System.Text.Encoding.GetEncoding(rencode))
        wrt.WriteLine("<!DOCTYPE html><HTML><head><meta http-equiv=Content-Type content=""text/html; charset=gb2312""></head>")
        wrt.WriteLine("<BODY>")
        If Trim(title) > "" Then
            wrt.WriteLine("<h1>" + title + "</h1>")
        End If
        wrt.WriteLine(txt)

        wrt.WriteLine("</br>")
        Dim pfile As String
        ' Adds a 180x180 thumbnail link for each plot and a link for each .htm file that starts
        ' with the analysis name.
        For Each pfile In Directory.GetFiles(fpath, fname + "*.png")
            wrt.WriteLine("<a href=""" + pfile + """><img src=""" + pfile + """ width=""180"" height=""180""></a>")
        Next
        For Each pfile In Directory.GetFiles(fpath, fname + "*.htm")
            wrt.WriteLine("</br><a href=""" & pfile & """ target=_blank>" & pfile & "</a>")
        Next


        wrt.WriteLine("</body></html>")
        wrt.Close()
        wb.Navigate(afile)

    End Sub

    Private Sub menuHelp_Click(sender As Object, e As EventArgs) Handles menuHelp.Click
        Call showHelp(Trim("webtools" + CStr(webToolsidx)))
    End Sub

    Private Sub menuReRunRcode_Click(sender As Object, e As EventArgs) Handles menuReRunRcode.Click
        runRcode()
    End Sub

    Private Sub menuEditRcode_Click(sender As Object, e As EventArgs) Handles menuEditRcode.Click
        On Error Resume Next
        Dim afile As String
        Dim Rp, v, p
        afile = thePath + "\" + theFile + ".R"
        Rp = MainFrame.RFname2RVersion(afile)
        Call chkWrtRprofile(Rp)
        ' The Rgui path is built from the R version returned by RFname2RVersion for the .R file,
        ' together with a0.msdpath and a0.osbitstr.
        p = a0.msdpath + "\" & Rp & "\bin\" & a0.osbitstr & "\Rgui.exe"

        ' Opens Rgui minimized and passes the generated .R file after --args.
        v = Shell(p & " --args """ & afile & """", AppWinStyle.MinimizedFocus)
    End Sub
End Class
