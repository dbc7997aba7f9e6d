<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class view_inputlabel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(view_inputlabel))
        Me.cmdnext = New System.Windows.Forms.Button()
        Me.lblslt = New System.Windows.Forms.Label()
        Me.txtinput = New System.Windows.Forms.TextBox()
        Me.txthistory = New System.Windows.Forms.TextBox()
        Me.rbn3 = New System.Windows.Forms.RadioButton()
        Me.rbn4 = New System.Windows.Forms.RadioButton()
        Me.rbn1 = New System.Windows.Forms.RadioButton()
        Me.rbn2 = New System.Windows.Forms.RadioButton()
        Me.lblenter = New System.Windows.Forms.Label()
        Me.cmdexit = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.rbn5 = New System.Windows.Forms.RadioButton()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.rbn6 = New System.Windows.Forms.RadioButton()
        Me.txtcode = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdnext
        '
        Me.cmdnext.Location = New System.Drawing.Point(632, 358)
        Me.cmdnext.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdnext.Name = "cmdnext"
        Me.cmdnext.Size = New System.Drawing.Size(274, 48)
        Me.cmdnext.TabIndex = 0
        Me.cmdnext.Text = "保存，进入下一个"
        Me.cmdnext.UseVisualStyleBackColor = True
        '
        'lblslt
        '
        Me.lblslt.AutoSize = True
        Me.lblslt.Location = New System.Drawing.Point(28, 102)
        Me.lblslt.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblslt.Name = "lblslt"
        Me.lblslt.Size = New System.Drawing.Size(201, 25)
        Me.lblslt.TabIndex = 1
        Me.lblslt.Text = "选择取值编码注解："
        '
        'txtinput
        '
        Me.txtinput.Location = New System.Drawing.Point(34, 48)
        Me.txtinput.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtinput.Name = "txtinput"
        Me.txtinput.Size = New System.Drawing.Size(806, 31)
        Me.txtinput.TabIndex = 2
        '
        'txthistory
        '
        Me.txthistory.BackColor = System.Drawing.SystemColors.Control
        Me.txthistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txthistory.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txthistory.Location = New System.Drawing.Point(34, 437)
        Me.txthistory.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txthistory.Multiline = True
        Me.txthistory.Name = "txthistory"
        Me.txthistory.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txthistory.Size = New System.Drawing.Size(872, 283)
        Me.txthistory.TabIndex = 3
        Me.txthistory.WordWrap = False
        '
        'rbn3
        '
        Me.rbn3.AutoSize = True
        Me.rbn3.Location = New System.Drawing.Point(34, 252)
        Me.rbn3.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn3.Name = "rbn3"
        Me.rbn3.Size = New System.Drawing.Size(139, 29)
        Me.rbn3.TabIndex = 7
        Me.rbn3.TabStop = True
        Me.rbn3.Text = "1=男 2=女"
        Me.rbn3.UseVisualStyleBackColor = True
        '
        'rbn4
        '
        Me.rbn4.AutoSize = True
        Me.rbn4.Location = New System.Drawing.Point(486, 248)
        Me.rbn4.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn4.Name = "rbn4"
        Me.rbn4.Size = New System.Drawing.Size(139, 29)
        Me.rbn4.TabIndex = 8
        Me.rbn4.TabStop = True
        Me.rbn4.Text = "1=女 2=男"
        Me.rbn4.UseVisualStyleBackColor = True
        '
        'rbn1
        '
        Me.rbn1.AutoSize = True
        Me.rbn1.Location = New System.Drawing.Point(34, 208)
        Me.rbn1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn1.Name = "rbn1"
        Me.rbn1.Size = New System.Drawing.Size(139, 29)
        Me.rbn1.TabIndex = 9
        Me.rbn1.TabStop = True
        Me.rbn1.Text = "0=男 1=女"
        Me.rbn1.UseVisualStyleBackColor = True
        '
        'rbn2
        '
        Me.rbn2.AutoSize = True
        Me.rbn2.Location = New System.Drawing.Point(486, 204)
        Me.rbn2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn2.Name = "rbn2"
        Me.rbn2.Size = New System.Drawing.Size(139, 29)
        Me.rbn2.TabIndex = 10
        Me.rbn2.TabStop = True
        Me.rbn2.Text = "0=女 1=男"
        Me.rbn2.UseVisualStyleBackColor = True
        '
        'lblenter
        '
        Me.lblenter.AutoSize = True
        Me.lblenter.Location = New System.Drawing.Point(28, 17)
        Me.lblenter.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblenter.Name = "lblenter"
        Me.lblenter.Size = New System.Drawing.Size(327, 25)
        Me.lblenter.TabIndex = 11
        Me.lblenter.Text = "为如下变量或取值编码输入注解："
        '
        'cmdexit
        '
        Me.cmdexit.Location = New System.Drawing.Point(334, 358)
        Me.cmdexit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdexit.Name = "cmdexit"
        Me.cmdexit.Size = New System.Drawing.Size(274, 48)
        Me.cmdexit.TabIndex = 12
        Me.cmdexit.Text = "保存后退出"
        Me.cmdexit.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(34, 358)
        Me.cmdClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(274, 48)
        Me.cmdClear.TabIndex = 13
        Me.cmdClear.Text = "清除"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'rbn5
        '
        Me.rbn5.AutoSize = True
        Me.rbn5.Location = New System.Drawing.Point(34, 296)
        Me.rbn5.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn5.Name = "rbn5"
        Me.rbn5.Size = New System.Drawing.Size(211, 29)
        Me.rbn5.TabIndex = 15
        Me.rbn5.TabStop = True
        Me.rbn5.Text = "按连续性变量处理"
        Me.rbn5.UseVisualStyleBackColor = True
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(886, 42)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(54, 44)
        Me.btnaboutme.TabIndex = 419
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'rbn6
        '
        Me.rbn6.AutoSize = True
        Me.rbn6.Location = New System.Drawing.Point(34, 160)
        Me.rbn6.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rbn6.Name = "rbn6"
        Me.rbn6.Size = New System.Drawing.Size(27, 26)
        Me.rbn6.TabIndex = 420
        Me.rbn6.TabStop = True
        Me.rbn6.UseVisualStyleBackColor = True
        '
        'txtcode
        '
        Me.txtcode.Location = New System.Drawing.Point(74, 154)
        Me.txtcode.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtcode.Name = "txtcode"
        Me.txtcode.Size = New System.Drawing.Size(766, 31)
        Me.txtcode.TabIndex = 421
        Me.txtcode.Text = "自定义编码"
        '
        'view_inputlabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(996, 742)
        Me.Controls.Add(Me.txtcode)
        Me.Controls.Add(Me.rbn6)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.rbn5)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdexit)
        Me.Controls.Add(Me.lblenter)
        Me.Controls.Add(Me.rbn2)
        Me.Controls.Add(Me.rbn1)
        Me.Controls.Add(Me.rbn4)
        Me.Controls.Add(Me.rbn3)
        Me.Controls.Add(Me.txthistory)
        Me.Controls.Add(Me.txtinput)
        Me.Controls.Add(Me.lblslt)
        Me.Controls.Add(Me.cmdnext)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "view_inputlabel"
        Me.Text = "输入变量名及取值编码注解"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdnext As System.Windows.Forms.Button
    Friend WithEvents lblslt As System.Windows.Forms.Label
    Friend WithEvents txtinput As System.Windows.Forms.TextBox
    Friend WithEvents txthistory As System.Windows.Forms.TextBox
    Friend WithEvents rbn3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblenter As System.Windows.Forms.Label
    Friend WithEvents cmdexit As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents rbn5 As System.Windows.Forms.RadioButton
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents rbn6 As System.Windows.Forms.RadioButton
    Friend WithEvents txtcode As System.Windows.Forms.TextBox
End Class
