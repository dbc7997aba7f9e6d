''' <summary>
''' A form that builds an HTML data book for a folder of data files. Choosing a folder fills a list
''' with one row per data file that has a delimiter; each row holds five columns: file name,
''' delimiter, variables workbook, document and description. The user can describe or exclude rows
''' and set the project name, description and id. Run writes an R script from the list and the rows
''' (writeRpgm), runs it through MainFrame.runRprogram, and opens the resulting page. The state is
''' shared through wkpath (the data folder, set when the path text changes) and spath (the output
''' root, set when Run is clicked).
''' </summary>
Public Class databook
    Dim wkpath = ""
    Dim spath = ""

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        If txtproj.Text.Trim = "" Then
            MsgBox("Please ENTER projname!")
            Exit Sub
        End If

        If txtdtpath.Text.Trim = "" Then
            MsgBox("Please ENTER data directory!")
            Exit Sub
        End If

        If IO.Directory.Exists(txtdtpath.Text.Trim) = False Then
            txtdtpath.Text = ""
            MsgBox("Data directory NOT exist!")
            Exit Sub
        End If

        ' spath is assigned here, before writeRpgm is called, because writeRpgm builds the output
        ' folder and the setwd line from it.
        spath = My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\LanveRen\databook\"
        Dim pjname = txtproj.Text.Trim()
        Dim pjfn = spath & pjname & "\" & pjname & ".htm"
        Dim rpgm = spath & "\databook.R"
        Dim msg = vbCrLf & "Databook page saved in:" & vbCrLf & pjfn
        If writeRpgm(rpgm) Then
            MainFrame.runRprogram(rpgm, True, msg)
            ' writeRpgm deletes any old page before the script is written, so this check only
            ' opens a page produced by this run.
            If IO.File.Exists(pjfn) Then ShellStart(pjfn)
        End If
    End Sub

    Private Sub txtproj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtproj.TextChanged
        ' Setting Text from inside its own TextChanged handler raises the event again. Setting
        ' Text also moves the caret to the start, so the next line puts it back at the end.
        txtproj.Text = validateTxt(txtproj.Text, "_")
        txtproj.Select(txtproj.Text.Length, 0)
    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        a1_newproject.FolderBrowserDialog1.ShowDialog()
        ' Assigning the text raises txtdtpath_TextChanged, which refills the data list before the
        ' project name is guessed below.
        txtdtpath.Text = a1_newproject.FolderBrowserDialog1.SelectedPath.ToString

        wkpath = txtdtpath.Text.Trim
        If wkpath = "" Then Exit Sub
        If Mid(wkpath, Len(wkpath), 1) = "/" Then
            wkpath = Mid(wkpath, 1, Len(wkpath) - 1)
        End If

        If wkpath = "" Then Exit Sub
        Dim pjname As String = ""
        ' The project name is taken from the first file ending in _protocol.pdf that gives a
        ' non-empty name. Files ending in _protocol.htm are tried only if no PDF matches.
        For Each fn As String In IO.Directory.GetFiles(wkpath, "*_protocol.pdf")
            pjname = fname2name(fn)
            If pjname > "" Then Exit For
        Next

        If pjname = "" Then
            For Each fn As String In IO.Directory.GetFiles(wkpath, "*_protocol.htm*")
                pjname = fname2name(fn)
                If pjname > "" Then Exit For
            Next
        End If

        If pjname > "" Then
            ' This drops the last nine characters, the length of "_protocol". For example,
            ' "study1_protocol" becomes "study1".
            pjname = Mid(pjname, 1, Len(pjname) - 9)
        Else
            ' If no protocol file matches, the last folder in the path is used instead. For
            ' example, C:\data\study1 gives study1.
            Dim sstr() As String = Split(wkpath, "\")
            pjname = sstr(UBound(sstr))
        End If
        txtproj.Text = pjname
    End Sub

    Private Sub txtid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtid.TextChanged
        Dim ss = txtid.Text.Trim()
        txtid.Text = validateTxt(ss, "_.")
        txtid.Select(txtid.Text.Length, 0)
    End Sub

    Private Sub lstdata_rClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstdata.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu appears only when exactly one row is selected, because both actions work on
            ' that single row.
            If lstdata.SelectedItems.Count = 1 Then
                Dim ssx = fname2extension(lstdata.SelectedItems(0).SubItems(0).Text.ToString)
                Dim menu As New ContextMenuStrip
                menu.Items.Add("Enter description", Nothing, AddressOf inputDesp)
                menu.Items.Add(New ToolStripSeparator)
                menu.Items.Add("Exclude this data", Nothing, AddressOf removeData)
                menu.Show(Cursor.Position, ToolStripDropDownDirection.Default)
            End If
        End If
    End Sub

    Private Sub inputDesp()
        If lstdata.SelectedItems.Count <> 1 Then Exit Sub
        Dim dsname = lstdata.SelectedItems(0).SubItems(0).Text.Trim
        If dsname <= "" Then Exit Sub
        Dim mystr As String = InputBox("Enter data description for " & dsname)
        mystr = mystr.Trim
        If mystr = "" Then Exit Sub

        ' Column 4 exists because every row is created with five subitems, with placeholders for
        ' the columns that are empty.
        lstdata.SelectedItems(0).SubItems(4).Text = mystr
    End Sub

    Private Sub removeData()
        If lstdata.SelectedItems.Count <> 1 Then Exit Sub
        Dim sid = lstdata.SelectedIndices(0)
        lstdata.Items.RemoveAt(sid)
    End Sub

    Private Function writeRpgm(ByVal pgmname As String)
        ' An empty list returns False, so btnRun_Click neither runs R nor opens a page.
        If lstdata.Items.Count = 0 Then Return False
        Dim pjname = txtproj.Text.Trim
        Dim pjdesp = txtdesp.Text.Trim
        If pjdesp = "" Then
            pjdesp = pjname
        End If
        ' Backslashes are escaped first so that the escapes added for quotes are not doubled. For
        ' example, say "hi" becomes say \"hi\", which stays valid inside an R string literal.
        pjdesp = pjdesp.Replace("\", "\\").Replace("""", "\""")

        Dim pjid = txtid.Text.Trim.ToUpper
        Dim wkpath_new = wkpath.replace("\", "/")

        Dim oppath = spath & pjname
        Dim oppath_new = oppath.replace("\", "/")

        If IO.Directory.Exists(oppath) = False Then
            IO.Directory.CreateDirectory(oppath)
        End If

        ' Removing the old page lets btnRun_Click tell whether this run produced a new one.
        ' File.Delete does nothing when the file is absent.
        IO.File.Delete(oppath & "\" & pjname & ".htm")

        ' Element 1 of proj.ddd holds the project fields: name, description, id, data folder and
        ' output folder. Paths use forward slashes so they are valid inside R strings.
        Dim strd = "proj.ddd<-list(c(""" & pjname & """,""" & _
            pjdesp & """,""" & pjid & """,""" & wkpath_new & """,""" & _
            oppath_new & """))"

        For i = 0 To lstdata.Items.Count - 1
            Dim fname = lstdata.Items(i).SubItems(0).Text.Trim
            Dim dsname = fname2name(fname)
            Dim outhtm = oppath_new & "/" & dsname & ".htm"
            IO.File.Delete(outhtm) 'kill existing file


            Dim fmat = lstdata.Items(i).SubItems(1).Text.Trim  'dlm
            Dim fvar = lstdata.Items(i).SubItems(2).Text.Trim  '_variables.xls
            Dim fdoc = lstdata.Items(i).SubItems(3).Text.Trim
            ' The placeholder " " trims to an empty string, so only rows with a real document copy
            ' it. Any earlier copy in the output folder is overwritten.
            If fdoc > "" Then  'copy document here
                IO.File.Copy(wkpath & "\" & fdoc, oppath & "\" & fdoc, True)
            End If

            Dim datdesp = lstdata.Items(i).SubItems(4).Text.Trim
            If datdesp = "" Then datdesp = "---"
            datdesp = datdesp.Replace("\", "\\").Replace("""", "\""")
            ' The file's last write time is written into slot 5 using the default Date-to-string
            ' conversion.
            Dim dtm As Date = IO.File.GetLastWriteTime(wkpath & "\" & fname)
            Dim dtnam = str2ssdname(dsname, "D")
            strd = strd & vbCrLf & dtnam & ".dsp <- rep("""",9)"
            strd = strd & vbCrLf & dtnam & ".dsp[1] <- """ & fname & """"
            strd = strd & vbCrLf & dtnam & ".dsp[2] <- """ & wkpath_new & """"
            strd = strd & vbCrLf & dtnam & ".dsp[3] <- """ & datdesp & """"
            strd = strd & vbCrLf & dtnam & ".dsp[4] <- """ & fdoc & """"
            strd = strd & vbCrLf & dtnam & ".dsp[5] <- """ & dtm & """"
            strd = strd & vbCrLf & dtnam & ".dsp[6] <- """ & outhtm & """"
            strd = strd & vbCrLf & dtnam & ".dsp[7] <- """ & dtnam & """"
            strd = strd & vbCrLf & dtnam & ".dsp[8] <- """ & fmat & """" 'dlm
            strd = strd & vbCrLf & dtnam & ".dsp[9] <- """ & fvar & """" 'variables
            ' The data rows start at element 2. For example, the row at index 0 becomes
            ' proj.ddd[[2]].
            strd = strd & vbCrLf & "proj.ddd[[" & i + 2 & "]]<-" & dtnam & ".dsp"
        Next

        strd = strd & vbCrLf & "HTMLDATABOOK(proj.ddd)"

        Dim objWriter As New System.IO.StreamWriter(pgmname, False, System.Text.Encoding.GetEncoding(rencode))
        ' The same three characters set R.Version4RUN and select the library folder under
        ' a0.myPath. As a result, every library() call below loads from that folder.
        Dim rversion = Mid(a0.RdefaultVersion, 2, 3)
        Dim epath = a0.myPath & "/R" & rversion & "/library"
        Dim sstr = "R.Version4RUN<-" & rversion & ";"
        sstr = sstr & vbCrLf & "R.LibLocation <- """ & epath & """"

        sstr = sstr & vbCrLf & "#***************** Regarding ALL Following R Functions ********************"
        sstr = sstr & vbCrLf & "#***** COPYRIGHT (c) 2010 NordaRia, ALL RIGHT RESERVED ***************"
        sstr = sstr & vbCrLf & "#******************* www.LanveRen.com *********************************"
        sstr = sstr & vbCrLf & "#**************************************************************************"
        objWriter.WriteLine(sstr)


        objWriter.WriteLine("library(doBy,lib.loc=R.LibLocation)")
        objWriter.WriteLine("library(R.oo,lib.loc=R.LibLocation)")
        objWriter.WriteLine("library(foreign,lib.loc=R.LibLocation)")
        objWriter.WriteLine("library(Hmisc,lib.loc=R.LibLocation)")
        objWriter.WriteLine("library(stringi,lib.loc=R.LibLocation)")
        ' The script's working directory is set to the output root, written with forward slashes.
        objWriter.WriteLine("setwd(""" & spath.replace("\", "/") & """)")

        ' The function texts are written before strd, so HTMLDATABOOK is already defined when the
        ' script's last line calls it.
        objWriter.WriteLine(all_Rfunction.readEPD.Text)
        objWriter.WriteLine(all_Rfunction.datadsthtm.Text)
        objWriter.WriteLine(all_Rfunction.htmldatabook.Text)
        objWriter.WriteLine(strd)
        objWriter.Close()

        Return True
    End Function

    Private Sub txtdtpath_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtdtpath.TextChanged
        wkpath = txtdtpath.Text.Trim
        If wkpath = "" Then Exit Sub

        If IO.Directory.Exists(wkpath) = False Then
            ' Clearing wkpath for a folder that does not exist keeps writeRpgm and the browse
            ' logic from using a stale path.
            wkpath = ""
            lstdata.Items.Clear()
            Exit Sub
        End If

        If Mid(wkpath, Len(wkpath), 1) = "/" Then
            wkpath = Mid(wkpath, 1, Len(wkpath) - 1)
        End If

        lstdata.Items.Clear()
        For Each fn As String In IO.Directory.GetFiles(wkpath, "*.*")
            Dim fname As String = fname2fname(fn)
            Dim fext = fname2extension(fn)
            Dim dsname = fname2name(fn)
            ' Wrapping the extension in dots means only whole entries match. For example, csv
            ' finds ".csv." in the list, while xlsx does not match because ".xlsx." is not
            ' present. The comparison ignores case.
            If InStr(1, ".xls.dat.csv.txt.epd.", "." & fext & ".", CompareMethod.Text) > 0 Then
                ' Variables workbooks are skipped as data sets, because each one is attached to
                ' its data file in column 2 instead.
                If InStr(fname, "variables.xls", CompareMethod.Text) <= 0 Then
                    Dim dlmstr = d3_dtadd.getDLM(fn, "")
                    ' A file is listed only when d3_dtadd.getDLM returns a non-empty delimiter for
                    ' it.
                    If dlmstr > "" Then
                        Dim item As New ListViewItem(fname)
                        item.SubItems.Add(dlmstr)
                        If IO.File.Exists(wkpath & "\" & dsname & "_variables.xls") Then
                            item.SubItems.Add(dsname & "_variables.xls")
                        Else
                            ' The placeholder keeps every row at five subitems, which inputDesp
                            ' and writeRpgm index by position. It trims back to an empty string
                            ' when the script is written.
                            item.SubItems.Add(" ")
                        End If
                        If IO.File.Exists(wkpath & "\" & dsname & ".pdf") Then
                            item.SubItems.Add(dsname & ".pdf")
                        Else
                            item.SubItems.Add(" ")
                        End If
                        item.SubItems.Add(" ")
                        lstdata.Items.Add(item)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub btnaboutme_Click(sender As System.Object, e As System.EventArgs) Handles btnaboutme.Click
        showHelp(Me.Name.ToString.Trim)
    End Sub
End Class
