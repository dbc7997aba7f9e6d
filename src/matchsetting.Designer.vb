<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class matchsetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(matchsetting))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.chkdup2 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkdup1 = New System.Windows.Forms.CheckBox()
        Me.txtdupid = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(912, 121)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(158, 62)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确认"
        '
        'chkdup2
        '
        Me.chkdup2.AutoSize = True
        Me.chkdup2.Location = New System.Drawing.Point(24, 150)
        Me.chkdup2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.chkdup2.Name = "chkdup2"
        Me.chkdup2.Size = New System.Drawing.Size(632, 29)
        Me.chkdup2.TabIndex = 8
        Me.chkdup2.Text = "文件1的每行都分别于文件2的第一行匹配， 文件2的其它行丢弃"
        Me.chkdup2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 29)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(525, 25)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "当文件1或/和文件2有重复的编码（研究对象编号）时："
        '
        'chkdup1
        '
        Me.chkdup1.AutoSize = True
        Me.chkdup1.Location = New System.Drawing.Point(24, 88)
        Me.chkdup1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.chkdup1.Name = "chkdup1"
        Me.chkdup1.Size = New System.Drawing.Size(533, 29)
        Me.chkdup1.TabIndex = 5
        Me.chkdup1.Text = "匹配文件1与文件2行对行，文件1或文件2多余的行丢"
        Me.chkdup1.UseVisualStyleBackColor = True
        '
        'txtdupid
        '
        Me.txtdupid.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdupid.Location = New System.Drawing.Point(24, 221)
        Me.txtdupid.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtdupid.Multiline = True
        Me.txtdupid.Name = "txtdupid"
        Me.txtdupid.ReadOnly = True
        Me.txtdupid.Size = New System.Drawing.Size(1052, 225)
        Me.txtdupid.TabIndex = 10
        '
        'matchsetting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1116, 487)
        Me.ControlBox = False
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.txtdupid)
        Me.Controls.Add(Me.chkdup2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkdup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "matchsetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "匹配文件 I 与文件 II 时的可能选项："
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents chkdup2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkdup1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtdupid As System.Windows.Forms.TextBox

End Class
