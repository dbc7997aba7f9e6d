' The form's Load handler registers the form with MainFrame and makes it an MDI child of MainFrame
' when it has no Parent. It then fills the GEE type combo and starts every option control hidden,
' disabling those that take input. Finally it fills the shared objs array, pairing each input
' control with its label 25 slots later.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

    Private Sub form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainFrame.curFormObj = Me
        ' A form that already has a Parent keeps it; only a parentless form becomes an MDI child
        ' of MainFrame.
        If Parent Is Nothing Then Me.MdiParent = MainFrame
        sasmacLsbName = "winput"

        ' The GEE type combo is filled here even though it is hidden and disabled below, so its
        ' items are ready before anything shows it.
        allsubs.setGEEtype(cbxgeetype)
        ' Input controls are both hidden and disabled, while labels and notes are only hidden.
        lblyvar.Visible = False
        lstyvar.Visible = False
        lstyvar.Enabled = False

        chkcox.Visible = False
        lbltimevar.Visible = False
        cbxtimevar.Visible = False
        lblstart.Visible = False
        cbxstart.Visible = False
        lblstop.Visible = False
        cbxstop.Visible = False

        chkcox.Enabled = False
        cbxtimevar.Enabled = False
        cbxstart.Enabled = False
        cbxstop.Enabled = False

        lblxvar.Visible = False
        lstxvar.Visible = False
        lstxvar.Enabled = False
        lblcovf.Visible = False
        lstcovf.Visible = False
        lstcovf.Enabled = False

        lblbyvar.Visible = False
        cbxbyvar.Visible = False
        cbxbyvar.Enabled = False

        lblgee.Visible = False
        lblgeesubj.Visible = False
        cbxgeesubj.Visible = False
        lblgeetype.Visible = False
        cbxgeetype.Visible = False
        cbxgeesubj.Enabled = False
        cbxgeetype.Enabled = False

        lbldec.Visible = False
        cbxdec.Visible = False
        cbxdec.Enabled = False

        lblpar1.Visible = False
        cbxpar1.Visible = False
        ' Clearing the items means cbxpar1 and cbxpar2 start with no entries, unlike cbxgeetype,
        ' which was filled above.
        cbxpar1.Items.Clear()
        cbxpar1.Enabled = False

        lblpar2.Visible = False
        cbxpar2.Visible = False
        cbxpar2.Items.Clear()
        cbxpar2.Enabled = False

        lblcolprn.Visible = False
        cbxcolprn.Visible = False
        cbxcolprn.Enabled = False
        chkpar1.Visible = False
        chkpar1.Enabled = False

        lblcolvar.Visible = False
        cbxcolvar.Visible = False
        cbxcolvar.Enabled = False

        lblpar3.Visible = False
        cbxpar3.Visible = False
        cbxpar3.Enabled = False

        lblsvar.Visible = False
        lstsvar.Visible = False
        lstsvar.Enabled = False
        lblnotes.Visible = False

        lblgee.Visible = False
        lblgeesubj.Visible = False
        cbxgeesubj.Visible = False
        cbxgeesubj.Enabled = False
        cbxgeetype.Enabled = False
        lblgeetype.Visible = False
        chksvydesign.Visible = False

        btnbrowse.Visible = False
        btnbrowse.Enabled = False

        lblcbxlist.Visible = False
        optcbxlist.Visible = False
        lblweight.Visible = False
        cbxweight.Visible = False
        lblnote2.Visible = False

        ' Slots 1 to 25 hold input controls, and each one's label sits at its index plus 25. For
        ' example, lstyvar at 1 pairs with lblyvar at 26, and cbxtimevar at 14 pairs with
        ' lbltimevar at 39. A control with no separate label fills both of its slots itself, as
        ' chkcox does at 2 and 27.
        objs(1) = lstyvar
        objs(2) = chkcox
        objs(3) = lstxvar
        objs(4) = lstcovf
        objs(5) = cbxbyvar
        objs(6) = cbxgeesubj
        objs(7) = cbxdec
        objs(8) = cbxpar1
        objs(9) = cbxpar2
        objs(10) = cbxcolprn
        objs(11) = chkpar1
        objs(12) = cbxcolvar
        ' Slot 13 and its partner 38 are skipped, so this handler leaves both unassigned.
        objs(14) = cbxtimevar
        objs(15) = cbxstart
        objs(16) = cbxstop
        objs(17) = cbxpar3
        objs(18) = lstsvar
        objs(19) = lblnotes
        objs(20) = cbxgeesubj
        objs(21) = chksvydesign
        objs(22) = btnbrowse
        objs(23) = chkcox
        objs(24) = optcbxlist
        objs(25) = cbxweight

        objs(26) = lblyvar
        objs(27) = chkcox
        objs(28) = lblxvar
        objs(29) = lblcovf
        objs(30) = lblbyvar
        objs(31) = lblgeesubj
        objs(32) = lbldec
        objs(33) = lblpar1
        objs(34) = lblpar2
        objs(35) = lblcolprn
        objs(36) = chkpar1
        objs(37) = lblcolvar
        objs(39) = lbltimevar
        objs(40) = lblstart
        objs(41) = lblstop
        objs(42) = lblpar3
        objs(43) = lblsvar
        objs(44) = lblnotes
        objs(45) = lblgeesubj
        objs(46) = chksvydesign
        objs(47) = btnbrowse
        objs(48) = chkcox
        objs(49) = lblcbxlist
        objs(50) = lblweight
        ' lblnote2 at 51 has no input partner, since 51 minus 25 is 26, which is a label slot.
        objs(51) = lblnote2
    End Sub
End Class
