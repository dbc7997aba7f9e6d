<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class var_categorize
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(var_categorize))
        Me.chkd2 = New System.Windows.Forms.CheckBox()
        Me.lbloldvname = New System.Windows.Forms.Label()
        Me.chkt3 = New System.Windows.Forms.CheckBox()
        Me.chkq4 = New System.Windows.Forms.CheckBox()
        Me.chkq5 = New System.Windows.Forms.CheckBox()
        Me.lblnewnamed2 = New System.Windows.Forms.Label()
        Me.lblnewnamet3 = New System.Windows.Forms.Label()
        Me.lblnewnameq4 = New System.Windows.Forms.Label()
        Me.lblnewnameq5 = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblst = New System.Windows.Forms.Label()
        Me.lblstvar = New System.Windows.Forms.ComboBox()
        Me.chkpctl = New System.Windows.Forms.CheckBox()
        Me.txtpctl = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtrefpopulation = New System.Windows.Forms.TextBox()
        Me.lblnewnamepctl = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblrefcond = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.cbxpctl = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxcutpoints = New System.Windows.Forms.ComboBox()
        Me.lblnewnamecutpoints = New System.Windows.Forms.Label()
        Me.txtcutpoints = New System.Windows.Forms.TextBox()
        Me.lblcodecutpoints = New System.Windows.Forms.Label()
        Me.chkcutpoints = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chksegments = New System.Windows.Forms.CheckBox()
        Me.lblnewnamesegments = New System.Windows.Forms.Label()
        Me.lblcodesegment1 = New System.Windows.Forms.Label()
        Me.lblcodesegment2 = New System.Windows.Forms.Label()
        Me.lblcodesegment3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkd2
        '
        Me.chkd2.AutoSize = True
        Me.chkd2.Location = New System.Drawing.Point(29, 115)
        Me.chkd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkd2.Name = "chkd2"
        Me.chkd2.Size = New System.Drawing.Size(72, 21)
        Me.chkd2.TabIndex = 0
        Me.chkd2.Text = "两分组"
        Me.chkd2.UseVisualStyleBackColor = True
        '
        'lbloldvname
        '
        Me.lbloldvname.AutoSize = True
        Me.lbloldvname.Location = New System.Drawing.Point(19, 29)
        Me.lbloldvname.Name = "lbloldvname"
        Me.lbloldvname.Size = New System.Drawing.Size(83, 17)
        Me.lbloldvname.TabIndex = 1
        Me.lbloldvname.Text = "lbloldvname"
        '
        'chkt3
        '
        Me.chkt3.AutoSize = True
        Me.chkt3.Location = New System.Drawing.Point(29, 142)
        Me.chkt3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkt3.Name = "chkt3"
        Me.chkt3.Size = New System.Drawing.Size(72, 21)
        Me.chkt3.TabIndex = 2
        Me.chkt3.Text = "三分组"
        Me.chkt3.UseVisualStyleBackColor = True
        '
        'chkq4
        '
        Me.chkq4.AutoSize = True
        Me.chkq4.Location = New System.Drawing.Point(29, 172)
        Me.chkq4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkq4.Name = "chkq4"
        Me.chkq4.Size = New System.Drawing.Size(72, 21)
        Me.chkq4.TabIndex = 3
        Me.chkq4.Text = "四分组"
        Me.chkq4.UseVisualStyleBackColor = True
        '
        'chkq5
        '
        Me.chkq5.AutoSize = True
        Me.chkq5.Location = New System.Drawing.Point(29, 199)
        Me.chkq5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkq5.Name = "chkq5"
        Me.chkq5.Size = New System.Drawing.Size(72, 21)
        Me.chkq5.TabIndex = 4
        Me.chkq5.Text = "五分组"
        Me.chkq5.UseVisualStyleBackColor = True
        '
        'lblnewnamed2
        '
        Me.lblnewnamed2.AutoSize = True
        Me.lblnewnamed2.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnamed2.Location = New System.Drawing.Point(171, 116)
        Me.lblnewnamed2.Name = "lblnewnamed2"
        Me.lblnewnamed2.Size = New System.Drawing.Size(51, 17)
        Me.lblnewnamed2.TabIndex = 5
        Me.lblnewnamed2.Text = "Label1"
        '
        'lblnewnamet3
        '
        Me.lblnewnamet3.AutoSize = True
        Me.lblnewnamet3.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnamet3.Location = New System.Drawing.Point(171, 144)
        Me.lblnewnamet3.Name = "lblnewnamet3"
        Me.lblnewnamet3.Size = New System.Drawing.Size(51, 17)
        Me.lblnewnamet3.TabIndex = 6
        Me.lblnewnamet3.Text = "Label1"
        '
        'lblnewnameq4
        '
        Me.lblnewnameq4.AutoSize = True
        Me.lblnewnameq4.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnameq4.Location = New System.Drawing.Point(171, 172)
        Me.lblnewnameq4.Name = "lblnewnameq4"
        Me.lblnewnameq4.Size = New System.Drawing.Size(51, 17)
        Me.lblnewnameq4.TabIndex = 7
        Me.lblnewnameq4.Text = "Label2"
        '
        'lblnewnameq5
        '
        Me.lblnewnameq5.AutoSize = True
        Me.lblnewnameq5.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnameq5.Location = New System.Drawing.Point(171, 201)
        Me.lblnewnameq5.Name = "lblnewnameq5"
        Me.lblnewnameq5.Size = New System.Drawing.Size(51, 17)
        Me.lblnewnameq5.TabIndex = 8
        Me.lblnewnameq5.Text = "Label3"
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(656, 52)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(110, 36)
        Me.btnsave.TabIndex = 27
        Me.btnsave.Text = "保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Crimson
        Me.Label3.Location = New System.Drawing.Point(147, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 17)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "新变量名"
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(656, 97)
        Me.btnexit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(110, 35)
        Me.btnexit.TabIndex = 72
        Me.btnexit.Text = "取消"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(357, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 17)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "如在分层变量每层内等分组，输入："
        '
        'lblst
        '
        Me.lblst.AutoSize = True
        Me.lblst.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblst.Location = New System.Drawing.Point(357, 172)
        Me.lblst.Name = "lblst"
        Me.lblst.Size = New System.Drawing.Size(92, 17)
        Me.lblst.TabIndex = 75
        Me.lblst.Text = "分层变量名："
        '
        'lblstvar
        '
        Me.lblstvar.FormattingEnabled = True
        Me.lblstvar.Location = New System.Drawing.Point(361, 191)
        Me.lblstvar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblstvar.Name = "lblstvar"
        Me.lblstvar.Size = New System.Drawing.Size(290, 24)
        Me.lblstvar.TabIndex = 77
        '
        'chkpctl
        '
        Me.chkpctl.AutoSize = True
        Me.chkpctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpctl.Location = New System.Drawing.Point(29, 244)
        Me.chkpctl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkpctl.Name = "chkpctl"
        Me.chkpctl.Size = New System.Drawing.Size(170, 21)
        Me.chkpctl.TabIndex = 78
        Me.chkpctl.Text = "按百分位数两分组： "
        Me.chkpctl.UseVisualStyleBackColor = True
        '
        'txtpctl
        '
        Me.txtpctl.Location = New System.Drawing.Point(141, 276)
        Me.txtpctl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtpctl.Name = "txtpctl"
        Me.txtpctl.Size = New System.Drawing.Size(33, 22)
        Me.txtpctl.TabIndex = 79
        Me.txtpctl.Text = "90"
        Me.txtpctl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(181, 276)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 17)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "% 百分位数"
        '
        'txtrefpopulation
        '
        Me.txtrefpopulation.BackColor = System.Drawing.SystemColors.Control
        Me.txtrefpopulation.Location = New System.Drawing.Point(80, 329)
        Me.txtrefpopulation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtrefpopulation.Name = "txtrefpopulation"
        Me.txtrefpopulation.Size = New System.Drawing.Size(571, 22)
        Me.txtrefpopulation.TabIndex = 81
        '
        'lblnewnamepctl
        '
        Me.lblnewnamepctl.AutoSize = True
        Me.lblnewnamepctl.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnamepctl.Location = New System.Drawing.Point(357, 250)
        Me.lblnewnamepctl.Name = "lblnewnamepctl"
        Me.lblnewnamepctl.Size = New System.Drawing.Size(49, 17)
        Me.lblnewnamepctl.TabIndex = 83
        Me.lblnewnamepctl.Text = "lablel1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(19, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(203, 17)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "排序后分组，每组记录数相同"
        '
        'lblrefcond
        '
        Me.lblrefcond.AutoSize = True
        Me.lblrefcond.ForeColor = System.Drawing.Color.Blue
        Me.lblrefcond.Location = New System.Drawing.Point(77, 308)
        Me.lblrefcond.Name = "lblrefcond"
        Me.lblrefcond.Size = New System.Drawing.Size(330, 17)
        Me.lblrefcond.TabIndex = 95
        Me.lblrefcond.Text = "如百分位点取值来自一参考人群，定义参考人群为："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Crimson
        Me.Label11.Location = New System.Drawing.Point(357, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 17)
        Me.Label11.TabIndex = 98
        Me.Label11.Text = "新变量名"
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(731, 4)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(35, 28)
        Me.btnaboutme.TabIndex = 419
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'cbxpctl
        '
        Me.cbxpctl.FormattingEnabled = True
        Me.cbxpctl.Items.AddRange(New Object() {"", "<", "<=", ">=", ">"})
        Me.cbxpctl.Location = New System.Drawing.Point(59, 275)
        Me.cbxpctl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxpctl.Name = "cbxpctl"
        Me.cbxpctl.Size = New System.Drawing.Size(57, 24)
        Me.cbxpctl.TabIndex = 420
        Me.cbxpctl.Text = ">="
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(357, 278)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 17)
        Me.Label2.TabIndex = 421
        Me.Label2.Text = "(新变量取值为： 1=是 0=否)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(360, 400)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 17)
        Me.Label4.TabIndex = 426
        Me.Label4.Text = " eg. 140,160,200"
        '
        'cbxcutpoints
        '
        Me.cbxcutpoints.FormattingEnabled = True
        Me.cbxcutpoints.Items.AddRange(New Object() {">=", ">", "<=", "<"})
        Me.cbxcutpoints.Location = New System.Drawing.Point(61, 396)
        Me.cbxcutpoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxcutpoints.Name = "cbxcutpoints"
        Me.cbxcutpoints.Size = New System.Drawing.Size(57, 24)
        Me.cbxcutpoints.TabIndex = 425
        Me.cbxcutpoints.Text = ">="
        '
        'lblnewnamecutpoints
        '
        Me.lblnewnamecutpoints.AutoSize = True
        Me.lblnewnamecutpoints.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnamecutpoints.Location = New System.Drawing.Point(360, 377)
        Me.lblnewnamecutpoints.Name = "lblnewnamecutpoints"
        Me.lblnewnamecutpoints.Size = New System.Drawing.Size(49, 17)
        Me.lblnewnamecutpoints.TabIndex = 424
        Me.lblnewnamecutpoints.Text = "lablel1"
        '
        'txtcutpoints
        '
        Me.txtcutpoints.Location = New System.Drawing.Point(142, 396)
        Me.txtcutpoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtcutpoints.Name = "txtcutpoints"
        Me.txtcutpoints.Size = New System.Drawing.Size(180, 22)
        Me.txtcutpoints.TabIndex = 423
        Me.txtcutpoints.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblcodecutpoints
        '
        Me.lblcodecutpoints.AutoSize = True
        Me.lblcodecutpoints.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblcodecutpoints.Location = New System.Drawing.Point(57, 430)
        Me.lblcodecutpoints.Name = "lblcodecutpoints"
        Me.lblcodecutpoints.Size = New System.Drawing.Size(381, 17)
        Me.lblcodecutpoints.TabIndex = 428
        Me.lblcodecutpoints.Text = "Code  0: <140;  1: >=140, <160;  2: >=160, <200;  3: >=200"
        '
        'chkcutpoints
        '
        Me.chkcutpoints.AutoSize = True
        Me.chkcutpoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcutpoints.Location = New System.Drawing.Point(29, 372)
        Me.chkcutpoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkcutpoints.Name = "chkcutpoints"
        Me.chkcutpoints.Size = New System.Drawing.Size(105, 21)
        Me.chkcutpoints.TabIndex = 422
        Me.chkcutpoints.Text = "按切点分组"
        Me.chkcutpoints.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(147, 372)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 17)
        Me.Label5.TabIndex = 429
        Me.Label5.Text = "(多切点间用逗号分隔)"
        '
        'chksegments
        '
        Me.chksegments.AutoSize = True
        Me.chksegments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksegments.Location = New System.Drawing.Point(61, 460)
        Me.chksegments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chksegments.Name = "chksegments"
        Me.chksegments.Size = New System.Drawing.Size(195, 21)
        Me.chksegments.TabIndex = 430
        Me.chksegments.Text = "同时生成分段的连续变量"
        Me.chksegments.UseVisualStyleBackColor = True
        '
        'lblnewnamesegments
        '
        Me.lblnewnamesegments.AutoSize = True
        Me.lblnewnamesegments.ForeColor = System.Drawing.Color.Blue
        Me.lblnewnamesegments.Location = New System.Drawing.Point(357, 460)
        Me.lblnewnamesegments.Name = "lblnewnamesegments"
        Me.lblnewnamesegments.Size = New System.Drawing.Size(49, 17)
        Me.lblnewnamesegments.TabIndex = 431
        Me.lblnewnamesegments.Text = "lablel1"
        '
        'lblcodesegment1
        '
        Me.lblcodesegment1.AutoSize = True
        Me.lblcodesegment1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblcodesegment1.Location = New System.Drawing.Point(139, 492)
        Me.lblcodesegment1.Name = "lblcodesegment1"
        Me.lblcodesegment1.Size = New System.Drawing.Size(381, 17)
        Me.lblcodesegment1.TabIndex = 432
        Me.lblcodesegment1.Text = "Code  0: <140;  1: >=140, <160;  2: >=160, <200;  3: >=200"
        '
        'lblcodesegment2
        '
        Me.lblcodesegment2.AutoSize = True
        Me.lblcodesegment2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblcodesegment2.Location = New System.Drawing.Point(137, 522)
        Me.lblcodesegment2.Name = "lblcodesegment2"
        Me.lblcodesegment2.Size = New System.Drawing.Size(381, 17)
        Me.lblcodesegment2.TabIndex = 433
        Me.lblcodesegment2.Text = "Code  0: <140;  1: >=140, <160;  2: >=160, <200;  3: >=200"
        '
        'lblcodesegment3
        '
        Me.lblcodesegment3.AutoSize = True
        Me.lblcodesegment3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblcodesegment3.Location = New System.Drawing.Point(137, 556)
        Me.lblcodesegment3.Name = "lblcodesegment3"
        Me.lblcodesegment3.Size = New System.Drawing.Size(381, 17)
        Me.lblcodesegment3.TabIndex = 434
        Me.lblcodesegment3.Text = "Code  0: <140;  1: >=140, <160;  2: >=160, <200;  3: >=200"
        '
        'var_categorize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(787, 605)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblcodesegment3)
        Me.Controls.Add(Me.lblcodesegment2)
        Me.Controls.Add(Me.lblcodesegment1)
        Me.Controls.Add(Me.lblnewnamesegments)
        Me.Controls.Add(Me.chksegments)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblcodecutpoints)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbxcutpoints)
        Me.Controls.Add(Me.lblnewnamecutpoints)
        Me.Controls.Add(Me.txtcutpoints)
        Me.Controls.Add(Me.chkcutpoints)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbxpctl)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblrefcond)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblnewnamepctl)
        Me.Controls.Add(Me.txtrefpopulation)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtpctl)
        Me.Controls.Add(Me.chkpctl)
        Me.Controls.Add(Me.lblstvar)
        Me.Controls.Add(Me.lblst)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.lblnewnameq5)
        Me.Controls.Add(Me.lblnewnameq4)
        Me.Controls.Add(Me.lblnewnamet3)
        Me.Controls.Add(Me.lblnewnamed2)
        Me.Controls.Add(Me.chkq5)
        Me.Controls.Add(Me.chkq4)
        Me.Controls.Add(Me.chkt3)
        Me.Controls.Add(Me.lbloldvname)
        Me.Controls.Add(Me.chkd2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "var_categorize"
        Me.Text = "对连续性变量进行分组"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkd2 As System.Windows.Forms.CheckBox
    Friend WithEvents lbloldvname As System.Windows.Forms.Label
    Friend WithEvents chkt3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkq4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkq5 As System.Windows.Forms.CheckBox
    Friend WithEvents lblnewnamed2 As System.Windows.Forms.Label
    Friend WithEvents lblnewnamet3 As System.Windows.Forms.Label
    Friend WithEvents lblnewnameq4 As System.Windows.Forms.Label
    Friend WithEvents lblnewnameq5 As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblst As System.Windows.Forms.Label
    Friend WithEvents lblstvar As System.Windows.Forms.ComboBox
    Friend WithEvents chkpctl As System.Windows.Forms.CheckBox
    Friend WithEvents txtpctl As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtrefpopulation As System.Windows.Forms.TextBox
    Friend WithEvents lblnewnamepctl As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblrefcond As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents cbxpctl As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxcutpoints As System.Windows.Forms.ComboBox
    Friend WithEvents lblnewnamecutpoints As System.Windows.Forms.Label
    Friend WithEvents txtcutpoints As System.Windows.Forms.TextBox
    Friend WithEvents lblcodecutpoints As System.Windows.Forms.Label
    Friend WithEvents chkcutpoints As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chksegments As System.Windows.Forms.CheckBox
    Friend WithEvents lblnewnamesegments As System.Windows.Forms.Label
    Friend WithEvents lblcodesegment1 As System.Windows.Forms.Label
    Friend WithEvents lblcodesegment2 As System.Windows.Forms.Label
    Friend WithEvents lblcodesegment3 As System.Windows.Forms.Label
End Class
