'启动与登录 (许可之前): 服务替身总是拒绝
<Collection("ui")>
Public Class StartTests

    '登录窗口: 启动后出现; 会话之后由 "重新登录" 再出现
    Private Sub LoginShown()
        ' Started waits for the Login dialog or a live session; in a session Relogin brings the
        ' dialog back.
        Started()
        Run(Sub() If Not Forms.Login.Visible Then Forms.a0.Relogin())
    End Sub

    <Fact>
    Public Sub StartShowsTermsThenLoginAndSignInIsRefused()
        LoginShown()
        Run(Sub()
                Assert.Equal("x64", Forms.a0.osbitstr)
                ' userid is filled at start, at least 12 characters long.
                Assert.True(Len(Forms.a0.userid) >= 12)
                ' wb3w, the service base, points at the local service on port 8631.
                Assert.StartsWith("http://127.0.0.1:8631/", Forms.a0.wb3w)
                Forms.Login.txtemal.Text = "someone@example.com"
                Forms.Login.txtpwd.Text = "secret1"
                Messages.Clear()
                Forms.Login.btnLogin.PerformClick()
            End Sub)
        ' The refusal comes back asynchronously, so the test waits for the first message.
        Assert.True(Until(Function() Messages.Count > 0))
        Assert.Contains("stand-in", Messages(0))
        Run(Sub()
                Assert.True(Forms.Login.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub MalformedEmailIsRejectedWithoutARequest()
        LoginShown()
        Run(Sub()
                ' The login browser's URL before the click; an unchanged URL afterwards shows no
                ' request was made.
                Dim before = Forms.a0.wblogin.Url
                Forms.Login.txtemal.Text = "not-an-email"
                Forms.Login.txtpwd.Text = "secret1"
                Messages.Clear()
                Forms.Login.btnLogin.PerformClick()
                Assert.NotEmpty(Messages)
                ' Every message is the address error; a malformed address never reaches the
                ' service.
                Assert.All(Messages, Sub(m) Assert.Equal("电子邮箱地址不正确！", m))
                Assert.Equal(before, Forms.a0.wblogin.Url)
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterCodeRequestIsRefused()
        LoginShown()
        Run(Sub()
                Forms.Login.txtemal.Text = "new@example.com"
                ' The handler is called directly with the box left unchecked; it asks the service
                ' for a code for txtemal.
                CallPriv(Forms.Login, "chkRegis_CheckedChanged", Nothing, EventArgs.Empty)
            End Sub)
        ' lblWarning is filled only when the refusal arrives.
        Assert.True(Until(Function() Forms.Login.lblWarning.Text <> ""))
        Assert.Contains("stand-in", [Get](Function() Forms.Login.lblWarning.Text))
    End Sub

    <Fact>
    Public Sub RegisterWithWrongMailedCodeOrUnequalPasswordsIsStopped()
        LoginShown()
        Run(Sub()
                With Forms.Login
                    .txtemal.Text = "new@example.com"
                    .chkRegis.Checked = True
                    .txtpwd.Text = "secret1"
                    ' First click: no code has been mailed yet, so "0000" gives the mail-check
                    ' message.
                    .txtCode.Text = "0000"
                    Messages.Clear()
                    .btnLogin.PerformClick()
                    ' confirmCode is set as if a code "1234" had been mailed; then unequal
                    ' passwords, then equal but three-character "abc", give the second and third
                    ' messages.
                    SetField(Forms.Login, "confirmCode", "1234")
                    .txtCode.Text = "1234"
                    .txtPWD2.Text = "secret2"
                    .btnLogin.PerformClick()
                    .txtPWD2.Text = "secret1"
                    .txtpwd.Text = "abc"
                    .txtPWD2.Text = "abc"
                    .btnLogin.PerformClick()
                    ' Unchecked so later tests get the plain login form.
                    .chkRegis.Checked = False
                End With
                Assert.Equal({"请查收邮箱, 填写验证码！", "两次密码输入不一致！", "密码无效！"}, Messages.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub SavedSignInWithoutAValidLicenceFileFallsBackToLogin()
        LoginShown()
        Run(Sub()
                Dim msd As String = Forms.a0.msdFName
                Dim keep As Boolean = File.Exists(msd)
                ' The real licence file is copied aside and its attributes cleared so it can be
                ' overwritten.
                If keep Then File.Copy(msd, msd & ".keep", True)
                If keep Then File.SetAttributes(msd, FileAttributes.Normal)
                ' Four lines that chkMsdfile rejects.
                File.WriteAllLines(msd, {"x", "x64@@R422", "no@@valid", "line"})
                Assert.False(Global.AlviVio.allsubs.chkMsdfile())
                File.Delete(msd)
                ' With no file at all chkMsdfile also fails and sets newinstall to 1, the
                ' first-run state.
                Forms.a0.newinstall = 0
                Assert.False(Global.AlviVio.allsubs.chkMsdfile())
                Assert.Equal(1, Forms.a0.newinstall)
                ' The copy is moved back; the test file was deleted above, so the move does not
                ' collide.
                If keep Then File.Move(msd & ".keep", msd)
            End Sub)
    End Sub
End Class
