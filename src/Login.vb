''' <summary>
''' Drives a login dialog that can also register an account or change a password, using shared state
''' on a0 (user id, email, password, service URL and the browser controls). btnLogin_Click validates
''' the input and calls send4login, which joins the fields with "&gt;", encodes them through
''' allsubs.transEmailPassword and navigates a0.wblogin to the service. Ticking register or
''' change-password shows the code and repeat-password fields and calls emailCode, which draws a
''' random code into confirmCode and asks the service to mail it. The user must type that code
''' before btnLogin_Click will send. wbChkemail_DocumentCompleted reports the mailing result in
''' lblWarning.
''' </summary>
Public Class Login
    ''' <summary>
    ''' The email a code was last requested for; emailCode sends again only when the entered email
    ''' differs from it.
    ''' </summary>
    Dim curEmal = ""
    ''' <summary>
    ''' Starts as "0000", which btnLogin_Click rejects as a typed code; emailCode replaces it with a
    ''' value from 1001 to 9999.
    ''' </summary>
    Dim confirmCode = "0000"

    ''' <summary>
    ''' actCode values: 0 for plain login, 1 for register, 2 for change password. Nothing is sent
    ''' while a0.userid is empty.
    ''' </summary>
    Public Sub send4login(Optional ByVal autoLogin = 0, Optional ByVal act = 0)
        Dim s0
        With a0
            If .userid <> "" Then
                s0 = "y>" & .useremail & ">" & .userid & ">" & .myVerDate & ">" & .computerName & ">" & .userpwd & ">" & autoLogin & ">" & act
                Dim tmpstr As String = ""
                Dim strurl As String = ""
                tmpstr = allsubs.transEmailPassword(s0, 31)
                strurl = .wb3w & "?p=regLogin&ee=" & tmpstr
                .wblogin.Navigate(strurl)
            End If
        End With
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        With a0
            ' With loginstatus 1 only this dialog closes; otherwise a0 itself is closed.
            If .loginstatus = 1 Then
                Me.Close()
                .TopLevel = True
            Else
                .Close()
            End If
        End With
    End Sub

    Private Sub LoginForm1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With a0
            ' The fields are filled from the stored account only when a user id exists.
            If .userid <> "" Then
                lblWarning.Visible = False
                lblCode.Visible = False
                txtCode.Visible = False
                lblPWD2.Visible = False
                txtPWD2.Visible = False
                chkChangePWD.Checked = False
                chkRegis.Checked = False
                txtemal.Text = .useremail
                txtpwd.Text = .userpwd
                If .rememberme = False Then
                    chkrememberMe.Checked = False
                Else
                    chkrememberMe.Checked = True
                End If
                Call SetLoginpos()
                btnLogin.Enabled = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' Centres the dialog over a0: with a0 at (100,50) and sized 800x600, a 400x300 dialog goes to
    ''' (300,200).
    ''' </summary>
    Sub SetLoginpos()
        Dim vt, vl, tw, th, va, vb As Integer
        Me.Visible = True
        With a0
            vt = .Location.X
            vl = .Location.Y
            tw = .Size.Width
            th = .Size.Height
        End With
        va = Me.Width
        vb = Me.Height
        Me.SetDesktopLocation(vt + Int((tw - va) / 2), vl + Int((th - vb) / 2))
    End Sub


    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim actCode As Integer = 0
        Dim pwd2 As String
        a0.rememberme = chkrememberMe.Checked

        ' The email is upper-cased here, and that form is what gets stored in a0.useremail.
        Dim eml As String = txtemal.Text.ToString.Trim.ToUpper
        If Not IsValidEmail(eml) Then
            MsgBox("电子邮箱地址不正确！")
            Exit Sub
        End If

        Dim pwd1 As String = txtpwd.Text.ToString.Trim

        ' Register and change-password need a matching emailed code and a repeated password before
        ' the password rule is checked.
        If chkRegis.Checked Or chkChangePWD.Checked Then
            Dim code1 As String = txtCode.Text.ToString.Trim
            If code1 = "" Or code1 = "0000" Then
                MsgBox("请查收邮箱, 填写验证码！")
                Exit Sub
            End If
            If code1 <> confirmCode Then
                MsgBox("邮箱验证码不正确！")
                Exit Sub
            End If

            pwd2 = txtPWD2.Text.ToString.Trim
            If pwd2 <> pwd1 Then
                MsgBox("两次密码输入不一致！")
                Exit Sub
            End If

            If chkRegis.Checked Then actCode = 1
            ' The checkbox handlers keep the two boxes exclusive, so only one of these assignments
            ' takes effect.
            If chkChangePWD.Checked Then actCode = 2
        End If

        If Not isValidPassword(pwd1) Then
            MsgBox("密码无效！")
            Exit Sub
        End If

        a0.useremail = eml
        a0.userpwd = pwd1
        Call send4login(0, actCode)
    End Sub

    ''' <summary>
    ''' Runs on Click and flips Checked itself, then clears the other box so register and
    ''' change-password never both stay ticked.
    ''' </summary>
    Private Sub chkRegis_CheckedChanged(sender As Object, e As EventArgs) Handles chkRegis.Click
        If chkRegis.Checked Then
            chkRegis.Checked = False
        Else
            chkRegis.Checked = True
        End If
        If chkRegis.Checked Then chkChangePWD.Checked = False
        Call chkChangeUI()
    End Sub

    Private Sub chkChangePWD_CheckedChanged(sender As Object, e As EventArgs) Handles chkChangePWD.Click
        If chkChangePWD.Checked Then
            chkChangePWD.Checked = False
        Else
            chkChangePWD.Checked = True
        End If
        If chkChangePWD.Checked Then chkRegis.Checked = False
        Call chkChangeUI()
    End Sub

    Private Sub chkChangeUI()
        If chkRegis.Checked Or chkChangePWD.Checked Then
            lblCode.Visible = True
            txtCode.Visible = True
            lblPWD2.Visible = True
            txtPWD2.Visible = True
            ' Showing the extra fields also requests a code for the current email.
            Call emailCode()
        Else
            lblCode.Visible = False
            txtCode.Visible = False
            lblPWD2.Visible = False
            txtPWD2.Visible = False
            lblWarning.Text = ""
        End If
    End Sub

    Private Sub txtemal_TextChanged(sender As Object, e As EventArgs) Handles txtemal.LostFocus
        Call emailCode()
    End Sub

    Private Sub txtpwd_TextChanged(sender As Object, e As EventArgs) Handles txtpwd.LostFocus
        If Not isValidPassword(txtpwd.Text.ToString.Trim) Then
            MsgBox("密码无效！")
            txtpwd.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub txtPWD2_TextChanged(sender As Object, e As EventArgs) Handles txtPWD2.LostFocus
        If chkChangePWD.Checked = False And chkRegis.Checked = False Then Exit Sub
        If txtPWD2.Text.ToString <> txtpwd.Text.ToString Then
            MsgBox("两次密码输入不一致！")
            txtPWD2.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub lblCode_Click(sender As Object, e As EventArgs) Handles lblCode.Click
        ' Clearing the cached email makes emailCode send a fresh code even if the address is
        ' unchanged.
        curEmal = ""
        Call emailCode()
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) Handles txtCode.LostFocus
        Dim code1 As String = txtCode.Text.ToString.Trim
        ' An empty box is accepted here; btnLogin_Click rejects it later.
        If code1 = "" Then Exit Sub
        If code1 <> confirmCode Then
            MsgBox("验证码不正确，请查收邮箱，找到验证码，重新填入！")
            txtCode.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub wbChkemail_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbChkemail.DocumentCompleted
        Dim strUrl As String
        Dim part() As String
        strUrl = wbChkemail.Url.ToString
        ' The reply is split on "|". "x|0" means the code was mailed, and "x|1|text" shows text as
        ' the warning.
        part = Split(wbChkemail.DocumentText.ToString, "|")
        ' This handler acts only on replies from the chkRegis request that emailCode makes.
        If InStr(strUrl, "p=chkRegis", vbTextCompare) <> 0 Then
            lblWarning.Visible = True
            If UBound(part) < 1 OrElse part(1) <> "0" Then
                If UBound(part) >= 2 Then lblWarning.Text = part(2)
            Else
                lblWarning.Text = "验证码已发送到邮箱，请查收"
            End If
        End If
    End Sub

    Private Sub emailCode()
        Dim strUrl, tmpstr As String
        Dim eml As String = txtemal.Text.ToString.Trim.ToUpper
        If eml = "" Then Exit Sub
        If Not IsValidEmail(eml) Then
            MsgBox("电子邮箱地址不正确！")
            txtemal.Text = ""
        End If
        ' Any code is generated and sent only once per distinct email, and only while register or
        ' change-password is ticked.
        If curEmal <> eml Then
            If chkRegis.Checked Or chkChangePWD.Checked Then
                Dim actionCode = 1
                If chkChangePWD.Checked Then actionCode = 2
                lblWarning.Text = ""
                ' 生成1001-9999之内的随机整数
                Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                    Dim buf(3) As Byte
                    rng.GetBytes(buf)
                    ' The four random bytes form a UInt32, and mod 8999 maps it to 0..8998, so
                    ' adding 1001 gives 1001..9999. For example, 9000 gives 1 + 1001 = 1002.
                    confirmCode = CInt(BitConverter.ToUInt32(buf, 0) Mod 8999UI) + 1001
                End Using
                ' The request carries the action code, email, user id and the expected code,
                ' joined with ">", so the service can mail the same code that is compared locally.
                tmpstr = allsubs.transEmailPassword(CStr(actionCode) & ">" & eml & ">" & a0.userid & ">" & confirmCode, 31)
                strUrl = a0.wb3w & "?p=chkRegis&ee=" & tmpstr
                wbChkemail.Navigate(strUrl)
                curEmal = eml
            End If
        End If
    End Sub
End Class
