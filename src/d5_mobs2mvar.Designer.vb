<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class d5_mobs2mvar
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
        Me.lstcovf = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbloutdatasuf = New System.Windows.Forms.Label()
        Me.lbloutdata = New System.Windows.Forms.Label()
        Me.txtoutdata = New System.Windows.Forms.TextBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblxvar = New System.Windows.Forms.Label()
        Me.lblcovf = New System.Windows.Forms.Label()
        Me.lstxvar = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstcovp = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblcovp = New System.Windows.Forms.Label()
        Me.lbladj1 = New System.Windows.Forms.Label()
        Me.lstadj1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cbxkeep = New System.Windows.Forms.ComboBox()
        Me.lblkeep = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbxnewname = New System.Windows.Forms.ComboBox()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstcovf
        '
        Me.lstcovf.AllowDrop = True
        Me.lstcovf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstcovf.FullRowSelect = True
        Me.lstcovf.Location = New System.Drawing.Point(30, 425)
        Me.lstcovf.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lstcovf.Name = "lstcovf"
        Me.lstcovf.Size = New System.Drawing.Size(440, 159)
        Me.lstcovf.TabIndex = 427
        Me.lstcovf.TabStop = False
        Me.lstcovf.UseCompatibleStateImageBehavior = False
        Me.lstcovf.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "varid"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "变量名"
        Me.ColumnHeader5.Width = 190
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Label"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "type"
        Me.ColumnHeader8.Width = 0
        '
        'lbloutdatasuf
        '
        Me.lbloutdatasuf.AutoSize = True
        Me.lbloutdatasuf.Location = New System.Drawing.Point(964, 556)
        Me.lbloutdatasuf.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbloutdatasuf.Name = "lbloutdatasuf"
        Me.lbloutdatasuf.Size = New System.Drawing.Size(45, 25)
        Me.lbloutdatasuf.TabIndex = 424
        Me.lbloutdatasuf.Text = ".xls"
        '
        'lbloutdata
        '
        Me.lbloutdata.AutoSize = True
        Me.lbloutdata.Location = New System.Drawing.Point(508, 524)
        Me.lbloutdata.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbloutdata.Name = "lbloutdata"
        Me.lbloutdata.Size = New System.Drawing.Size(348, 25)
        Me.lbloutdata.TabIndex = 423
        Me.lbloutdata.Text = "输出（制表符分隔的文本）文件名："
        '
        'txtoutdata
        '
        Me.txtoutdata.Location = New System.Drawing.Point(512, 553)
        Me.txtoutdata.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtoutdata.Name = "txtoutdata"
        Me.txtoutdata.Size = New System.Drawing.Size(440, 31)
        Me.txtoutdata.TabIndex = 422
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(769, 648)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(184, 75)
        Me.btncancel.TabIndex = 421
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(513, 648)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(244, 75)
        Me.btnOK.TabIndex = 420
        Me.btnOK.Text = "运行"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 17)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 26)
        Me.Label4.TabIndex = 415
        Me.Label4.Text = "把多条记录转换成多个变量"
        '
        'lblxvar
        '
        Me.lblxvar.AutoSize = True
        Me.lblxvar.Location = New System.Drawing.Point(507, 74)
        Me.lblxvar.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblxvar.Name = "lblxvar"
        Me.lblxvar.Size = New System.Drawing.Size(159, 25)
        Me.lblxvar.TabIndex = 414
        Me.lblxvar.Text = "要保留的变量："
        '
        'lblcovf
        '
        Me.lblcovf.AutoSize = True
        Me.lblcovf.Location = New System.Drawing.Point(24, 394)
        Me.lblcovf.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblcovf.Name = "lblcovf"
        Me.lblcovf.Size = New System.Drawing.Size(159, 25)
        Me.lblcovf.TabIndex = 413
        Me.lblcovf.Text = "要转换的变量："
        '
        'lstxvar
        '
        Me.lstxvar.AllowDrop = True
        Me.lstxvar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lstxvar.FullRowSelect = True
        Me.lstxvar.Location = New System.Drawing.Point(513, 106)
        Me.lstxvar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lstxvar.Name = "lstxvar"
        Me.lstxvar.Size = New System.Drawing.Size(440, 255)
        Me.lstxvar.TabIndex = 405
        Me.lstxvar.TabStop = False
        Me.lstxvar.UseCompatibleStateImageBehavior = False
        Me.lstxvar.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "varid"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "变量名"
        Me.ColumnHeader10.Width = 185
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Label"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "type"
        Me.ColumnHeader12.Width = 0
        '
        'lstcovp
        '
        Me.lstcovp.AllowDrop = True
        Me.lstcovp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16})
        Me.lstcovp.FullRowSelect = True
        Me.lstcovp.Location = New System.Drawing.Point(30, 245)
        Me.lstcovp.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lstcovp.Name = "lstcovp"
        Me.lstcovp.Size = New System.Drawing.Size(440, 116)
        Me.lstcovp.TabIndex = 428
        Me.lstcovp.TabStop = False
        Me.lstcovp.UseCompatibleStateImageBehavior = False
        Me.lstcovp.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "varid"
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "变量名"
        Me.ColumnHeader14.Width = 188
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Label"
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "type"
        Me.ColumnHeader16.Width = 0
        '
        'lblcovp
        '
        Me.lblcovp.AutoSize = True
        Me.lblcovp.Location = New System.Drawing.Point(24, 216)
        Me.lblcovp.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblcovp.Name = "lblcovp"
        Me.lblcovp.Size = New System.Drawing.Size(159, 25)
        Me.lblcovp.TabIndex = 429
        Me.lblcovp.Text = "研究对象编号："
        '
        'lbladj1
        '
        Me.lbladj1.AutoSize = True
        Me.lbladj1.Location = New System.Drawing.Point(24, 75)
        Me.lbladj1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbladj1.Name = "lbladj1"
        Me.lbladj1.Size = New System.Drawing.Size(201, 25)
        Me.lbladj1.TabIndex = 431
        Me.lbladj1.Text = "指示（访问）变量："
        '
        'lstadj1
        '
        Me.lstadj1.AllowDrop = True
        Me.lstadj1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20})
        Me.lstadj1.FullRowSelect = True
        Me.lstadj1.Location = New System.Drawing.Point(30, 106)
        Me.lstadj1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lstadj1.Name = "lstadj1"
        Me.lstadj1.Size = New System.Drawing.Size(440, 92)
        Me.lstadj1.TabIndex = 430
        Me.lstadj1.TabStop = False
        Me.lstadj1.UseCompatibleStateImageBehavior = False
        Me.lstadj1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "varid"
        Me.ColumnHeader17.Width = 0
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "变量名"
        Me.ColumnHeader18.Width = 181
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Label"
        Me.ColumnHeader19.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "type"
        Me.ColumnHeader20.Width = 0
        '
        'cbxkeep
        '
        Me.cbxkeep.FormattingEnabled = True
        Me.cbxkeep.Location = New System.Drawing.Point(512, 425)
        Me.cbxkeep.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxkeep.Name = "cbxkeep"
        Me.cbxkeep.Size = New System.Drawing.Size(440, 33)
        Me.cbxkeep.TabIndex = 440
        '
        'lblkeep
        '
        Me.lblkeep.AutoSize = True
        Me.lblkeep.Location = New System.Drawing.Point(508, 396)
        Me.lblkeep.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblkeep.Name = "lblkeep"
        Me.lblkeep.Size = New System.Drawing.Size(138, 25)
        Me.lblkeep.TabIndex = 439
        Me.lblkeep.Text = "要保留的记录"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 617)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 25)
        Me.Label5.TabIndex = 417
        Me.Label5.Text = "命名新变量"
        '
        'cbxnewname
        '
        Me.cbxnewname.FormattingEnabled = True
        Me.cbxnewname.Items.AddRange(New Object() {"指示码置后", "指示码置前"})
        Me.cbxnewname.Location = New System.Drawing.Point(29, 648)
        Me.cbxnewname.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxnewname.Name = "cbxnewname"
        Me.cbxnewname.Size = New System.Drawing.Size(440, 33)
        Me.cbxnewname.TabIndex = 436
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(899, 17)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(54, 44)
        Me.btnaboutme.TabIndex = 442
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'd5_mobs2mvar
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(1040, 797)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.cbxkeep)
        Me.Controls.Add(Me.lblkeep)
        Me.Controls.Add(Me.cbxnewname)
        Me.Controls.Add(Me.lbladj1)
        Me.Controls.Add(Me.lstadj1)
        Me.Controls.Add(Me.lblcovp)
        Me.Controls.Add(Me.lstcovp)
        Me.Controls.Add(Me.lstcovf)
        Me.Controls.Add(Me.lbloutdatasuf)
        Me.Controls.Add(Me.lbloutdata)
        Me.Controls.Add(Me.txtoutdata)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblxvar)
        Me.Controls.Add(Me.lblcovf)
        Me.Controls.Add(Me.lstxvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "d5_mobs2mvar"
        Me.ShowIcon = False
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstcovf As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbloutdatasuf As System.Windows.Forms.Label
    Friend WithEvents lbloutdata As System.Windows.Forms.Label
    Friend WithEvents txtoutdata As System.Windows.Forms.TextBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblxvar As System.Windows.Forms.Label
    Friend WithEvents lblcovf As System.Windows.Forms.Label
    Friend WithEvents lstxvar As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstcovp As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblcovp As System.Windows.Forms.Label
    Friend WithEvents lbladj1 As System.Windows.Forms.Label
    Friend WithEvents lstadj1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbxkeep As System.Windows.Forms.ComboBox
    Friend WithEvents lblkeep As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxnewname As System.Windows.Forms.ComboBox
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
End Class
