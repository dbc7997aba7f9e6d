<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class vchg_yvar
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(vchg_yvar))
        Me.txtmsg = New System.Windows.Forms.TextBox()
        Me.cbxdist = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxlink = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkforall = New System.Windows.Forms.CheckBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.lblhelp = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'txtmsg
        '
        Me.txtmsg.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtmsg.BackColor = System.Drawing.SystemColors.Control
        Me.txtmsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtmsg.Location = New System.Drawing.Point(19, 13)
        Me.txtmsg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtmsg.Multiline = True
        Me.txtmsg.Name = "txtmsg"
        Me.txtmsg.ReadOnly = True
        Me.txtmsg.ShortcutsEnabled = False
        Me.txtmsg.Size = New System.Drawing.Size(536, 43)
        Me.txtmsg.TabIndex = 1
        Me.txtmsg.TabStop = False
        Me.txtmsg.Text = "txtmsg"
        '
        'cbxdist
        '
        Me.cbxdist.FormattingEnabled = True
        Me.cbxdist.Items.AddRange(New Object() {"gaussian", "binomial", "poisson", "Gamma", "inverse.gaussian", "quasi", "quasibinomial", "quasipoisson", "nb:negative binomial"})
        Me.cbxdist.Location = New System.Drawing.Point(20, 86)
        Me.cbxdist.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxdist.Name = "cbxdist"
        Me.cbxdist.Size = New System.Drawing.Size(271, 24)
        Me.cbxdist.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 67)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 17)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "分布"
        Me.Label4.UseWaitCursor = True
        '
        'cbxlink
        '
        Me.cbxlink.FormattingEnabled = True
        Me.cbxlink.Items.AddRange(New Object() {"identity", "logit", "log", "inverse", "1/mu^2"})
        Me.cbxlink.Location = New System.Drawing.Point(300, 86)
        Me.cbxlink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxlink.Name = "cbxlink"
        Me.cbxlink.Size = New System.Drawing.Size(216, 24)
        Me.cbxlink.TabIndex = 22
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(296, 67)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "联系函数"
        Me.Label1.UseWaitCursor = True
        '
        'chkforall
        '
        Me.chkforall.AutoSize = True
        Me.chkforall.Location = New System.Drawing.Point(19, 131)
        Me.chkforall.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkforall.Name = "chkforall"
        Me.chkforall.Size = New System.Drawing.Size(184, 21)
        Me.chkforall.TabIndex = 26
        Me.chkforall.Text = "对其它应变量作同样定义"
        Me.chkforall.UseVisualStyleBackColor = False
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(300, 175)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(120, 28)
        Me.btnsave.TabIndex = 27
        Me.btnsave.Text = "接受"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(435, 175)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(81, 28)
        Me.btncancel.TabIndex = 28
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'lblhelp
        '
        Me.lblhelp.AutoSize = True
        Me.lblhelp.Location = New System.Drawing.Point(143, 67)
        Me.lblhelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblhelp.Name = "lblhelp"
        Me.lblhelp.Size = New System.Drawing.Size(36, 17)
        Me.lblhelp.TabIndex = 30
        Me.lblhelp.TabStop = True
        Me.lblhelp.Text = "帮助"
        '
        'vchg_yvar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(543, 224)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblhelp)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.chkforall)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbxdist)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbxlink)
        Me.Controls.Add(Me.txtmsg)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "vchg_yvar"
        Me.Text = "定义应变量（Y）的分布"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtmsg As System.Windows.Forms.TextBox
    Friend WithEvents cbxdist As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxlink As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkforall As System.Windows.Forms.CheckBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents lblhelp As System.Windows.Forms.LinkLabel
End Class
