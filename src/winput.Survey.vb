' Manages the survey-design, weighting, data-file and correlation-structure controls of the input
' form. Typing a weight disables the control pairs listed in setwtdcond, and an empty weight
' re-enables them. Ticking survey design opens its dialog and clears the weight. Browsing stores
' the chosen path with forward slashes. Changing the correlation-type list refills the structure
' choices.
Imports System.IO
Imports System.Text.RegularExpressions


Partial Public Class winput
    Inherits System.Windows.Forms.Form

    Private Sub cbxwtdCond()
        Dim str() As String
        Dim i As Integer
        ' setwtdcond is split on dashes, and non-numeric pieces are skipped. Each numeric piece n
        ' toggles objs(n) and objs(n+25) together, so "3-7" affects objs 3, 28, 7 and 32.
        If setwtdcond > "" Then
            str = Split(setwtdcond, "-")
            For i = 0 To UBound(str)
                If IsNumeric(str(i)) Then
                    If Me.cbxweight.Text.Trim > "" Then
                        objs(str(i)).Enabled = False
                        objs(str(i) + 25).Enabled = False
                    Else
                        objs(str(i)).Enabled = True
                        objs(str(i) + 25).Enabled = True
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub chksvy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksvydesign.Click
        If Me.chksvydesign.Checked Then
            svydesign.ShowDialog()
            ' The weight box is emptied once the design dialog closes, so a survey design replaces
            ' any weight.
            cbxweight.Text = ""
        End If
        ' This runs on every click with the current checked state, including when the box is
        ' unticked and no dialog is shown.
        chkparCond(chksvydesign.Checked, chksvycond)

    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        Dim savetxtstr As String
        Dim pathtxtstr As String
        Dim filterstr As String
        savetxtstr = Me.txtped.Text.Trim
        ' The name is cleared first so that a cancelled dialog returns an empty string rather than
        ' the previous choice.
        a1_newproject.OpenFileDialog1.FileName = ""
        filterstr = "Text file(*.csv,*.txt,*.ped,*.xls)|*.xls;*.ped;*.csv;*.txt"
        a1_newproject.OpenFileDialog1.Filter = filterstr

        a1_newproject.OpenFileDialog1.ShowDialog()
        ' The path is normalised to forward slashes, so C:\data\a.csv becomes C:/data/a.csv.
        pathtxtstr = Replace(a1_newproject.OpenFileDialog1.FileName.ToString, "\", "/")

        ' A cancelled dialog or an unchanged path leaves the text box untouched.
        If pathtxtstr = "" Or pathtxtstr = savetxtstr Then
            Exit Sub
        Else
            Me.txtped.Text = pathtxtstr
        End If

    End Sub

    Private Sub lblgeetype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblgeetype.SelectedIndexChanged
        ' The list and its text are cleared so that stale options and the old selection do not
        ' carry over.
        Me.cbxgeetype.Items.Clear()
        Me.cbxgeetype.Text = ""

        ' Index 1 lists the cor-prefixed structures. Every other index, including -1 when nothing
        ' is selected, gets the four-item list.
        If Me.lblgeetype.SelectedIndex = 1 Then
            Me.cbxgeetype.Items.Add("NULL: no within-group correlations")
            Me.cbxgeetype.Items.Add("corCompSymm: compound symmetry")
            Me.cbxgeetype.Items.Add("corAR1: autoregressive order 1")
            Me.cbxgeetype.Items.Add("corSymm: general(unstructure)")

            Me.cbxgeetype.Items.Add("corARMA: autoregressive moving average")
            Me.cbxgeetype.Items.Add("corCAR1: continuous autoregressive")
            Me.cbxgeetype.Items.Add("corExp: exponential spatial correlation")
            Me.cbxgeetype.Items.Add("corGaus: Gaussian spatial correlation")
            Me.cbxgeetype.Items.Add("corLin: linear spatial correlation")
            Me.cbxgeetype.Items.Add("corRatio: Rational quadratics spatial correlation")
            Me.cbxgeetype.Items.Add("corSpher: spherical spatial correlation")

        Else
            Me.cbxgeetype.Items.Add("Independence")
            Me.cbxgeetype.Items.Add("Unstructured")
            Me.cbxgeetype.Items.Add("Exchangeable")
            Me.cbxgeetype.Items.Add("AR1")
        End If
    End Sub

End Class
