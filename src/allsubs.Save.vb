Option Explicit On
Imports System.Threading
Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Partial Module allsubs
    ''' <summary>
    ''' Appended after the user email and password in the string that showHelp encodes for the help
    ''' link.
    ''' </summary>
    Public ssid As String
    ''' <summary>
    ''' Holds the most recent condition menu so sltcondition can dispose of it before building the
    ''' next one, which keeps at most one such menu alive.
    ''' </summary>
    Private lastCondMenu As ContextMenuStrip

    Public Function saveDtmg(ByVal outdata As String) As Boolean
        '因没有被改变而不用存盘
        Dim n As Object = MainFrame.curFormObj.thisDtmgNumber

        ' A positive number means the form already owns a saved data step, whose tree node sits at
        ' n + 1 under Nodes(1).
        If n > 0 Then
            ' Only a changed output name, compared ignoring case, triggers the duplicate check and
            ' the save-as-new prompt.
            If StrComp(MainFrame.trvw.Nodes(1).Nodes.Item(n + 1).text, outdata, CompareMethod.Text) <> 0 Then
                '查一下是否已存在
                If chkdatastepExist(outdata, n) = False Then
                    Return False
                End If
                ' Yes moves the save to a new slot after the last one; No keeps slot n and renames
                ' its node in place.
                Select Case MsgBox("输出文件已改变，要存成新数据操作表吗？", MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        n = a0.ndtmg + 1 ' 存为新表
                    Case Else
                End Select
            End If
        Else
            If chkdatastepExist(outdata, n) = False Then
                Return False
            End If
            n = a0.ndtmg + 1 ' 存为新表
        End If
        ' The chosen slot is written back so that later saves from this form reuse it.
        MainFrame.curFormObj.thisDtmgNumber = n
        Dim tit As String()
        ReDim tit(4)
        tit(0) = 0          '表操作parm 内置方法文字说明 
        tit(1) = outdata '表文件名（无后缀）命名规则：project名_数字编号
        tit(2) = MainFrame.curFormObj.thisTableIndex '对应数据集中的 数据库/表 编号
        tit(3) = MainFrame.curFormObj.sasmacLsbName
        tit(4) = ""

        ' Title fields are joined with Chr(0), the same separator saveTable splits stored titles
        ' on.
        a0.strtdtitle(n) = Join(tit, Chr(0))
        a0.strtdparm(n) = MainFrame.curFormObj.strtdparm
        a0.strtdvset(n) = MainFrame.curFormObj.strtdvset
        ' Here n is either an existing slot or ndtmg + 1, so growing the count by one matches the
        ' new tree node added.
        If a0.ndtmg < n Then
            a0.ndtmg = a0.ndtmg + 1
            '表名称改变了
            MainFrame.trvw.Nodes(1).Nodes.Add(outdata)
        Else
            MainFrame.trvw.Nodes(1).Nodes.Item(n + 1).Text = outdata
        End If
        ' Earlier files named after this output are deleted so no stale output of that name
        ' remains; on first use the folder is only created.
        If Directory.Exists(a0.wkpath & "\datastep") = False Then
            Directory.CreateDirectory(a0.wkpath & "\datastep")
        Else
            Dim filepaths As String() = Directory.GetFiles(a0.wkpath & "\datastep", outdata & ".*")
            For Each filepath As String In filepaths
                File.Delete(filepath)
            Next
        End If
        MainFrame.curNode = 1
        Return (True)
    End Function
    Public Function saveTable(ByVal tbltitle As String,
                    Optional ByVal tblRversion As String = "0"
                                              )
        ' "0" means take three characters of a0.RdefaultVersion, starting at its second character.
        If tblRversion = "0" Then tblRversion = Mid(a0.RdefaultVersion, 2, 3)
        If MainFrame.curFormObj.thisTableNumber > 0 Then
            ' An existing table is saved in place only when its variable set matches the stored
            ' one, ignoring case; otherwise the user picks a new slot or cancels.
            If StrComp(MainFrame.curFormObj.strtbvset, a0.strtbvset(MainFrame.curFormObj.thisTableNumber), CompareMethod.Text) = 0 Then
                '--同一张表
            Else
                Select Case MsgBox("保存为一个新图表", MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Yes
                        MainFrame.curFormObj.thisTableNumber = a0.ntable + 1 ' 存为新表
                    Case MsgBoxResult.Cancel
                        Return (False)
                    Case Else
                End Select
            End If
        Else
            MainFrame.curFormObj.thisTableNumber = a0.ntable + 1 ' 存为新表
        End If

        Dim j As Integer
        Dim wrkname As String = ""
        ' The working name is project_number_suffix, where the suffix is the second "_" field of
        ' sasmacLsbName or "tbl"; project P, table 3 and "m_reg" give "P_3_reg".
        If InStr(MainFrame.curFormObj.sasmacLsbName, "_") > 0 Then
            wrkname = Trim(a0.projname & "_" & MainFrame.curFormObj.thisTableNumber & "_" & Split(MainFrame.curFormObj.sasmacLsbName, "_")(1))
        Else
            wrkname = Trim(a0.projname & "_" & MainFrame.curFormObj.thisTableNumber & "_tbl")
        End If
        If a0.ntable > 0 Then
            Dim tbltable As String = ""
            For j = 1 To a0.ntable
                ' The other tables' file names are gathered as "|a|b|c|", so a match needs the
                ' bars on both sides and cannot hit a longer name.
                Dim ss() As String = Split(a0.strtbtitle(j), Chr(0))
                If j <> MainFrame.curFormObj.thisTableNumber Then tbltable = tbltable & "|" & ss(1)
            Next
            tbltable = tbltable & "|"
            ' On a clash a counter is appended until the name is free: if P_3_reg and P_3_reg1
            ' exist, the name becomes P_3_reg2.
            If InStr(tbltable, "|" & wrkname & "|", CompareMethod.Text) > 0 Then
                '如果有重名的，就加1 ，不保存
                Dim k As Integer = 0
                Dim t As Boolean = True
                Dim ttss As String = ""
                Do While t
                    k = k + 1
                    ttss = wrkname & k
                    If InStr(tbltable, "|" & ttss & "|", CompareMethod.Text) > 0 Then
                        t = True
                    Else
                        t = False
                    End If
                Loop
                wrkname = ttss
            End If
        End If
        Dim tit(5) As String
        tit(0) = tbltitle          '图表标题
        tit(1) = wrkname '表文件名（无后缀）命名规则：project名_数字编号
        tit(2) = MainFrame.curFormObj.thisTableIndex '对应数据集中的 数据库/表 编号
        tit(3) = MainFrame.curFormObj.sasmacLsbName
        tit(4) = "" '程序计数器
        tit(5) = tblRversion '表格的标准版本号
        a0.strtbtitle(MainFrame.curFormObj.thisTableNumber) = Join(tit, Chr(0))
        a0.strtbparm(MainFrame.curFormObj.thisTableNumber) = MainFrame.curFormObj.strtbparm
        a0.strtbvset(MainFrame.curFormObj.thisTableNumber) = MainFrame.curFormObj.strtbvset
        ' A new table adds a top-level tree node; a table saved in place has its node renamed, its
        ' child nodes cleared and the files starting with its working name deleted.
        If a0.ntable < MainFrame.curFormObj.thisTableNumber Then
            a0.ntable = a0.ntable + 1
            MainFrame.trvw.Nodes.Add(tit(0))
        Else
            MainFrame.trvw.Nodes.Item(MainFrame.curFormObj.thisTableNumber + 1).Text = tit(0)
            MainFrame.trvw.Nodes.Item(MainFrame.curFormObj.thisTableNumber + 1).Nodes.Clear()
            If Directory.Exists(a0.wkpath & "\" & wrkname) And wrkname > "" Then
                Dim filepaths As String() = Directory.GetFiles(a0.wkpath & "\" & wrkname, wrkname & "*.*")
                For Each filepath As String In filepaths
                    File.Delete(filepath)
                Next
            End If
        End If
        ' Table n lives at top-level tree node n + 1.
        MainFrame.curNode = MainFrame.curFormObj.thisTableNumber + 1
        Return (True)
    End Function

    '结果形成确保存在代码
    Public Function chkdatastepExist(outfile As String, thisDtmgNumber As Integer) As Boolean
        ' Scans data step nodes from index 2, skipping this step's own node at number + 1; a name
        ' equal ignoring case shows a message and returns False.
        For ni = 2 To MainFrame.trvw.Nodes(1).Nodes.Count - 1
            If ni <> thisDtmgNumber + 1 AndAlso StrComp(outfile, MainFrame.trvw.Nodes(1).Nodes(ni).Text, CompareMethod.Text) = 0 Then
                MsgBox(outfile & " 已存在，请更改！")
                Return (False)
            End If
        Next
        Return (True)
    End Function

    '用excel打开xls档，将第一张表存成制表符分隔的txt档
    Public Function xls2txt(xlsfname As String, txtfname As String) As Boolean
        ' Errors are suppressed, so success is judged only by whether the text file exists at the
        ' end.
        On Error Resume Next
        ' The old text file is removed first so that a leftover file cannot pass for success.
        If File.Exists(txtfname) Then File.Delete(txtfname)
        Dim iapp As Object = CreateObject("Excel.Application")
        ' Waits one second after starting Excel before opening the workbook.
        Thread.Sleep(10 * 100)
        Dim ibkk As Object = GetObject(xlsfname)
        Dim isht As Object = ibkk.Worksheets(1)
        ' Alerts are off so that SaveAs does not stop to prompt.
        iapp.DisplayAlerts = False
        isht.SaveAs(txtfname, -4158)
        ibkk.Close()
        isht = Nothing
        ibkk = Nothing
        iapp.Quit()
        iapp = Nothing
        If File.Exists(txtfname) Then
            Return True
        Else
            MsgBox("转换Excel文件失败, 请用excel 打开文件，存成制表符分隔的文本文件")
            Return False
        End If
    End Function

    Public Sub sltcond_missing()
        ' Each dialog is modal; its text box is copied into the control registered by sltcondition
        ' however the dialog was closed.
        cond_missing.ShowDialog()
        MainFrame.curPopSltObj.text = cond_missing.txtcond.Text
    End Sub

    Public Sub sltcond_range()
        cond_range.ShowDialog()
        MainFrame.curPopSltObj.text = cond_range.txtcond.Text
    End Sub

    Public Sub sltcond_compare()
        cond_compare.ShowDialog()
        MainFrame.curPopSltObj.text = cond_compare.txtcond.Text
    End Sub
    Public Sub sltcondition(ByRef theObj As Object)
        On Error Resume Next
        ' The target control is stored before the menu opens because the dialog handlers write
        ' into MainFrame.curPopSltObj.
        MainFrame.curPopSltObj = theObj
        If lastCondMenu IsNot Nothing Then lastCondMenu.Dispose()
        Dim cms As New ContextMenuStrip
        lastCondMenu = cms
        ' The first entry has no handler and serves as a heading; the three indented entries open
        ' the condition dialogs.
        cms.Items.Add("输入条件：")
        cms.Items.Add("  变量是否缺失", Nothing, AddressOf sltcond_missing)
        cms.Items.Add("  变量取值范围", Nothing, AddressOf sltcond_range)
        cms.Items.Add("  两变量比较", Nothing, AddressOf sltcond_compare)
        cms.Show(Cursor.Position, ToolStripDropDownDirection.Right)
    End Sub
    'txt 编码解码
    Public Function transEmailPassword(ByVal txt As String, Optional k As Integer = 31) As String

        On Error Resume Next

        If txt = "" Then Return txt
        'k 为31 的话用密码
        Dim key As String = skey(2) '52个字母加密码 
        ' k picks the key, 29 giving skey(3) and any other value skey(2), and is also subtracted
        ' from each character code.
        If k = 29 Then key = skey(3) '字母加邮箱

        Dim c1, c2, c3, c4 As Integer
        Dim lent As Integer = Len(txt)
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""
        Dim s4 As String = ""

        For i = 1 To lent
            c2 = Asc(Mid(txt, i, 1))
            ' Only printable codes 32 to 126 are encoded and the rest are dropped, so the output
            ' is three times the number of kept characters.
            If c2 > 31 And c2 < 127 Then
                ' c1 is a random key position from 1 to 52, recorded in s1 as that key character;
                ' c3 is a random marker position from 1 to 16.
                c1 = Int(Rnd() * 52) + 1 : If c1 > 52 Then c1 = 52
                c3 = Int(Rnd() * 16) + 1
                s1 = s1 & Mid(key, c1, 1)
                ' c4 is wrapped into 1 to 52, and the table the marker comes from records the
                ' direction: code 65, k 31, c1 40 give -6, wrapped to 46 with a marker from
                ' skey(0).
                c4 = c2 - k - c1
                If c4 < 1 Then
                    c4 = c4 + 52
                    s3 = s3 & Mid(skey(0), c3, 1)
                ElseIf c4 > 52 Then
                    c4 = c4 - 52
                    s3 = s3 & Mid(skey(0).ToUpper, c3, 1)
                Else
                    s3 = s3 & Mid(skey(1), c3, 1)
                End If
                s2 = s2 & Mid(key, c4, 1)
            End If
        Next
        ' Because of Rnd, the same input gives different output on each call.
        s4 = s1 & s2 & s3
        Transemailpassword = s4
    End Function '--transEmailPassword

    '--解码 txt
    Public Function revx(ByVal txt As String, Optional k As Integer = 0) As String
        On Error Resume Next
        Dim t As String = Trim(txt)
        If t = "" Then Return txt
        ' With k omitted the key is a0.markch without its first character; 31 and 29 pick the same
        ' keys as transEmailPassword, then k 0 is treated as 31.
        Dim key As String = Mid(a0.markch, 2) '交换两个码密的位置，26个字母
        If k = 31 Then key = skey(2) '验证密码用
        If k = 29 Then key = skey(3) 'email
        If k = 0 Then k = 31
        Dim lent As Integer = Len(t)
        Dim c1 As Integer
        Dim c2 As Integer
        Dim c3 As Integer
        ' A trimmed length that is not a multiple of three returns an empty string.
        If Int(lent / 3) <> lent / 3 Then Return ""
        lent = lent / 3
        Dim s1 As String = Mid(t, 1, lent)
        Dim s2 As String = Mid(t, lent + 1, lent)
        Dim s3 As String = Mid(t, lent * 2 + 1)
        Dim s4 As String = ""
        Dim s5 As String = ""
        For i = 1 To lent
            c1 = InStr(key, Mid(s1, i, 1))
            c2 = InStr(key, Mid(s2, i, 1))
            s5 = Mid(s3, i, 1)
            ' Each character is rebuilt from the key positions of its first- and second-part
            ' characters plus k, shifted down 52 for a j..z marker or up 52 for J..Z.
            c3 = c1 + c2 + k
            If s5 <= "z" And s5 >= "j" Then
                c3 = c3 - 52
            ElseIf s5 <= "Z" And s5 >= "J" Then
                c3 = c3 + 52
            End If
            s4 = s4 & Chr(c3)
        Next
        Return (s4)
    End Function
    Public Sub showHelp(frmName As String)
        ' The encoded user string and the form name are passed in the query string of the manuals
        ' link opened through ShellStart.
        Dim ss As String = transEmailPassword(a0.useremail & ">>" & a0.userpwd & ">>" & ssid, 31)
        ShellStart(a0.wb3w & "?sr=CH&p=manuals&m=" & frmName & "&ss=" & ss)
    End Sub

End Module
