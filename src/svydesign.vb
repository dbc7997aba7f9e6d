''' <summary>
''' A dialog that edits a survey design specification stored in a0.svydesign as five space-separated
''' tokens, in the order id, strata, weight, nest flag and fpc. On load it fills the four combo
''' boxes through addVar2Cbx and restores each nonzero token to its control. OK writes the string in
''' that token order, and Cancel sets it to empty.
''' </summary>
Public Class svydesign

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' Only the text before the first colon is kept, so "AGE: years" gives "AGE"; an empty
        ' choice becomes "0", which Load skips.
        Dim id As String = (Trim(Split(cbxid.Text, ":")(0)))
        If id = "" Then
            id = "0"
        End If
        Dim fpc As String = Trim(Split(cbxfpc.Text, ":")(0))
        If fpc = "" Then
            fpc = "0"
        End If
        Dim strata As String = Trim(Split(cbxstrata.Text, ":")(0))
        If strata = "" Then
            strata = "0"
        End If
        Dim weight As String = Trim(Split(cbxweight.Text, ":")(0))
        If weight = "" Then
            weight = "0"
        End If

        Dim nest As String = ""
        If chknest.Checked = True Then
            nest = "1"
        Else
            nest = "0"
        End If


        id = RemoveWhitespace(id)
        fpc = RemoveWhitespace(fpc)
        strata = RemoveWhitespace(strata)
        weight = RemoveWhitespace(weight)

        ' The token order must match the indexes Load reads. For example, psu, no strata, weight w
        ' and nested gives "PSU 0 W 1 0".
        a0.svydesign = (id & " " & strata & " " & weight & " " & nest & " " & fpc)
        a0.svydesign = a0.svydesign.ToUpper

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        a0.svydesign = ""
        Me.Close()

    End Sub

    Private Sub svydesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        addVar2Cbx(cbxid, 2, True)
        addVar2Cbx(cbxfpc, 2, True)
        addVar2Cbx(cbxstrata, 2, True)
        addVar2Cbx(cbxweight, 2, True)

        ' For a non-empty string, Load reads ss(0) to ss(4), so the string needs five tokens.
        If a0.svydesign > "" Then
            Dim ss() As String = Split(a0.svydesign, " ")
            If ss(0) <> "0" Then
                cbxid.Text = ss(0)
            End If
            If ss(1) <> "0" Then
                varname2cbxtext(ss(1), cbxstrata)
            End If
            If ss(2) <> "0" Then
                varname2cbxtext(ss(2), cbxweight)
            End If
            If ss(3) <> "0" Then
                chknest.Checked = True
            Else
                chknest.Checked = False
            End If
            If ss(4) <> "0" Then
                cbxfpc.Text = ss(4)
            End If
        End If


    End Sub
End Class
