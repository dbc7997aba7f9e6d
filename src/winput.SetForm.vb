' Sets up the shared input form from one entry of MainFrame.frmSet, a comma-separated spec. Its
' first segment gives the table caption and a title mode. Each later segment starts with a numeric
' code that picks a group of controls to show, place, label and fill. setForm calls refreshForm
' first and then applies the segments strictly in order. Codes 2 and 14–16 share the time, start
' and stop controls, and codes 6 and 20 share the gee heading and subject controls, so whichever
' segment comes later sets their final position and text. Segments also store condition strings
' and settings in variables. Once every segment has been applied, cbxpar3Cond and chkparCond run
' so that they act on the final control states.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A spec has the shape "Table@mode,code@x*y*extra...@label@opt3@opt4,...". For example,
    ''' "Logit@1,1@20*80*150@Outcome" shows the title box and places a y-variable list at (20,80)
    ''' with a height of 150.
    ''' </summary>
    Sub setForm(ByVal addid As Integer)
        ' refreshForm(Me) runs before the bounds check, so it is applied even when addid has no
        ' spec.
        refreshForm(Me)
        ' If addid is past the upper bound of MainFrame.frmSet, the method returns without
        ' applying anything beyond refreshForm.
        If UBound(MainFrame.frmSet) < addid Then Exit Sub

        Dim ss() As String = Split(MainFrame.frmSet(addid), ",")
        ' textss(0) is the caption shown in lbltable and copied to the title box; textss(1), if
        ' present, is the title mode.
        Dim textss() As String = Split(ss(0), "@") 'for form text
        lbltable.Text = textss(0)
        ' The title and population controls are hidden first only when a mode is given. A mode
        ' other than 1 or 2 leaves both hidden, and with no mode their visibility is left as it
        ' was.
        If UBound(textss) > 0 Then
            lbltitle.Visible = False : txttitle.Visible = False
            lblpopslt.Visible = False : cbxpopslt.Visible = False
            ' The mode text is compared with an integer, so it must be numeric text for this
            ' comparison to succeed.
            If textss(1) = 1 Then
                lbltitle.Visible = True : txttitle.Visible = True
                lbltitle.Location = New Point(13, 57) : txttitle.Location = New Point(148, 54)
            End If
            If textss(1) = 2 Then
                lblpopslt.Visible = True : cbxpopslt.Visible = True
                lblpopslt.Location = New Point(13, 57) : cbxpopslt.Location = New Point(148, 54)
            End If
        End If
        ' A caption over 15 characters keeps only the part before the first "(". For example,
        ' "Linear regression (OLS)" becomes "Linear regression ". A shorter caption is copied
        ' whole.
        If Len(textss(0)) > 15 Then
            txttitle.Text = Split(textss(0), "(")(0)
        Else
            txttitle.Text = textss(0)
        End If
        ' The If blocks below are independent, and each code string is distinct, so a segment
        ' matches at most one block. A segment with an unknown code is skipped.
        For j = 1 To UBound(ss)
            Dim items() As String = Split(ss(j), "@")
            ' Every segment needs a location part after the first "@", or items(1) throws.
            ' locate(0) and locate(1) are x and y; further "*" entries are code-specific extras
            ' such as a height or combo items.
            Dim locate() As String = Split(items(1), "*")
            ' Trim lets " 3" match. Codes are compared as strings, so "03" matches no block.
            Dim varnum As String = Trim(items(0))
            If varnum = "1" Then 'lstyvar(label,list box,location)
                lblyvar.Visible = True : lstyvar.Visible = True
                lstyvar.Enabled = True
                ' The string coordinates convert implicitly, and "+" adds numerically. For
                ' example, "20" + 5 gives 25, so the list sits 5 px right of and 20 px below its
                ' label.
                lblyvar.Location = New Point(locate(0), locate(1))
                lstyvar.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' A third location entry sets the list height in pixels.
                If UBound(locate) > 1 Then lstyvar.Height = locate(2)
                If UBound(items) > 1 Then lblyvar.Text = items(2)
                ' ylstidx changes only when items(3) passes isNumeric1; otherwise it keeps its
                ' previous value.
                If UBound(items) > 2 AndAlso isNumeric1(items(3)) Then ylstidx = items(3) 'selected variable count
            End If
            If varnum = "2" Then 'chkcox(check,name,location);lbltimevar,location;cbxtimevar,location
                chkcox.Visible = True : lbltimevar.Visible = True : cbxtimevar.Visible = True
                lblstart.Visible = True : cbxstart.Visible = True
                lblstop.Visible = True : cbxstop.Visible = True
                chkcox.Enabled = True
                cbxstart.Enabled = True : cbxstop.Enabled = True

                ' The group is laid out as a column: the checkbox at the anchor, then time, start
                ' and stop rows 30, 60 and 85 px lower. Each combo is 100 px right and 3 px higher
                ' than its label so the text lines up.
                chkcox.Location = New Point(locate(0), locate(1))
                lbltimevar.Location = New Point(locate(0), locate(1) + 30) 'name "结局A（中止日期）"
                cbxtimevar.Location = New Point(locate(0) + 100, locate(1) + 27)
                lblstart.Location = New Point(locate(0), locate(1) + 60) 'name "结局A开始时间"
                cbxstart.Location = New Point(locate(0) + 100, locate(1) + 57)
                lblstop.Location = New Point(locate(0), locate(1) + 85) 'name "结局A结尾时间"
                cbxstop.Location = New Point(locate(0) + 100, locate(1) + 82)
                If UBound(items) > 1 Then chkcox.Text = items(2)
                ' All three combos are filled through addVar2Cbx with kind 2, one of the kinds
                ' that codes 5, 12 and 14–16 accept as a numeric third location entry.
                addVar2Cbx(cbxtimevar, 2, True)
                addVar2Cbx(cbxstart, 2, True)
                addVar2Cbx(cbxstop, 2, True)

                ' chkcoxcond is cleared when items(4) is absent, so a condition from an earlier
                ' spec does not carry over. It is passed to chkparCond after the loop.
                If UBound(items) > 3 Then chkcoxcond = items(4) Else chkcoxcond = ""
            End If
            If varnum = "3" Then 'lstxvar(label,list,location)
                lblxvar.Visible = True : lstxvar.Visible = True
                lstxvar.Enabled = True
                lblxvar.Location = New Point(locate(0), locate(1))
                lstxvar.Location = New Point(locate(0) + 5, locate(1) + 20)
                If UBound(locate) > 1 Then lstxvar.Height = locate(2)
                If UBound(items) > 1 Then lblxvar.Text = items(2)
                ' With no extra column, column 2 takes 90% of the list width.
                lstxvar.Columns(2).Width = lstxvar.Width * 0.9
                If UBound(items) > 2 Then
                    ' items(3) becomes the header of an appended column. The widths that follow
                    ' treat index 4 as that column, splitting the list into 65% for column 2 and
                    ' 30% for column 4.
                    lstxvar.Columns.Add(items(3))
                    lstxvar.Columns(2).Width = lstxvar.Width * 0.65
                    lstxvar.Columns(4).Width = lstxvar.Width * 0.3
                End If
            End If
            If varnum = "4" Then 'lstcovf(label,list,location)
                lblcovf.Visible = True : lstcovf.Visible = True
                lstcovf.Enabled = True
                lblcovf.Location = New Point(locate(0), locate(1))
                lstcovf.Location = New Point(locate(0) + 5, locate(1) + 20)
                If UBound(locate) > 1 Then lstcovf.Height = locate(2)
                If UBound(items) > 1 Then lblcovf.Text = items(2)
                ' Same column rules as code 3, applied to lstcovf.
                lstcovf.Columns(2).Width = lstcovf.Width * 0.9
                If UBound(items) > 2 Then
                    lstcovf.Columns.Add(items(3))
                    lstcovf.Columns(2).Width = lstcovf.Width * 0.65
                    lstcovf.Columns(4).Width = lstcovf.Width * 0.3
                End If
            End If
            If varnum = "5" Then 'cbxbyvar(name,label,location)
                lblbyvar.Visible = True : cbxbyvar.Visible = True
                cbxbyvar.Enabled = True
                lblbyvar.Location = New Point(locate(0), locate(1))
                cbxbyvar.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' With exactly three location entries, a third entry of 0, 1 or 2 fills the combo
                ' through addVar2Cbx with that kind. Any other text is added as a single item and
                ' selected.
                If UBound(locate) = 2 Then
                    ' IsNumeric is checked first and AndAlso stops there, so a text entry never
                    ' reaches the numeric comparisons.
                    If IsNumeric(locate(2)) AndAlso (locate(2) = 2 Or locate(2) = 1 Or locate(2) = 0) Then
                        addVar2Cbx(cbxbyvar, locate(2), True)
                    Else
                        cbxbyvar.Items.Add(locate(2))
                        cbxbyvar.Text = locate(2)
                    End If
                End If
                ' With four or more entries, each entry from index 2 on is appended as an item and
                ' the first is selected. For example, "10*200*Yes*No" yields Yes and No, with Yes
                ' shown.
                If UBound(locate) > 2 Then
                    For jj = 2 To UBound(locate)
                        cbxbyvar.Items.Add(locate(jj))
                    Next
                    cbxbyvar.Text = locate(2)
                End If
                If UBound(items) > 1 Then lblbyvar.Text = items(2)

            End If
            If varnum = "6" Then 'name,cbxgeesubj,cbxgeetype;cbxgeesubj(name,items(2)and location);cbxgeetype(name, location)
                lblgee.Visible = True : lblgeesubj.Visible = True : cbxgeesubj.Visible = True
                lblgeetype.Visible = True : cbxgeetype.Visible = True
                cbxgeesubj.Enabled = True : cbxgeetype.Enabled = True
                ' The subject and type rows sit 20 and 47 px below the heading, with their combos
                ' 120 px in. The subject combo is raised 2 px to line up with its label.
                lblgee.Location = New Point(locate(0), locate(1)) 'gee name;lblgeesubj(name"Subject ID"),cbxgeesubj,lblgeetype(name"Method type"),cbxgeetype
                lblgeesubj.Location = New Point(locate(0) + 5, locate(1) + 20)
                cbxgeesubj.Location = New Point(locate(0) + 120, locate(1) + 18)
                lblgeetype.Location = New Point(locate(0) + 5, locate(1) + 47)
                cbxgeetype.Location = New Point(locate(0) + 120, locate(1) + 47)
                ' Both statements after Then belong to the single-line If, so geesubjtxt is set
                ' only together with the label.
                If UBound(items) > 1 Then lblgeesubj.Text = items(2) : geesubjtxt = items(2)
                If UBound(items) > 2 Then lblgee.Text = items(3)
            End If
            If varnum = "7" Then 'lbldec(name),cbxdec
                lbldec.Visible = True : cbxdec.Visible = True
                cbxdec.Enabled = True
                lbldec.Location = New Point(locate(0), locate(1))
                ' The combo sits 3 px above the label's y so both line up on one row.
                cbxdec.Location = New Point(locate(0) + 120, locate(1) - 3)
                ' The item list is replaced only when at least two choices follow the coordinates;
                ' a lone third entry is ignored.
                If UBound(locate) > 2 Then
                    cbxdec.Items.Clear()
                    For jj = 2 To UBound(locate)
                        cbxdec.Items.Add(locate(jj))
                    Next
                    cbxdec.Text = locate(2)
                End If
                If UBound(items) > 1 Then lbldec.Text = items(2)
            End If
            If varnum = "8" Then 'lblpar1,cbxpar1
                lblpar1.Visible = True : cbxpar1.Visible = True
                cbxpar1.Enabled = True
                lblpar1.Location = New Point(locate(0), locate(1))
                cbxpar1.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' Extra entries are appended without clearing the list. With no extras, the loop
                ' (2 To 1) does not run. The first item, if any, is then preselected.
                For jj = 2 To UBound(locate)
                    cbxpar1.Items.Add(locate(jj))
                Next
                If UBound(items) > 1 Then lblpar1.Text = items(2)
                If cbxpar1.Items.Count > 0 Then cbxpar1.Text = cbxpar1.Items(0).ToString
            End If
            If varnum = "9" Then 'lblpar2,cbxpar2
                lblpar2.Visible = True : cbxpar2.Visible = True
                cbxpar2.Enabled = True
                lblpar2.Location = New Point(locate(0), locate(1))
                cbxpar2.Location = New Point(locate(0) + 5, locate(1) + 20)
                For jj = 2 To UBound(locate)
                    cbxpar2.Items.Add(locate(jj))
                Next
                If UBound(items) > 1 Then lblpar2.Text = items(2)
                If cbxpar2.Items.Count > 0 Then cbxpar2.Text = cbxpar2.Items(0).ToString
            End If


            If varnum = "10" Then 'lblcolprn,cbxcolprn
                lblcolprn.Visible = True : cbxcolprn.Visible = True
                cbxcolprn.Enabled = True
                lblcolprn.Location = New Point(locate(0), locate(1))
                cbxcolprn.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' Any extra entry clears and refills the list, whereas codes 8 and 9 append.
                If UBound(locate) > 1 Then
                    cbxcolprn.Items.Clear()
                    For jj = 2 To UBound(locate)
                        cbxcolprn.Items.Add(locate(jj))
                    Next
                End If
                If UBound(items) > 1 Then lblcolprn.Text = items(2)
                If UBound(items) > 2 Then
                    ' A numeric items(3) caps the list at that many items, removing from the end.
                    ' With 5 items and items(3) = "3", the loop runs i = 5, 4, removing indices 4
                    ' and 3 and leaving the first three.
                    If IsNumeric(items(3)) AndAlso cbxcolprn.Items.Count > items(3) Then
                        For i As Integer = cbxcolprn.Items.Count To items(3) + 1 Step -1
                            cbxcolprn.Items.RemoveAt(i - 1)
                        Next
                    End If
                End If
            End If
            If varnum = "11" Then 'chkpar1,chkpar1,sbxpar1,txtpar1
                chkpar1.Visible = True : chkpar1.Enabled = True
                chkpar1.Location = New Point(locate(0), locate(1))
                ' items(2) is read without a bound check, so a code 11 segment must include a
                ' label.
                chkpar1.Text = items(2)
                ' Any third location entry, whatever its value, starts the box checked; the box is
                ' not unchecked here.
                If UBound(locate) > 1 Then chkpar1.Checked = True
                ' chkpar1cond is reset when absent and is passed to chkparCond after the loop.
                If UBound(items) > 3 Then chkpar1cond = items(4) Else chkpar1cond = ""
            End If
            If varnum = "12" Then 'cbxcolvar(n13,n14)
                lblcolvar.Visible = True : cbxcolvar.Visible = True
                cbxcolvar.Enabled = True
                lblcolvar.Location = New Point(locate(0), locate(1)) 'colvar name place (item(2))
                cbxcolvar.Location = New Point(locate(0) + 5, locate(1) + 20) 'colvar combox place
                ' Same rules as code 5, except that a literal item or an item list is added
                ' without selecting any entry.
                If UBound(locate) = 2 Then
                    If IsNumeric(locate(2)) AndAlso (locate(2) = 2 Or locate(2) = 1 Or locate(2) = 0) Then
                        addVar2Cbx(cbxcolvar, locate(2), True)
                    Else
                        cbxcolvar.Items.Add(locate(2))
                    End If
                End If
                If UBound(locate) > 2 Then
                    For jj = 2 To UBound(locate)
                        cbxcolvar.Items.Add(locate(jj))
                    Next
                End If
                If UBound(items) > 1 Then lblcolvar.Text = items(2)
            End If 'end colvar
            If varnum = "13" Then 'buttons number 13 in macrolist file
                btnrefresh.Visible = True : btnsave.Visible = True : btnrun.Visible = True
                ' The refresh, save and run buttons sit in one row, 70 px apart, starting at the
                ' anchor.
                btnrefresh.Location = New Point(locate(0), locate(1))
                btnsave.Location = New Point(locate(0) + 70, locate(1))
                btnrun.Location = New Point(locate(0) + 140, locate(1))
                ' skipChkEntry and requiredfld are only stored here; this method does not act on
                ' them.
                If UBound(locate) > 1 Then skipChkEntry = locate(2)
                If UBound(items) > 1 Then requiredfld = items(2)
                If UBound(items) > 2 Then
                    thisTableRversion = Trim(items(3))
                Else
                    ' Without items(3), Mid takes 3 characters of a0.RdefaultVersion starting at
                    ' the second, skipping the first.
                    thisTableRversion = Mid(a0.RdefaultVersion, 2, 3)
                End If
                If UBound(items) > 3 Then
                    ' items(4) holds three captions split by ";", and an empty caption hides its
                    ' button. For example, "Reset;;Go" hides the save button. Fewer than two
                    ' semicolons makes btnnm(1) or btnnm(2) throw.
                    Dim btnnm() As String = Split(items(4), ";")
                    If btnnm(0) = "" Then btnrefresh.Visible = False Else btnrefresh.Text = btnnm(0)
                    If btnnm(1) = "" Then btnsave.Visible = False Else btnsave.Text = btnnm(1)
                    If btnnm(2) = "" Then btnrun.Visible = False Else btnrun.Text = btnnm(2)
                End If
            End If
            If varnum = "14" Then 'lbltimevar,cbxtimevar
                lbltimevar.Visible = True : cbxtimevar.Visible = True
                cbxtimevar.Enabled = True
                lbltimevar.Location = New Point(locate(0), locate(1))
                cbxtimevar.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' These controls are also placed by code 2, so whichever segment comes later sets
                ' their final position. Code 14 also fixes the combo at 245×21 px.
                cbxtimevar.Size = New Size(245, 21)
                If UBound(locate) = 2 Then
                    If IsNumeric(locate(2)) AndAlso (locate(2) = 2 Or locate(2) = 1 Or locate(2) = 0) Then
                        addVar2Cbx(cbxtimevar, locate(2), True)
                    Else
                        cbxtimevar.Items.Add(locate(2))
                        cbxtimevar.Text = locate(2)
                    End If
                End If
                If UBound(locate) > 2 Then
                    For jj = 2 To UBound(locate)
                        cbxtimevar.Items.Add(locate(jj))
                    Next
                    cbxtimevar.Text = locate(2)
                End If
                If UBound(items) > 1 Then lbltimevar.Text = items(2)
            End If
            ' Same handling as code 14, applied to the start label and combo.
            If varnum = "15" Then 'lblstart,cbxstart
                lblstart.Visible = True : cbxstart.Visible = True
                cbxstart.Enabled = True
                lblstart.Location = New Point(locate(0), locate(1))
                cbxstart.Location = New Point(locate(0) + 5, locate(1) + 20)
                cbxstart.Size = New Size(245, 21)
                If UBound(locate) = 2 Then
                    If IsNumeric(locate(2)) AndAlso (locate(2) = 2 Or locate(2) = 1 Or locate(2) = 0) Then
                        addVar2Cbx(cbxstart, locate(2), True)
                    Else
                        cbxstart.Items.Add(locate(2))
                        cbxstart.Text = locate(2)
                    End If
                End If
                If UBound(locate) > 2 Then
                    For jj = 2 To UBound(locate)
                        cbxstart.Items.Add(locate(jj))
                    Next
                    cbxstart.Text = locate(2)
                End If
                If UBound(items) > 1 Then lblstart.Text = items(2)
            End If
            ' Same handling as code 14, applied to the stop label and combo.
            If varnum = "16" Then 'lblstop,cbxstop
                lblstop.Visible = True : cbxstop.Visible = True
                cbxstop.Enabled = True
                lblstop.Location = New Point(locate(0), locate(1))
                cbxstop.Location = New Point(locate(0) + 5, locate(1) + 20)
                cbxstop.Size = New Size(245, 21)
                If UBound(locate) = 2 Then
                    If IsNumeric(locate(2)) AndAlso (locate(2) = 2 Or locate(2) = 1 Or locate(2) = 0) Then
                        addVar2Cbx(cbxstop, locate(2), True)
                    Else
                        cbxstop.Items.Add(locate(2))
                        cbxstop.Text = locate(2)
                    End If
                End If
                If UBound(locate) > 2 Then
                    For jj = 2 To UBound(locate)
                        cbxstop.Items.Add(locate(jj))
                    Next
                    cbxstop.Text = locate(2)
                End If
                If UBound(items) > 1 Then lblstop.Text = items(2)
            End If
            If varnum = "17" Then 'lblpar3,cbxpar3,chkpar17cond
                lblpar3.Visible = True : cbxpar3.Visible = True
                cbxpar3.Enabled = True
                lblpar3.Location = New Point(locate(0), locate(1))
                cbxpar3.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' Any extra entry clears and refills the list, and a numeric items(3) trims it
                ' from the end as in code 10.
                If UBound(locate) > 1 Then
                    cbxpar3.Items.Clear()
                    For jj = 2 To UBound(locate)
                        cbxpar3.Items.Add(locate(jj))
                    Next
                End If
                If UBound(items) > 1 Then lblpar3.Text = items(2)
                If UBound(items) > 2 Then
                    If IsNumeric(items(3)) AndAlso cbxpar3.Items.Count > items(3) Then
                        For i As Integer = cbxpar3.Items.Count To items(3) + 1 Step -1
                            cbxpar3.Items.RemoveAt(i - 1)
                        Next
                    End If
                End If
                ' chkpar17cond is cleared when absent, so no earlier condition lingers.
                If UBound(items) > 3 Then chkpar17cond = items(4) Else chkpar17cond = ""
                ' The first item left after trimming is preselected.
                If cbxpar3.Items.Count > 0 Then cbxpar3.Text = cbxpar3.Items(0).ToString
            End If
            If varnum = "18" Then 'lstsvar(label,list box,location) with c2 choice
                lblsvar.Visible = True : lstsvar.Visible = True
                lstsvar.Enabled = True
                lblsvar.Location = New Point(locate(0), locate(1))
                lstsvar.Location = New Point(locate(0) + 5, locate(1) + 20)
                If UBound(locate) > 1 Then lstsvar.Height = locate(2)
                If UBound(items) > 1 Then lblsvar.Text = items(2)
                ' Unlike codes 3 and 4, no column is added: items(3) renames the existing column
                ' 4. The 65%/30% widths below are applied either way.
                If UBound(items) > 2 Then lstsvar.Columns(4).Text = items(3)
                lstsvar.Columns(2).Width = lstsvar.Width * 0.65
                lstsvar.Columns(4).Width = lstsvar.Width * 0.3

            End If


            If varnum = "19" Then 'lblnotes in macrolistadv.mdb
                lblnotes.Visible = True
                ' Only x and y are used; extra location entries are ignored.
                lblnotes.Location = New Point(locate(0), locate(1))
                If UBound(items) > 1 Then
                    lblnotes.Text = items(2)
                End If
            End If
            'extra variables 20 to 26
            If varnum = "20" Then
                ' Reuses the gee heading and subject controls with fixed captions. The type label
                ' and combo are neither shown nor moved, though cbxgeetype is enabled.
                lblgee.Visible = True : lblgeesubj.Visible = True : cbxgeesubj.Visible = True
                lblgee.Text = "Cox模型条件logistic回归" : lblgeesubj.Text = "配对组别编号"
                cbxgeesubj.Enabled = True : cbxgeetype.Enabled = True
                lblgee.Location = New Point(locate(0), locate(1)) 'cox name;lblgeesubj(name"Subject ID"),cbxgeesubj,lblgeetype(name"Method type"),cbxgeetype
                lblgeesubj.Location = New Point(locate(0) + 5, locate(1) + 20)
                cbxgeesubj.Location = New Point(locate(0) + 120, locate(1) + 17)
            End If
            If varnum = "21" Then 'chksvydesign(check,name,location)
                chksvydesign.Visible = True : chksvydesign.Enabled = True
                ' The checkbox moves only when both x and y are given; a third entry starts it
                ' checked.
                If UBound(locate) > 0 Then
                    chksvydesign.Location = New Point(locate(0), locate(1)) 'place of checkbox "Complex sample survey design"
                    If UBound(locate) > 1 Then chksvydesign.Checked = True
                End If
                chksvydesign.Text = items(2)
                ' chksvycond is reset when items(4) is absent.
                If UBound(items) > 3 Then chksvycond = items(4) Else chksvycond = ""
            End If
            If varnum = "22" Then 'lblped label and txtped input
                lblped.Visible = True : txtped.Visible = True : btnbrowse.Visible = True
                btnbrowse.Enabled = True
                lblped.Location = New Point(locate(0), locate(1))
                txtped.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' The browse button has a fixed x of 459 and follows only the segment's y, sitting
                ' one pixel above the text box.
                btnbrowse.Location = New Point(459, locate(1) + 19)
                If UBound(items) > 1 Then lblped.Text = items(2) 'group name
            End If

            If varnum = "23" Then 'cox model
                chkcox.Visible = True
                chkcox.Enabled = True
                chkcox.Location = New Point(locate(0), locate(1))
                chkcox.Text = items(2)
                If UBound(locate) > 1 Then chkcox.Checked = True
                ' Code 23 shows chkcox alone and sets chkcoxIsCox to 0. It does not assign
                ' chkcoxcond, which keeps whatever value it already held.
                chkcoxIsCox = 0 'not cox model
            End If


            If varnum = "24" Then 'cbxlist for option buttons(locate(2) is list height)
                lblcbxlist.Visible = True : optcbxlist.Visible = True
                optcbxlist.Enabled = True
                lblcbxlist.Location = New Point(locate(0), locate(1))
                optcbxlist.Location = New Point(locate(0) + 5, locate(1) + 20)
                ' locate(2) is required here and gives the list height; the option items start at
                ' locate(3).
                optcbxlist.Height = locate(2)
                optcbxlist.Items.Clear()
                For ii = 3 To UBound(locate)
                    optcbxlist.Items.Add(locate(ii))
                Next 'item3 to end
                If UBound(items) > 1 Then lblcbxlist.Text = items(2) 'label name
            End If
            If varnum = "25" Then 'lblweight,cbxweight,setwtdcond
                lblweight.Visible = True : cbxweight.Visible = True
                ' Both assignments follow Then on one line, so neither control moves without x and
                ' y. The combo sits 61 px right of the label on the same row.
                If UBound(locate) > 0 Then lblweight.Location = New Point(locate(0), locate(1)) : cbxweight.Location = New Point(locate(0) + 61, locate(1))
                lblweight.Text = items(2)
                ' Unlike other codes, this condition is read from items(3), not items(4).
                If UBound(items) > 2 Then setwtdcond = items(3) Else setwtdcond = ""
                addVar2Cbx(cbxweight, 2, True)
            End If
            If varnum = "26" Then 'lblnote2
                lblnote2.Visible = True
                lblnote2.Location = New Point(locate(0), locate(1))
                If UBound(items) > 1 Then lblnote2.Text = items(2)
            End If
        Next  'next j
        ' These calls run only after every segment is applied, so they see the final items and
        ' checked states. Each chkparCond call gets a checkbox's checked state together with its
        ' stored condition string.
        cbxpar3Cond()
        chkparCond(chkcox.Checked, chkcoxcond)
        chkparCond(chkpar1.Checked, chkpar1cond)
    End Sub
End Class
