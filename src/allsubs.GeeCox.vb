Partial Module allsubs
    ''' <summary>
    ''' When the Cox box is checked, each outcome row whose column at index 3 holds "1" or "2" gets
    ''' "exact" in column 4 and a blank in column 5, and every other row is removed; nothing changes
    ''' when the box is unchecked.
    ''' </summary>
    Public Sub chkgeesubj(ByRef chkcox, ByRef cbxgeesubj, ByRef lstyvar)
        Dim jjj
        If chkcox.Checked Then
            ' The loop walks backwards so that RemoveAt never shifts the index of a row not yet
            ' visited.
            For jjj = lstyvar.Items.Count - 1 To 0 Step -1
                If lstyvar.Items(jjj).SubItems(3).Text.Trim = "2" Or lstyvar.Items(jjj).SubItems(3).Text.Trim = "1" Then
                    lstyvar.Items(jjj).SubItems(4).Text = "exact"
                    lstyvar.Items(jjj).SubItems(5).Text = " "
                Else
                    lstyvar.Items.RemoveAt(jjj)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Switches the form between Cox mode (time, start and stop fields enabled, matched-group ID
    ''' shown) and GEE or plain generalized-model mode, relabelling the outcome list's columns to
    ''' match.
    ''' </summary>
    Sub chkcoxph(ByRef chkcox, ByRef lbltimevar, ByRef cbxtimevar, ByRef lblstart, ByRef cbxstart, ByRef lblstop, ByRef cbxstop, ByRef lblgee, ByRef lblgeesubj, ByRef cbxgeesubj, ByRef lblgeetype, ByRef cbxgeetype, ByRef lstyvar, Optional ByVal geesubjtxt = "研究对象编号")
        ' Errors are skipped, so a missing subitem or column does not stop the rest of the
        ' toggling.
        On Error Resume Next
        Dim js, jk
        If chkcox.Checked Then
            lbltimevar.Enabled = True
            cbxtimevar.Enabled = True
            lblstart.Enabled = True
            cbxstart.Enabled = True
            lblstop.Enabled = True
            cbxstop.Enabled = True
            lblgee.Visible = True
            lblgeesubj.Visible = True
            cbxgeesubj.Visible = True
            lblgee.text = "如果Cox模型做条件Logistic回归"
            lblgeesubj.text = "配对组别编号"
            cbxgeetype.Text = ""
            lblgeetype.Enabled = False
            cbxgeetype.Enabled = False
            lstyvar.Columns(4).Text = "重复事件处理"
            lstyvar.Columns(5).Text = " "
            For js = lstyvar.Items.Count - 1 To 0 Step -1
                If lstyvar.Items(js).SubItems(3).Text.trim = "2" Or lstyvar.Items(js).SubItems(3).Text.trim = "1" Then
                    ' Without a matched-group ID rows get "Breslow", and with one they get
                    ' "exact".
                    If cbxgeesubj.text.trim = "" Then
                        lstyvar.Items(js).SubItems(4).Text = "Breslow"
                    Else
                        lstyvar.Items(js).SubItems(4).Text = "exact"
                    End If
                    lstyvar.Items(js).SubItems(5).Text = " "
                Else
                    lstyvar.Items.RemoveAt(js)
                End If
            Next
        Else
            lbltimevar.Enabled = False
            cbxtimevar.Text = ""
            cbxtimevar.Enabled = False
            lblstart.Enabled = False
            cbxstart.Text = ""
            cbxstart.Enabled = False
            lblstop.Enabled = False
            cbxstop.Text = ""
            cbxstop.Enabled = False
            ' The GEE type label's visibility decides whether the GEE panel is restored with the
            ' caller's subject label or hidden altogether.
            If lblgeetype.Visible Then
                lblgee.text = "如用GEE"
                lblgeesubj.text = geesubjtxt
                cbxgeesubj.Enabled = True
                lblgeetype.Enabled = True
                cbxgeetype.Enabled = True
            Else
                lblgee.Visible = False
                lblgeesubj.Visible = False
                cbxgeesubj.Visible = False
            End If
            lstyvar.Columns(4).Text = "分布"
            lstyvar.Columns(5).Text = "联系函数"
            For jk = lstyvar.Items.Count - 1 To 0 Step -1
                ' The text is uppercased before matching, so "Breslow" set above still matches.
                ' Only rows holding one of these four Cox tie methods revert to Binomial/Logit,
                ' and other rows keep their values.
                Select Case lstyvar.Items(jk).SubItems(4).Text.ToString.ToUpper.Trim
                    Case "BRESLOW", "EXACT", "EFRON", "DISCRETE"
                        lstyvar.Items(jk).SubItems(4).Text = "Binomial"
                        lstyvar.Items(jk).SubItems(5).Text = "Logit"
                End Select
            Next

        End If
        lstyvar.Refresh()
    End Sub
End Module
