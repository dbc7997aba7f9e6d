<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents txtemal As System.Windows.Forms.TextBox
    Friend WithEvents txtpwd As System.Windows.Forms.TextBox

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.txtemal = New System.Windows.Forms.TextBox()
        Me.txtpwd = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.chkrememberMe = New System.Windows.Forms.CheckBox()
        Me.wbChkemail = New System.Windows.Forms.WebBrowser()
        Me.lblPWD2 = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtPWD2 = New System.Windows.Forms.TextBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.chkRegis = New System.Windows.Forms.CheckBox()
        Me.chkChangePWD = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtemal
        '
        Me.txtemal.Location = New System.Drawing.Point(25, 124)
        Me.txtemal.Margin = New System.Windows.Forms.Padding(4)
        Me.txtemal.Name = "txtemal"
        Me.txtemal.Size = New System.Drawing.Size(292, 22)
        Me.txtemal.TabIndex = 1
        '
        'txtpwd
        '
        Me.txtpwd.Location = New System.Drawing.Point(347, 124)
        Me.txtpwd.Margin = New System.Windows.Forms.Padding(4)
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpwd.Size = New System.Drawing.Size(192, 22)
        Me.txtpwd.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 100)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 18)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "注册邮箱："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(343, 100)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 18)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "密码："
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(467, 268)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 39)
        Me.Cancel.TabIndex = 5
        Me.Cancel.Text = "取消"
        '
        'chkrememberMe
        '
        Me.chkrememberMe.AutoSize = True
        Me.chkrememberMe.Checked = True
        Me.chkrememberMe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkrememberMe.Location = New System.Drawing.Point(25, 278)
        Me.chkrememberMe.Margin = New System.Windows.Forms.Padding(4)
        Me.chkrememberMe.Name = "chkrememberMe"
        Me.chkrememberMe.Size = New System.Drawing.Size(114, 21)
        Me.chkrememberMe.TabIndex = 11
        Me.chkrememberMe.Text = "记住我的信息"
        Me.chkrememberMe.UseVisualStyleBackColor = True
        '
        'wbChkemail
        '
        Me.wbChkemail.Location = New System.Drawing.Point(205, 280)
        Me.wbChkemail.Margin = New System.Windows.Forms.Padding(4)
        Me.wbChkemail.MinimumSize = New System.Drawing.Size(27, 25)
        Me.wbChkemail.Name = "wbChkemail"
        Me.wbChkemail.Size = New System.Drawing.Size(53, 27)
        Me.wbChkemail.TabIndex = 7
        Me.wbChkemail.Visible = False
        Me.wbChkemail.WebBrowserShortcutsEnabled = False
        '
        'lblPWD2
        '
        Me.lblPWD2.AutoSize = True
        Me.lblPWD2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWD2.Location = New System.Drawing.Point(343, 165)
        Me.lblPWD2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPWD2.Name = "lblPWD2"
        Me.lblPWD2.Size = New System.Drawing.Size(76, 18)
        Me.lblPWD2.TabIndex = 31
        Me.lblPWD2.Text = "确认密码："
        Me.lblPWD2.Visible = False
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblCode.Location = New System.Drawing.Point(22, 165)
        Me.lblCode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(233, 18)
        Me.lblCode.TabIndex = 30
        Me.lblCode.Text = "邮箱验证码 (查收邮箱, 点击重发)："
        Me.lblCode.Visible = False
        '
        'txtPWD2
        '
        Me.txtPWD2.Location = New System.Drawing.Point(347, 189)
        Me.txtPWD2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPWD2.Name = "txtPWD2"
        Me.txtPWD2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD2.Size = New System.Drawing.Size(192, 22)
        Me.txtPWD2.TabIndex = 29
        Me.txtPWD2.Visible = False
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(25, 189)
        Me.txtCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(292, 22)
        Me.txtCode.TabIndex = 28
        Me.txtCode.Visible = False
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(346, 268)
        Me.btnLogin.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(113, 39)
        Me.btnLogin.TabIndex = 34
        Me.btnLogin.Text = "提 交"
        '
        'chkRegis
        '
        Me.chkRegis.AutoCheck = False
        Me.chkRegis.AutoSize = True
        Me.chkRegis.Checked = True
        Me.chkRegis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRegis.Location = New System.Drawing.Point(25, 30)
        Me.chkRegis.Margin = New System.Windows.Forms.Padding(4)
        Me.chkRegis.Name = "chkRegis"
        Me.chkRegis.Size = New System.Drawing.Size(100, 21)
        Me.chkRegis.TabIndex = 35
        Me.chkRegis.Text = "注册新账号"
        Me.chkRegis.UseVisualStyleBackColor = True
        '
        'chkChangePWD
        '
        Me.chkChangePWD.AutoCheck = False
        Me.chkChangePWD.AutoSize = True
        Me.chkChangePWD.Checked = True
        Me.chkChangePWD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChangePWD.Location = New System.Drawing.Point(347, 30)
        Me.chkChangePWD.Margin = New System.Windows.Forms.Padding(4)
        Me.chkChangePWD.Name = "chkChangePWD"
        Me.chkChangePWD.Size = New System.Drawing.Size(128, 21)
        Me.chkChangePWD.TabIndex = 36
        Me.chkChangePWD.Text = "更改或恢复密码"
        Me.chkChangePWD.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(22, 232)
        Me.lblWarning.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(67, 18)
        Me.lblWarning.TabIndex = 37
        Me.lblWarning.Text = "Warning:"
        Me.lblWarning.Visible = False
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(590, 350)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.chkChangePWD)
        Me.Controls.Add(Me.chkRegis)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.lblPWD2)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.txtPWD2)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.chkrememberMe)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.wbChkemail)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.txtpwd)
        Me.Controls.Add(Me.txtemal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "登陆账号"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents chkrememberMe As System.Windows.Forms.CheckBox
    Friend WithEvents wbChkemail As System.Windows.Forms.WebBrowser
    Friend WithEvents lblPWD2 As Label
    Friend WithEvents lblCode As Label
    Friend WithEvents txtPWD2 As TextBox
    Friend WithEvents txtCode As TextBox
    Friend WithEvents btnLogin As Button
    Friend WithEvents chkRegis As CheckBox
    Friend WithEvents chkChangePWD As CheckBox
    Friend WithEvents lblWarning As Label
End Class
