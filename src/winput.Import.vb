' Restores a saved analysis table into this input form. loadform picks the form layout from the
' table index. It then either fills the response and covariate controls from the selected
' variable's '#adjusting' tag (index 575) or unpacks the table's NUL-separated settings record
' through import. import splits a0.strtbvset(n) into positional fields and writes each one to a
' list view, combo box, check box or text box; it checks the array's upper bound before reading
' later fields, so shorter records still load. The dependent-control handlers run last, so they
' see the restored states.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

    Public Sub loadform(ByVal importTableNumber As Integer, ByVal tbname As String, ByVal tbidx As Integer)
        thisTableIndex = tbidx
        sasmacLsbName = tbname
        ' Table indices start at 500, and ii is the layout number passed to setForm, e.g. tbidx
        ' 512 gives ii 12; when ii or importTableNumber is negative, only the assignments before
        ' the If take effect.
        Dim ii As Integer = tbidx - 500
        MainFrame.curFormObj = Me
        If importTableNumber >= 0 And ii >= 0 Then
            ylstidx = 0
            setForm(ii)
            'checks whether the table uses an R version other than the default one
            If thisTableRversion <> Mid(a0.RdefaultVersion, 2, 3) Then
                ' Mid(..., 2, 3) takes three characters starting at the second character of the
                ' default version string, so the comparison is against that substring, not the
                ' whole string.
                a0.checkRpackage4theTable(tbidx, thisTableRversion)
            End If
            '-------------------
            allsubs.addPopsltCbxItems(cbxpopslt)
            If cbxgeesubj.Visible Then allsubs.addVar2Cbx(cbxgeesubj, 0, True)
            unboldlabel()
            MainFrame.curLstObj = txttitle
            thisTableNumber = importTableNumber
            ' Index 575 takes its own path: no settings record is read and none of the defaults
            ' below are filled in.
            If thisTableIndex = 575 Then
                importVarPredResd()
            Else
                ' A table number of 0 means nothing is imported; only the blank-field defaults
                ' below are applied.
                If importTableNumber > 0 Then import(importTableNumber)
                ' Items(0) assumes each of these combo boxes has at least one item, and loadform
                ' has no error trap around it.
                If cbxpopslt.Text.Trim = "" Then cbxpopslt.Text = cbxpopslt.Items(0).ToString
                If cbxcolprn.Visible AndAlso cbxcolprn.Text.Trim = "" Then cbxcolprn.Text = cbxcolprn.Items(0).ToString
                If cbxdec.Visible AndAlso cbxdec.Text.Trim = "" Then cbxdec.Text = cbxdec.Items(0).ToString
                If txttitle.Text.Trim = "" Then txttitle.Text = "Analysis"
                If chkcox.Visible Then switchcoxph()
            End If
        End If
    End Sub

    Public Sub importVarPredResd()
        With MainFrame
            ' Exactly one selected variable is required; otherwise the form stays as setForm left
            ' it.
            If .varvw.SelectedItems.Count <> 1 Then Exit Sub
            Dim newstr() As String = Split(a0.vtxt(a0.vidx), vbNullChar)
            '  if find the strings #adjusting #ending in newstr(3) then, adjust sas program via subroutine and reimported
            If InStr(1, Trim(newstr(3)), "#adjusting", CompareMethod.Text) > 0 Then
                ' Piece 0 is whatever precedes the first '#', so the fields are read from index 2
                ' on; fewer than ten pieces (UBound below 9) means nothing is filled.
                Dim mystrs3() As String = Split(Trim(newstr(3)), "#")
                '  "#adjusting#yvar#yvarlabel
                '	#COVar#xvar#stratifyvar#timevar#baseindicvar# 
                ' for resd ending in v1 etc
                If UBound(mystrs3) >= 9 Then
                    ' An empty field 4 leaves lstxvar untouched, but fields 6 and 9 are written
                    ' even when empty, which clears cbxpar2 and cbxpar1.
                    If Trim(mystrs3(4)) > "" Then allsubs.varname2ListviewSvar(Trim(mystrs3(4)), Trim(mystrs3(5)), lstxvar)
                    cbxpar2.Text = Trim(mystrs3(6))
                    If Trim(mystrs3(7)) > "" Then allsubs.varname2cbxtext(mystrs3(7), cbxbyvar)
                    If Trim(mystrs3(8)) > "" Then allsubs.varname2cbxtext(mystrs3(8), cbxtimevar)
                    cbxpar1.Text = Trim(mystrs3(9))
                    ' The response goes in last, with its second argument lower-cased.
                    allsubs.varname2ListviewSvar(Trim(mystrs3(2)), LCase(Trim(mystrs3(3))), lstyvar)
                End If
            End If
        End With
    End Sub

    Public Sub import(ByVal n As Integer)
        ' With Resume Next, any failing step, such as an index past the end of the record or a bad
        ' item number, is skipped and the later fields are still applied.
        On Error Resume Next
        allsubs.refreshForm(Me)
        ' The title is the first NUL-separated piece of the stored title string.
        txttitle.Text = Split(a0.strtbtitle(n), vbNullChar)(0)
        Dim strtbvset() As String = Split(a0.strtbvset(n), vbNullChar)
        '"ynames" & vbNullChar & "ylabel" & vbNullChar & varname & varlabel & vbNullChar &   'up to 3
        '"xvars" & vbNullChar &  '4
        '"covars" & vbNullChar &     '5
        '"byvars" & vbNullChar & _   '6
        '"par1" & vbNullChar & _         '7
        '"par2" & vbNullChar & _         '8
        '"proclist" & vbNullChar & _     '9  '1:means 2:median 3:geo.means 4:distribut 5:regression 6: T-tests 7: AOV    9: Scatter Plot    10: Lowess Smoother  11: logistic
        '"geeSubjVar" & vbNullChar & _  '10
        '"geeType" & vbNullChar & _     '11
        '"decimals" & vbNullChar & _    '12
        '"pop_select" & vbNullChar & _  '13
        '"ds_name" & vbNullChar & _     '14
        ' If Id >= 125 Then tbs = n & " " &
        '"Covtime" & vbNullChar & "Covtime_start" & vbNullChar & "Covtime_stop" & " " &  '15
        '"regparam" & vbNullChar & _  '16
        '"regvar" & vbNullChar & _ '17
        '"cox_tvar" & vbNullChar & _	 '18
        '"cox_tstart" & vbNullChar & _  '19
        '"cox_tstop" & vbNullChar & _   '20 
        '"par3" & vbNullChar & _        '21
        '"outcome" & vbNullChar & "censor" & vbNullChar  & _       '22
        '"strat_var" & vbNullChar & _    	'24
        '"cox" & vbNullChar & _              '25
        ' 		"survey_design" & vbNullChar &		    		26
        'indxvar. & vbNullChar & _           '27
        '		"pedfile" & vbNullChar &			            28
        '		ugeeSubjVarType.       & vbNullChar  &		29
        '		uvarPairSelectList.    & vbNullChar &		     	30
        '		weightvar.   & vbNullChar  &		        31
        If strtbvset(0) > "" Then
            allsubs.varname2ListviewYvar(strtbvset(0), strtbvset(1), strtbvset(2), lstyvar)
        End If
        ''
        If strtbvset(3) > "" Then
            ' AndAlso keeps field 25 from being read on records with 25 or fewer fields; typed x
            ' entries need that field to be non-blank and lstxvar to have at least five columns,
            ' otherwise plain items are added.
            If UBound(strtbvset) > 24 AndAlso Trim(strtbvset(25)) > "" AndAlso lstxvar.Columns.Count >= 5 Then
                allsubs.varname2ListviewSvar(strtbvset(3), strtbvset(25), lstxvar)
            Else
                allsubs.varname2ListviewItem(strtbvset(3), lstxvar)
            End If
        End If
        ''
        If strtbvset(4) > "" Then
            If UBound(strtbvset) > 25 Then
                ' The UBound check above already ensures field 26 exists, so And is enough here.
                If Trim(strtbvset(26)) > "" And lstcovf.Columns.Count >= 5 Then
                    allsubs.varname2ListviewSvar(strtbvset(4), strtbvset(26), lstcovf)
                Else
                    allsubs.varname2ListviewItem(strtbvset(4), lstcovf)
                End If
            Else
                allsubs.varname2ListviewItem(strtbvset(4), lstcovf)
            End If
        End If
        If strtbvset(5) > "" Then   'byvar
            allsubs.varname2cbxtext(strtbvset(5), cbxbyvar)
        End If
        ''''''''''
        If Trim(strtbvset(6)) > "" Then 'par1
            strtbvset(6) = Trim(strtbvset(6))
            ' A numeric value is taken as a 1-based item number: for "2" with Items(1) = "2:
            ' median", the text becomes "2: median"; if that item has no ':' or there is no such
            ' item, the raw value is shown.
            If IsNumeric(strtbvset(6)) Then
                If cbxpar1.Items.Count >= strtbvset(6) Then
                    If UBound(Split(cbxpar1.Items(strtbvset(6) - 1).ToString, ":")) > 0 Then
                        cbxpar1.Text = cbxpar1.Items(strtbvset(6) - 1).ToString
                    Else
                        cbxpar1.Text = strtbvset(6)
                    End If
                Else
                    cbxpar1.Text = strtbvset(6)
                End If
            Else
                cbxpar1.Text = strtbvset(6)
            End If
        End If
        ''''''''''''''''''
        If Trim(strtbvset(7)) > "" Then 'par2
            strtbvset(7) = Trim(strtbvset(7))
            ' Same rule as par1, applied to field 7 and cbxpar2.
            If IsNumeric(strtbvset(7)) Then
                If cbxpar2.Items.Count >= strtbvset(7) Then
                    If UBound(Split(cbxpar2.Items(strtbvset(7) - 1).ToString, ":")) > 0 Then
                        cbxpar2.Text = cbxpar2.Items(strtbvset(7) - 1).ToString
                    Else
                        cbxpar2.Text = strtbvset(7)
                    End If
                Else
                    cbxpar2.Text = strtbvset(7)
                End If
            Else
                cbxpar2.Text = strtbvset(7)
            End If
        End If
        '''''''''''''''''
        If strtbvset(8) > "0" Then
            cbxcolprn.Text = cbxcolprn.Items(strtbvset(8) - 1).ToString
        End If
        '''''''''''''
        If strtbvset(9) > "" Then
            allsubs.varname2cbxtext(strtbvset(9), cbxgeesubj)
        End If
        ''
        If strtbvset(10) > "" Then
            cbxgeetype.Text = strtbvset(10)
        End If
        ''
        If strtbvset(11) > "" Then
            cbxdec.Text = strtbvset(11)
        End If
        If strtbvset(12) > "" Then
            allsubs.parmset2CbxPopslt(strtbvset(12), cbxpopslt)
        End If
        ' Field 15 is used only while the Cox check box is visible; runs of spaces are collapsed
        ' first, so "t0   t1" splits into exactly two names.
        If Trim(strtbvset(15)) > "" And chkcox.Visible Then
            chkcox.Checked = True
            lbltimevar.Enabled = True
            cbxtimevar.Enabled = True
            lblstart.Enabled = True
            cbxstart.Enabled = True
            lblstop.Enabled = True
            cbxstop.Enabled = True
            Dim covtimestrs() As String = Split(allsubs.StrmultipleSpace2oneSpace(Trim(strtbvset(15))), " ")
            ' A single name goes to the time variable and clears start/stop, while two names fill
            ' start/stop and clear the time variable.
            If UBound(covtimestrs) = 0 Then
                allsubs.varname2cbxtext(covtimestrs(0), cbxtimevar)
                cbxstart.Text = ""
                cbxstop.Text = ""
            Else
                allsubs.varname2cbxtext(covtimestrs(0), cbxstart)
                allsubs.varname2cbxtext(covtimestrs(1), cbxstop)
                cbxtimevar.Text = ""
            End If
        ElseIf Trim(strtbvset(15)) = "" And chkcox.Visible Then
            ' With no time variables, field 24 alone sets the check box, and all the time controls
            ' are disabled.
            If strtbvset(24) = 1 Then chkcox.Checked = True Else chkcox.Checked = False
            lbltimevar.Enabled = False
            cbxtimevar.Enabled = False
            lblstart.Enabled = False
            cbxstart.Enabled = False
            lblstop.Enabled = False
            cbxstop.Enabled = False
            ' The GEE subject controls are revealed only for a checked box when chkcoxIsCox is 1.
            If chkcox.Checked And chkcoxIsCox = 1 Then
                lblgee.Enabled = True
                lblgee.Visible = True
                lblgeesubj.Enabled = True
                lblgeesubj.Visible = True
                cbxgeesubj.Enabled = True
                cbxgeesubj.Visible = True
            End If
        End If
        If strtbvset(16) = "1" Then chkpar1.Checked = True Else chkpar1.Checked = False
        If strtbvset(17) > "" Then
            allsubs.varname2cbxtext(strtbvset(17), cbxcolvar)
        End If
        '
        If UBound(strtbvset) > 17 Then
            If strtbvset(18) > "" Then
                allsubs.varname2cbxtext(strtbvset(18), cbxtimevar)
            End If
        End If
        '
        If UBound(strtbvset) > 18 Then
            If strtbvset(19) > "" Then
                allsubs.varname2cbxtext(strtbvset(19), cbxstart)
            End If
        End If
        '
        If UBound(strtbvset) > 19 Then
            If strtbvset(20) > "" Then
                allsubs.varname2cbxtext(strtbvset(20), cbxstop)
            End If
        End If
        '
        If UBound(strtbvset) > 20 Then
            ' There is no blank check here: a blank field 21 is not numeric, so it clears cbxpar3.
            strtbvset(21) = Trim(strtbvset(21))
            If IsNumeric(strtbvset(21)) Then
                If cbxpar3.Items.Count >= strtbvset(21) Then
                    If UBound(Split(cbxpar3.Items(strtbvset(21) - 1).ToString, ":")) > 0 Then
                        cbxpar3.Text = cbxpar3.Items(strtbvset(21) - 1).ToString
                    Else
                        cbxpar3.Text = strtbvset(21)
                    End If
                Else
                    cbxpar3.Text = strtbvset(21)
                End If
            Else
                cbxpar3.Text = strtbvset(21)
            End If
        End If
        If UBound(strtbvset) > 22 Then
            ' Comparing with a space skips empty and space-led values; field 23 supplies the
            ' second argument.
            If strtbvset(22) > " " Then allsubs.varname2ListviewSvar(strtbvset(22), strtbvset(23), lstsvar)
        End If
        If UBound(strtbvset) > 26 Then
            ' The survey design string is also kept in a0.svydesign, besides checking the box.
            If Trim(strtbvset(27)) > "" And chksvydesign.Visible Then
                chksvydesign.Checked = True
                a0.svydesign = strtbvset(27)
            End If
        End If
        If UBound(strtbvset) > 27 Then
            If Trim(strtbvset(28)) > "" And txtped.Visible Then
                txtped.Text = strtbvset(28)
            End If
        End If
        If UBound(strtbvset) > 28 Then
            ' A blank field 29 is treated as item 0, and the text is set only when that index is
            ' within the item count.
            If strtbvset(29) = "" Then strtbvset(29) = 0
            If Trim(strtbvset(29)) < Me.lblgeetype.Items.Count Then lblgeetype.Text = CType(lblgeetype.Items(CInt(strtbvset(29))), String)
        End If
        If UBound(strtbvset) > 29 Then
            ' Field 30 is a space-separated list of item indices to check; empty tokens from
            ' doubled spaces fail IsNumeric and are skipped.
            Dim uvarPairSelectList_strs() As String = split(trim(strtbvset(30))," ")
            for ii as integer=0 to ubound(uvarPairSelectList_strs)
                if isnumeric(uvarPairSelectList_strs(ii)) then optcbxlist.SetItemChecked(uvarPairSelectList_strs(ii),true)
            next
        End If
        if ubound(strtbvset)> 30 then
          if strtbvset(31)> "" then allsubs.varname2cbxtext(strtbvset(31),cbxweight)
        end if
      
        '-------------
         If chkpar17cond > "" Then cbxpar3Cond()
        ' These handlers come after every field is restored, so they work from the final check box
        ' states and weight variable.
        If chkpar1cond > "" Then chkparCond(chkpar1.Checked, chkpar1cond)
        If chkcoxcond > "" Then chkparCond(chkcox.Checked, chkcoxcond)
        If cbxweight.Text.Trim > "" And setwtdcond > "" Then cbxwtdCond()
        If chksvydesign.Checked And chksvycond > "" Then chkparCond(chksvydesign.Checked, chksvycond)
    End Sub
End Class
