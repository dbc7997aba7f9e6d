' Keeps a model-settings form consistent and supports R setup. One routine toggles Cox mode: it
' enables or clears the time, start and stop selectors and rewrites the response list's column
' headers and labels. A second routine prunes rows by their column-3 code, depending on which
' selectors hold text. Smaller helpers find a list row by text, strip line breaks, rewrite the R
' site profile after a one-time backup, and create a folder before writing a code file.
Imports System.Data.OleDb
Imports System.IO
Imports System.io.StreamReader
Imports System.Text.Encoding
Imports Microsoft.VisualBasic

Partial Module allsubs
    Public Sub chkcoxph2(ByRef chkcox, ByRef lbltimevar, ByRef cbxtimevar,
                        ByRef lblstart, ByRef cbxstart, ByRef lblstop, ByRef cbxstop, ByRef lstyvar)
        ' With On Error Resume Next, a missing column or subitem only skips that statement instead
        ' of aborting the toggle.
        On Error Resume Next
        Dim no As Object
        If chkcox.Checked Then
            lbltimevar.Enabled = True
            cbxtimevar.Enabled = True
            lblstart.Enabled = True
            cbxstart.Enabled = True
            lblstop.Enabled = True
            cbxstop.Enabled = True
            lstyvar.Columns(4).Text = "重复事件处理"
            lstyvar.Columns(5).Text = " "
            ' The loop runs backwards so RemoveAt never shifts the rows still to be visited. Rows
            ' whose column-3 code is neither "1" nor "2" are dropped.
            For no = lstyvar.Items.Count - 1 To 0 Step -1
                If lstyvar.Items(no).SubItems(3).Text.trim = "2" Or
                            lstyvar.Items(no).SubItems(3).Text.trim = "1" Then
                    lstyvar.Items(no).SubItems(4).Text = "Breslow"
                    lstyvar.Items(no).SubItems(5).Text = " "
                Else : lstyvar.Items.RemoveAt(no)
                End If
            Next no
        Else
            lbltimevar.Enabled = False
            cbxtimevar.Text = "" : cbxtimevar.Enabled = False
            lblstart.Enabled = False
            cbxstart.Text = "" : cbxstart.Enabled = False
            lblstop.Enabled = False
            cbxstop.Text = "" : cbxstop.Enabled = False
            lstyvar.Columns(4).Text = "分布"
            lstyvar.Columns(5).Text = "联系函数"
            ' Only rows holding one of the four Cox labels are reset to Binomial/Logit; every
            ' other row keeps its labels.
            For no = lstyvar.Items.Count - 1 To 0 Step -1
                Select Case lstyvar.Items(no).SubItems(4).Text.ToString.ToUpper.Trim
                    Case "BRESLOW", "EXACT", "EFRON", "DISCRETE"
                        lstyvar.Items(no).SubItems(4).Text = "Binomial"
                        lstyvar.Items(no).SubItems(5).Text = "Logit"
                End Select
            Next
        End If
        lstyvar.Refresh()
    End Sub
    Public Sub chkcoxclogit(ByRef cbxgeesubj, ByRef cbxtimevar, ByRef cbxstart, ByRef lstyvar)
        Dim no As Object
        ' Comparing with > "" is true for any non-empty trimmed text. This branch needs a subject
        ' choice with both time and start empty, and it keeps only code "2" rows, relabelled
        ' Exact.
        If cbxgeesubj.text.trim > "" And cbxtimevar.text.trim = "" And cbxstart.text.trim = "" Then
            For no = lstyvar.items.count - 1 To 0 Step -1
                If lstyvar.items(no).SubItems(3).Text.trim = "2" Then
                    lstyvar.items(no).Subitems(4).text = "Exact"
                Else : lstyvar.Items.RemoveAt(no)
                End If
            Next no
        Else
            ' If time or start is filled, codes "1" and "2" are kept with their labels unchanged;
            ' if nothing is filled, the list is untouched.
            If cbxtimevar.text.trim > "" Or cbxstart.text.trim > "" Then
                For no = lstyvar.items.count - 1 To 0 Step -1
                    If lstyvar.Items(no).SubItems(3).Text.trim <> "2" And
                                    lstyvar.Items(no).SubItems(3).Text.trim <> "1" Then lstyvar.Items.RemoveAt(no)
                Next no
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the first row whose column text matches, ignoring case and surrounding spaces. For
    ''' example, " abc" matches "ABC". If no row matches, it returns -1.
    ''' </summary>
    Public Function str2LvwIndex(ByVal theStr As String, ByRef theLvwObj As Object, ByVal theCol As Integer)
        On Error Resume Next
        str2LvwIndex = -1
        Dim lvw : For lvw = 0 To theLvwObj.items.count - 1
            If theStr.ToUpper.Trim = theLvwObj.Items(lvw).SubItems(theCol).Text.ToUpper.Trim Then str2LvwIndex = lvw : Exit For
        Next lvw
    End Function
    Public Sub removeCRLF(ByRef theTxtBox)
        theTxtBox.text = theTxtBox.text.replace(CHR(13) & chr(10), "")
        ' Puts the caret at the end of the text with an empty selection.
        theTxtBox.select(theTxtBox.text.length, 0)
    End Sub
    Public Sub chkWrtRprofile(ByVal Rversion As String)
        Dim sitePath As String = a0.msdpath & "\" & Rversion & "\etc\Rprofile.site"
        ' The backup is made only if none exists, so repeated calls never overwrite the first
        ' saved original.
        If File.Exists(sitepath) And Not File.Exists(sitepath & "_backup") Then File.Copy(sitepath, sitepath & "_backup")
        ' Passing False overwrites any existing profile, using the encoding named by rencode.
        Dim rprofileWriter = New StreamWriter(sitePath, False, System.Text.Encoding.GetEncoding(rencode))
        rprofileWriter.WriteLine("options(help_type=""html"")")
        rprofileWriter.WriteLine("if ( length(z <- commandArgs(TRUE)) ) utils::file.edit(z[1])")
        rprofileWriter.Close()
    End Sub
    Public Sub wrtMyCode()
        If Not Directory.Exists(a0.wkpath & "\mycode") Then Directory.CreateDirectory(a0.wkpath & "\mycode")
        Dim dsname As String = "mycode", fullname As String = a0.wkpath & "\mycode\mycode.R"
        all_Rfunction.wrtRDataSteps(dsname, fullname, False, False, False, "0")
    End Sub
End Module
