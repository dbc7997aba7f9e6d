<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class var_edit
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbleg = New System.Windows.Forms.Label()
        Me.txtnv1 = New System.Windows.Forms.TextBox()
        Me.txtcond1 = New System.Windows.Forms.TextBox()
        Me.txtnv2 = New System.Windows.Forms.TextBox()
        Me.txtcond2 = New System.Windows.Forms.TextBox()
        Me.txtnv3 = New System.Windows.Forms.TextBox()
        Me.txtcond3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblnewname = New System.Windows.Forms.Label()
        Me.lbloldname = New System.Windows.Forms.Label()
        Me.chkna1 = New System.Windows.Forms.CheckBox()
        Me.chkna2 = New System.Windows.Forms.CheckBox()
        Me.chkna3 = New System.Windows.Forms.CheckBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.chkoutlier = New System.Windows.Forms.CheckBox()
        Me.chknsd1 = New System.Windows.Forms.CheckBox()
        Me.txtnsd1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtnsd2 = New System.Windows.Forms.TextBox()
        Me.chknsd2 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtnpct2 = New System.Windows.Forms.TextBox()
        Me.chknpct2 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtnpct1 = New System.Windows.Forms.TextBox()
        Me.chknpct1 = New System.Windows.Forms.CheckBox()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(515, 92)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(183, 17)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "正确赋值 (如 100, NA, ""A""）"
        '
        'lbleg
        '
        Me.lbleg.AutoSize = True
        Me.lbleg.ForeColor = System.Drawing.Color.Black
        Me.lbleg.Location = New System.Drawing.Point(16, 92)
        Me.lbleg.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lbleg.Name = "lbleg"
        Me.lbleg.Size = New System.Drawing.Size(215, 17)
        Me.lbleg.TabIndex = 115
        Me.lbleg.Text = "更正条件(如  >100, ==200, >""A"" )"
        '
        'txtnv1
        '
        Me.txtnv1.Location = New System.Drawing.Point(519, 125)
        Me.txtnv1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnv1.Name = "txtnv1"
        Me.txtnv1.Size = New System.Drawing.Size(181, 22)
        Me.txtnv1.TabIndex = 110
        '
        'txtcond1
        '
        Me.txtcond1.Location = New System.Drawing.Point(21, 125)
        Me.txtcond1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtcond1.Name = "txtcond1"
        Me.txtcond1.Size = New System.Drawing.Size(359, 22)
        Me.txtcond1.TabIndex = 109
        '
        'txtnv2
        '
        Me.txtnv2.Location = New System.Drawing.Point(519, 170)
        Me.txtnv2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnv2.Name = "txtnv2"
        Me.txtnv2.Size = New System.Drawing.Size(181, 22)
        Me.txtnv2.TabIndex = 119
        '
        'txtcond2
        '
        Me.txtcond2.Location = New System.Drawing.Point(21, 170)
        Me.txtcond2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtcond2.Name = "txtcond2"
        Me.txtcond2.Size = New System.Drawing.Size(359, 22)
        Me.txtcond2.TabIndex = 118
        '
        'txtnv3
        '
        Me.txtnv3.Location = New System.Drawing.Point(519, 217)
        Me.txtnv3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnv3.Name = "txtnv3"
        Me.txtnv3.Size = New System.Drawing.Size(181, 22)
        Me.txtnv3.TabIndex = 121
        '
        'txtcond3
        '
        Me.txtcond3.Location = New System.Drawing.Point(21, 217)
        Me.txtcond3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtcond3.Name = "txtcond3"
        Me.txtcond3.Size = New System.Drawing.Size(359, 22)
        Me.txtcond3.TabIndex = 120
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(515, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 17)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "新变量名"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 17)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "原变量名"
        '
        'lblnewname
        '
        Me.lblnewname.AutoSize = True
        Me.lblnewname.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblnewname.Location = New System.Drawing.Point(515, 51)
        Me.lblnewname.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblnewname.Name = "lblnewname"
        Me.lblnewname.Size = New System.Drawing.Size(98, 17)
        Me.lblnewname.TabIndex = 123
        Me.lblnewname.Text = "New var name"
        '
        'lbloldname
        '
        Me.lbloldname.AutoSize = True
        Me.lbloldname.Location = New System.Drawing.Point(16, 51)
        Me.lbloldname.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lbloldname.Name = "lbloldname"
        Me.lbloldname.Size = New System.Drawing.Size(71, 17)
        Me.lbloldname.TabIndex = 122
        Me.lbloldname.Text = "Var Name"
        '
        'chkna1
        '
        Me.chkna1.AutoSize = True
        Me.chkna1.Location = New System.Drawing.Point(389, 128)
        Me.chkna1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chkna1.Name = "chkna1"
        Me.chkna1.Size = New System.Drawing.Size(58, 21)
        Me.chkna1.TabIndex = 126
        Me.chkna1.Text = "缺失"
        Me.chkna1.UseVisualStyleBackColor = True
        '
        'chkna2
        '
        Me.chkna2.AutoSize = True
        Me.chkna2.Location = New System.Drawing.Point(389, 172)
        Me.chkna2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chkna2.Name = "chkna2"
        Me.chkna2.Size = New System.Drawing.Size(58, 21)
        Me.chkna2.TabIndex = 127
        Me.chkna2.Text = "缺失"
        Me.chkna2.UseVisualStyleBackColor = True
        '
        'chkna3
        '
        Me.chkna3.AutoSize = True
        Me.chkna3.Location = New System.Drawing.Point(389, 220)
        Me.chkna3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chkna3.Name = "chkna3"
        Me.chkna3.Size = New System.Drawing.Size(58, 21)
        Me.chkna3.TabIndex = 128
        Me.chkna3.Text = "缺失"
        Me.chkna3.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(197, 380)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(183, 39)
        Me.btnsave.TabIndex = 130
        Me.btnsave.Text = "保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(519, 380)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(183, 39)
        Me.btncancel.TabIndex = 129
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'chkoutlier
        '
        Me.chkoutlier.AutoSize = True
        Me.chkoutlier.Location = New System.Drawing.Point(21, 269)
        Me.chkoutlier.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chkoutlier.Name = "chkoutlier"
        Me.chkoutlier.Size = New System.Drawing.Size(254, 21)
        Me.chkoutlier.TabIndex = 438
        Me.chkoutlier.Text = "定义极端值如下，替换极端值为缺失"
        Me.chkoutlier.UseVisualStyleBackColor = True
        '
        'chknsd1
        '
        Me.chknsd1.AutoSize = True
        Me.chknsd1.Checked = True
        Me.chknsd1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chknsd1.Location = New System.Drawing.Point(21, 308)
        Me.chknsd1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chknsd1.Name = "chknsd1"
        Me.chknsd1.Size = New System.Drawing.Size(79, 21)
        Me.chknsd1.TabIndex = 439
        Me.chknsd1.Text = "< 均数 -"
        Me.chknsd1.UseVisualStyleBackColor = True
        '
        'txtnsd1
        '
        Me.txtnsd1.Location = New System.Drawing.Point(117, 307)
        Me.txtnsd1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnsd1.Name = "txtnsd1"
        Me.txtnsd1.Size = New System.Drawing.Size(36, 22)
        Me.txtnsd1.TabIndex = 440
        Me.txtnsd1.Text = "3"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(163, 311)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(161, 17)
        Me.Label3.TabIndex = 441
        Me.Label3.Text = "SD (均数减n倍的标准差)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(163, 343)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(161, 17)
        Me.Label5.TabIndex = 444
        Me.Label5.Text = "SD (均数加n倍的标准差)"
        '
        'txtnsd2
        '
        Me.txtnsd2.Location = New System.Drawing.Point(117, 339)
        Me.txtnsd2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnsd2.Name = "txtnsd2"
        Me.txtnsd2.Size = New System.Drawing.Size(36, 22)
        Me.txtnsd2.TabIndex = 443
        Me.txtnsd2.Text = "3"
        '
        'chknsd2
        '
        Me.chknsd2.AutoSize = True
        Me.chknsd2.Checked = True
        Me.chknsd2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chknsd2.Location = New System.Drawing.Point(19, 340)
        Me.chknsd2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chknsd2.Name = "chknsd2"
        Me.chknsd2.Size = New System.Drawing.Size(82, 21)
        Me.chknsd2.TabIndex = 442
        Me.chknsd2.Text = "> 均数 +"
        Me.chknsd2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(613, 337)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 17)
        Me.Label6.TabIndex = 450
        Me.Label6.Text = "% 百分位数"
        '
        'txtnpct2
        '
        Me.txtnpct2.Location = New System.Drawing.Point(568, 335)
        Me.txtnpct2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnpct2.Name = "txtnpct2"
        Me.txtnpct2.Size = New System.Drawing.Size(36, 22)
        Me.txtnpct2.TabIndex = 449
        Me.txtnpct2.Text = "99"
        '
        'chknpct2
        '
        Me.chknpct2.AutoSize = True
        Me.chknpct2.Location = New System.Drawing.Point(513, 337)
        Me.chknpct2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chknpct2.Name = "chknpct2"
        Me.chknpct2.Size = New System.Drawing.Size(42, 21)
        Me.chknpct2.TabIndex = 448
        Me.chknpct2.Text = " >"
        Me.chknpct2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(613, 307)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 17)
        Me.Label7.TabIndex = 447
        Me.Label7.Text = "% 百分位数"
        '
        'txtnpct1
        '
        Me.txtnpct1.Location = New System.Drawing.Point(568, 303)
        Me.txtnpct1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtnpct1.Name = "txtnpct1"
        Me.txtnpct1.Size = New System.Drawing.Size(35, 22)
        Me.txtnpct1.TabIndex = 446
        Me.txtnpct1.Text = "1"
        '
        'chknpct1
        '
        Me.chknpct1.AutoSize = True
        Me.chknpct1.Location = New System.Drawing.Point(515, 305)
        Me.chknpct1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.chknpct1.Name = "chknpct1"
        Me.chknpct1.Size = New System.Drawing.Size(46, 21)
        Me.chknpct1.TabIndex = 445
        Me.chknpct1.Text = " < "
        Me.chknpct1.UseVisualStyleBackColor = True
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(663, 15)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(39, 28)
        Me.btnaboutme.TabIndex = 486
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'var_edit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(739, 448)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtnpct2)
        Me.Controls.Add(Me.chknpct2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtnpct1)
        Me.Controls.Add(Me.chknpct1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtnsd2)
        Me.Controls.Add(Me.chknsd2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtnsd1)
        Me.Controls.Add(Me.chknsd1)
        Me.Controls.Add(Me.chkoutlier)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.chkna3)
        Me.Controls.Add(Me.chkna2)
        Me.Controls.Add(Me.chkna1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblnewname)
        Me.Controls.Add(Me.lbloldname)
        Me.Controls.Add(Me.txtnv3)
        Me.Controls.Add(Me.txtcond3)
        Me.Controls.Add(Me.txtnv2)
        Me.Controls.Add(Me.txtcond2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbleg)
        Me.Controls.Add(Me.txtnv1)
        Me.Controls.Add(Me.txtcond1)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "var_edit"
        Me.Text = "变量重赋值"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbleg As System.Windows.Forms.Label
    Friend WithEvents txtnv1 As System.Windows.Forms.TextBox
    Friend WithEvents txtcond1 As System.Windows.Forms.TextBox
    Friend WithEvents txtnv2 As System.Windows.Forms.TextBox
    Friend WithEvents txtcond2 As System.Windows.Forms.TextBox
    Friend WithEvents txtnv3 As System.Windows.Forms.TextBox
    Friend WithEvents txtcond3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblnewname As System.Windows.Forms.Label
    Friend WithEvents lbloldname As System.Windows.Forms.Label
    Friend WithEvents chkna1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkna2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkna3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents chkoutlier As System.Windows.Forms.CheckBox
    Friend WithEvents chknsd1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtnsd1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtnsd2 As System.Windows.Forms.TextBox
    Friend WithEvents chknsd2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtnpct2 As System.Windows.Forms.TextBox
    Friend WithEvents chknpct2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtnpct1 As System.Windows.Forms.TextBox
    Friend WithEvents chknpct1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
End Class
