''' <summary>
''' Lets the user pick a distribution and link function for one row of MainFrame.curLstObj, or for
''' every row. On load it reads the selected row, titles the form with that row's column 2 text, and
''' uses the column 3 type code to preset gaussian/identity or binomial/logit. Choosing a
''' distribution resets the link through dist2Link, and saving checks the pair against each
''' distribution's default link before writing the distribution and link into columns 4 and 5. The
''' row index is captured once at load, so a selection change on the list afterwards does not change
''' which row is saved.
''' </summary>
Public Class vchg_yvar
    ''' <summary>
    ''' theidx and thetype are both Integer here, and thelstobj is late-bound, so its item calls are
    ''' resolved at run time.
    ''' </summary>
    Dim thelstobj As Object, theidx, thetype As Integer

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' Each combo's text is cut at the first colon, lowercased and trimmed, so an entry such as
        ' "Binomial: ..." compares as "binomial".
        Dim thedist As String = Split(Me.cbxdist.Text, ":")(0).ToLower.Trim, thelink As String = Split(Me.cbxlink.Text, ":")(0).ToLower.Trim
        Select Case thedist
            Case "gaussian"
                ' OrElse means no prompt appears when the link already equals the default; the
                ' default replaces the chosen link only when the user answers Yes, and a No keeps
                ' the chosen link.
                If thelink = "identity" OrElse MsgBox("默认联系函数是：identity, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "identity"
                End If
            Case "quasigaussian"
                If thelink = "identity" OrElse MsgBox("默认联系函数是：identity, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "identity"
                End If
            Case "binomial"
                If thelink = "logit" OrElse MsgBox("默认联系函数是：logit, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "logit"
                End If
            Case "quasibinomial"
                If thelink = "logit" OrElse MsgBox("默认联系函数是：logit, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "logit"
                End If
            Case "poisson"
                ' Unlike the other distributions, poisson offers no choice: any other link is
                ' replaced by log after a notice.
                If thelink = "log" Then

                Else
                    MsgBox("默认联系函数是：log")
                    Me.cbxlink.Text = "log"
                End If
            Case "quasipoisson"
                If thelink = "log" OrElse MsgBox("默认联系函数是：log, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "log"
                End If
            Case "nb"
                If thelink = "log" OrElse MsgBox("默认联系函数是：log, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "log"
                End If
            Case "gamma"
                If thelink = "inverse" OrElse MsgBox("默认联系函数是：inverse, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "inverse"
                End If
            Case "inverse.gaussian"
                If thelink = "1/mu^2" OrElse MsgBox("默认联系函数是：1/mu^2, 你要用默认值吗？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then

                Else
                    Me.cbxlink.Text = "1/mu^2"
                End If
            ' An unrecognised distribution leaves the list untouched and the form open.
            Case Else
                MsgBox("无效分布")
                Exit Sub
        End Select

        ' The link is read again because the prompts above may have replaced the combo text.
        thelink = Split(Me.cbxlink.Text, ":")(0).ToLower
        ' Gamma is the only name given back a capital letter, matching the spelling in the help
        ' list.
        If thedist = "gamma" Then
            thedist = "Gamma"
        End If
        ' With the box checked every row gets the same pair; with three rows, all three have
        ' columns 4 and 5 overwritten.
        If Me.chkforall.Checked Then
            For ti As Object = 0 To MainFrame.curLstObj.Items.Count - 1
                MainFrame.curLstObj.Items.Item(ti).SubItems.Item(4).Text = thedist
                MainFrame.curLstObj.Items.Item(ti).SubItems.Item(5).Text = thelink

            Next

        Else
            MainFrame.curLstObj.Items.Item(theidx).SubItems.Item(4).Text = thedist
            MainFrame.curLstObj.Items.Item(theidx).SubItems.Item(5).Text = thelink
        End If
        Me.Close()

    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub vchg_yvar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.thelstobj = MainFrame.curLstObj
        ' At least one list row must be selected when the form opens, otherwise Item(0) fails.
        Me.theidx = MainFrame.curLstObj.selectedindices.Item(0)
        Me.Text = Me.thelstobj.items.item(Me.theidx).SubItems.Item(2).Text
        ' Column 3 text is converted to Integer implicitly: 0 means a continuous variable and any
        ' other number a categorical one.
        Me.thetype = Me.thelstobj.items.item(Me.theidx).SubItems.Item(3).Text
        Me.cbxdist.Items(0) = "gaussian"
        If Me.thetype = 0 Then
            Me.txtmsg.Text = "是连续性变量, 默认为分布：Gaussioan 联系函数：Identity, 如要修改，从下表中选取:"
            Me.cbxdist.Text = "gaussian"
            Me.cbxlink.Text = "identity"

        Else
            Me.txtmsg.Text = "是分类型变量, 默认为分布：binomial 联系函数：logit,如要修改，从下表中选取:"
            Me.cbxdist.Text = "binomial"
            Me.cbxlink.Text = "logit"

        End If
    End Sub

    ''' <summary>
    ''' Shows each supported distribution with its default link as a reference.
    ''' </summary>
    Private Sub lblhelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblhelp.LinkClicked
        Dim themsg As String

        themsg = "binomial(link = ""logit"")" & vbCrLf
        themsg += "gaussian(link = ""identity"")" & vbCrLf
        themsg += "Gamma(link = ""inverse"")" & vbCrLf
        themsg += "inverse.gaussian(link = ""1/mu^2"")" & vbCrLf
        themsg += "poisson(link = ""log"")" & vbCrLf
        themsg += "quasi(link = ""identity"", variance = ""constant"")" & vbCrLf
        themsg += "quasibinomial(link = ""logit"")" & vbCrLf
        themsg += "quasipoisson(link = ""log"")" & vbCrLf + vbCrLf
        themsg += "negative binomial(link=""log"")"
        MsgBox(themsg, , "分布和联系函数")
    End Sub
    ''' <summary>
    ''' Applies the same default table as save but without asking, and blanks the link for an
    ''' unknown distribution.
    ''' </summary>
    Private Sub dist2Link()
        Dim thedist As String = Split(Me.cbxdist.Text, ":")(0).ToLower.Trim
        Select Case thedist
            Case "gaussian"
                Me.cbxlink.Text = "identity"
            Case "quasigaussian"
                Me.cbxlink.Text = "identity"
            Case "binomial"
                Me.cbxlink.Text = "logit"
            Case "quasibinomial"
                Me.cbxlink.Text = "logit"
            Case "poisson"
                Me.cbxlink.Text = "log"
            Case "quasipoisson"
                Me.cbxlink.Text = "log"
            Case "nb"
                Me.cbxlink.Text = "log"
            Case "gamma"
                Me.cbxlink.Text = "inverse"
            Case "inverse.gaussian"
                Me.cbxlink.Text = "1/mu^2"

            Case Else
                Me.cbxlink.Text = ""

        End Select
    End Sub
    ''' <summary>
    ''' Picking a new distribution therefore always overwrites any link the user typed before.
    ''' </summary>
    Private Sub cbxdist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxdist.SelectedIndexChanged
        Me.dist2Link()
    End Sub
End Class
