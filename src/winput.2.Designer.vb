Partial Class winput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblstop = New System.Windows.Forms.Label()
        Me.cbxstop = New System.Windows.Forms.ComboBox()
        Me.lblstart = New System.Windows.Forms.Label()
        Me.cbxstart = New System.Windows.Forms.ComboBox()
        Me.lbltimevar = New System.Windows.Forms.Label()
        Me.cbxtimevar = New System.Windows.Forms.ComboBox()
        Me.chkcox = New System.Windows.Forms.CheckBox()
        Me.lbltable = New System.Windows.Forms.Label()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.lblbyvar = New System.Windows.Forms.Label()
        Me.cbxpar2 = New System.Windows.Forms.ComboBox()
        Me.lblpar2 = New System.Windows.Forms.Label()
        Me.lstcovf = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblcovf = New System.Windows.Forms.Label()
        Me.lstxvar = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstyvar = New System.Windows.Forms.ListView()
        Me.varid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.varname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Variable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.dist = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Link = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblyvar = New System.Windows.Forms.Label()
        Me.lblxvar = New System.Windows.Forms.Label()
        Me.txttitle = New System.Windows.Forms.TextBox()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.cbxpopslt = New System.Windows.Forms.ComboBox()
        Me.lblpopslt = New System.Windows.Forms.Label()
        Me.lblgee = New System.Windows.Forms.Label()
        Me.cbxgeetype = New System.Windows.Forms.ComboBox()
        Me.cbxgeesubj = New System.Windows.Forms.ComboBox()
        Me.lblgeesubj = New System.Windows.Forms.Label()
        Me.cbxdec = New System.Windows.Forms.ComboBox()
        Me.lbldec = New System.Windows.Forms.Label()
        Me.cbxbyvar = New System.Windows.Forms.ComboBox()
        Me.cbxcolprn = New System.Windows.Forms.ComboBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.btnrun = New System.Windows.Forms.Button()
        Me.lblcolprn = New System.Windows.Forms.Label()
        Me.cbxpar1 = New System.Windows.Forms.ComboBox()
        Me.lblpar1 = New System.Windows.Forms.Label()
        Me.chkpar1 = New System.Windows.Forms.CheckBox()
        Me.cbxcolvar = New System.Windows.Forms.ComboBox()
        Me.lblcolvar = New System.Windows.Forms.Label()
        Me.cbxpar3 = New System.Windows.Forms.ComboBox()
        Me.lblpar3 = New System.Windows.Forms.Label()
        Me.lstsvar = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblsvar = New System.Windows.Forms.Label()
        Me.lblnotes = New System.Windows.Forms.Label()
        Me.chksvydesign = New System.Windows.Forms.CheckBox()
        Me.lblped = New System.Windows.Forms.Label()
        Me.txtped = New System.Windows.Forms.TextBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.lblgeetype = New System.Windows.Forms.ComboBox()
        Me.optcbxlist = New System.Windows.Forms.CheckedListBox()
        Me.lblcbxlist = New System.Windows.Forms.Label()
        Me.lblweight = New System.Windows.Forms.Label()
        Me.cbxweight = New System.Windows.Forms.ComboBox()
        Me.lblnote2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblstop
        '
        Me.lblstop.AutoSize = True
        Me.lblstop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstop.ForeColor = System.Drawing.Color.Black
        Me.lblstop.Location = New System.Drawing.Point(389, 388)
        Me.lblstop.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblstop.Name = "lblstop"
        Me.lblstop.Size = New System.Drawing.Size(68, 18)
        Me.lblstop.TabIndex = 492
        Me.lblstop.Text = "结束时间"
        '
        'cbxstop
        '
        Me.cbxstop.AllowDrop = True
        Me.cbxstop.FormattingEnabled = True
        Me.cbxstop.Location = New System.Drawing.Point(493, 384)
        Me.cbxstop.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxstop.Name = "cbxstop"
        Me.cbxstop.Size = New System.Drawing.Size(198, 24)
        Me.cbxstop.TabIndex = 491
        '
        'lblstart
        '
        Me.lblstart.AutoSize = True
        Me.lblstart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstart.ForeColor = System.Drawing.Color.Black
        Me.lblstart.Location = New System.Drawing.Point(373, 357)
        Me.lblstart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblstart.Name = "lblstart"
        Me.lblstart.Size = New System.Drawing.Size(83, 18)
        Me.lblstart.TabIndex = 490
        Me.lblstart.Text = "或开始时间"
        '
        'cbxstart
        '
        Me.cbxstart.AllowDrop = True
        Me.cbxstart.FormattingEnabled = True
        Me.cbxstart.Location = New System.Drawing.Point(493, 354)
        Me.cbxstart.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxstart.Name = "cbxstart"
        Me.cbxstart.Size = New System.Drawing.Size(198, 24)
        Me.cbxstart.TabIndex = 489
        '
        'lbltimevar
        '
        Me.lbltimevar.AutoSize = True
        Me.lbltimevar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltimevar.ForeColor = System.Drawing.Color.Black
        Me.lbltimevar.Location = New System.Drawing.Point(360, 320)
        Me.lbltimevar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltimevar.Name = "lbltimevar"
        Me.lbltimevar.Size = New System.Drawing.Size(98, 18)
        Me.lbltimevar.TabIndex = 488
        Me.lbltimevar.Text = "选择时间变量"
        '
        'cbxtimevar
        '
        Me.cbxtimevar.AllowDrop = True
        Me.cbxtimevar.FormattingEnabled = True
        Me.cbxtimevar.Location = New System.Drawing.Point(493, 316)
        Me.cbxtimevar.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxtimevar.Name = "cbxtimevar"
        Me.cbxtimevar.Size = New System.Drawing.Size(196, 24)
        Me.cbxtimevar.TabIndex = 487
        '
        'chkcox
        '
        Me.chkcox.AutoSize = True
        Me.chkcox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcox.Location = New System.Drawing.Point(366, 288)
        Me.chkcox.Margin = New System.Windows.Forms.Padding(4)
        Me.chkcox.Name = "chkcox"
        Me.chkcox.Size = New System.Drawing.Size(208, 22)
        Me.chkcox.TabIndex = 486
        Me.chkcox.Text = "Cox 模型生存分析(事件=1)"
        Me.chkcox.UseVisualStyleBackColor = True
        '
        'lbltable
        '
        Me.lbltable.AutoSize = True
        Me.lbltable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltable.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbltable.Location = New System.Drawing.Point(13, 10)
        Me.lbltable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltable.Name = "lbltable"
        Me.lbltable.Size = New System.Drawing.Size(45, 20)
        Me.lbltable.TabIndex = 485
        Me.lbltable.Text = "分析"
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(653, 5)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(39, 28)
        Me.btnaboutme.TabIndex = 484
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'lblbyvar
        '
        Me.lblbyvar.AutoSize = True
        Me.lblbyvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbyvar.Location = New System.Drawing.Point(357, 455)
        Me.lblbyvar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbyvar.Name = "lblbyvar"
        Me.lblbyvar.Size = New System.Drawing.Size(106, 18)
        Me.lblbyvar.TabIndex = 483
        Me.lblbyvar.Text = "选择分层变量："
        '
        'cbxpar2
        '
        Me.cbxpar2.AllowDrop = True
        Me.cbxpar2.FormattingEnabled = True
        Me.cbxpar2.Location = New System.Drawing.Point(366, 603)
        Me.cbxpar2.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxpar2.Name = "cbxpar2"
        Me.cbxpar2.Size = New System.Drawing.Size(326, 24)
        Me.cbxpar2.TabIndex = 482
        '
        'lblpar2
        '
        Me.lblpar2.AutoSize = True
        Me.lblpar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpar2.Location = New System.Drawing.Point(360, 578)
        Me.lblpar2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpar2.Name = "lblpar2"
        Me.lblpar2.Size = New System.Drawing.Size(76, 18)
        Me.lblpar2.TabIndex = 481
        Me.lblpar2.Text = "选择参数："
        '
        'lstcovf
        '
        Me.lstcovf.AllowDrop = True
        Me.lstcovf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader12})
        Me.lstcovf.FullRowSelect = True
        Me.lstcovf.HideSelection = False
        Me.lstcovf.Location = New System.Drawing.Point(21, 358)
        Me.lstcovf.Margin = New System.Windows.Forms.Padding(4)
        Me.lstcovf.Name = "lstcovf"
        Me.lstcovf.Size = New System.Drawing.Size(326, 42)
        Me.lstcovf.TabIndex = 479
        Me.lstcovf.UseCompatibleStateImageBehavior = False
        Me.lstcovf.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "varid"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Varname"
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "变量"
        Me.ColumnHeader9.Width = 216
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "type"
        Me.ColumnHeader12.Width = 0
        '
        'lblcovf
        '
        Me.lblcovf.AutoSize = True
        Me.lblcovf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcovf.Location = New System.Drawing.Point(16, 333)
        Me.lblcovf.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcovf.Name = "lblcovf"
        Me.lblcovf.Size = New System.Drawing.Size(106, 18)
        Me.lblcovf.TabIndex = 480
        Me.lblcovf.Text = "选择调整变量："
        '
        'lstxvar
        '
        Me.lstxvar.AllowDrop = True
        Me.lstxvar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6})
        Me.lstxvar.FullRowSelect = True
        Me.lstxvar.HideSelection = False
        Me.lstxvar.Location = New System.Drawing.Point(23, 280)
        Me.lstxvar.Margin = New System.Windows.Forms.Padding(4)
        Me.lstxvar.Name = "lstxvar"
        Me.lstxvar.Size = New System.Drawing.Size(326, 50)
        Me.lstxvar.TabIndex = 478
        Me.lstxvar.TabStop = False
        Me.lstxvar.UseCompatibleStateImageBehavior = False
        Me.lstxvar.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "varid"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Varname"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "变量"
        Me.ColumnHeader3.Width = 199
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "type"
        Me.ColumnHeader6.Width = 0
        '
        'lstyvar
        '
        Me.lstyvar.AllowDrop = True
        Me.lstyvar.AutoArrange = False
        Me.lstyvar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.varid, Me.varname, Me.Variable, Me.type, Me.dist, Me.Link})
        Me.lstyvar.FullRowSelect = True
        Me.lstyvar.HideSelection = False
        Me.lstyvar.Location = New System.Drawing.Point(20, 160)
        Me.lstyvar.Margin = New System.Windows.Forms.Padding(4)
        Me.lstyvar.Name = "lstyvar"
        Me.lstyvar.Size = New System.Drawing.Size(672, 40)
        Me.lstyvar.TabIndex = 475
        Me.lstyvar.TabStop = False
        Me.lstyvar.UseCompatibleStateImageBehavior = False
        Me.lstyvar.View = System.Windows.Forms.View.Details
        '
        'varid
        '
        Me.varid.Text = "varid"
        Me.varid.Width = 0
        '
        'varname
        '
        Me.varname.Text = "Varname"
        Me.varname.Width = 0
        '
        'Variable
        '
        Me.Variable.Text = "变量名"
        Me.Variable.Width = 229
        '
        'type
        '
        Me.type.Text = "Type"
        Me.type.Width = 0
        '
        'dist
        '
        Me.dist.Text = "分布类型"
        Me.dist.Width = 88
        '
        'Link
        '
        Me.Link.Text = "联系函数"
        Me.Link.Width = 126
        '
        'lblyvar
        '
        Me.lblyvar.AutoSize = True
        Me.lblyvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblyvar.Location = New System.Drawing.Point(13, 135)
        Me.lblyvar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblyvar.Name = "lblyvar"
        Me.lblyvar.Size = New System.Drawing.Size(133, 18)
        Me.lblyvar.TabIndex = 476
        Me.lblyvar.Text = "选择结果变量 (Y):  "
        '
        'lblxvar
        '
        Me.lblxvar.AutoSize = True
        Me.lblxvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxvar.Location = New System.Drawing.Point(18, 255)
        Me.lblxvar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblxvar.Name = "lblxvar"
        Me.lblxvar.Size = New System.Drawing.Size(134, 18)
        Me.lblxvar.TabIndex = 477
        Me.lblxvar.Text = "选择危险因素 (X):  "
        '
        'txttitle
        '
        Me.txttitle.BackColor = System.Drawing.SystemColors.Control
        Me.txttitle.Location = New System.Drawing.Point(201, 41)
        Me.txttitle.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txttitle.Name = "txttitle"
        Me.txttitle.Size = New System.Drawing.Size(492, 22)
        Me.txttitle.TabIndex = 474
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = True
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltitle.Location = New System.Drawing.Point(14, 44)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(46, 18)
        Me.lbltitle.TabIndex = 473
        Me.lbltitle.Text = "标题："
        '
        'cbxpopslt
        '
        Me.cbxpopslt.BackColor = System.Drawing.SystemColors.Control
        Me.cbxpopslt.FormattingEnabled = True
        Me.cbxpopslt.Location = New System.Drawing.Point(201, 74)
        Me.cbxpopslt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cbxpopslt.Name = "cbxpopslt"
        Me.cbxpopslt.Size = New System.Drawing.Size(492, 24)
        Me.cbxpopslt.TabIndex = 471
        '
        'lblpopslt
        '
        Me.lblpopslt.AutoSize = True
        Me.lblpopslt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpopslt.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblpopslt.Location = New System.Drawing.Point(14, 77)
        Me.lblpopslt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpopslt.Name = "lblpopslt"
        Me.lblpopslt.Size = New System.Drawing.Size(106, 18)
        Me.lblpopslt.TabIndex = 472
        Me.lblpopslt.Text = "选择分析对象："
        '
        'lblgee
        '
        Me.lblgee.AutoSize = True
        Me.lblgee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgee.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblgee.Location = New System.Drawing.Point(16, 628)
        Me.lblgee.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblgee.Name = "lblgee"
        Me.lblgee.Size = New System.Drawing.Size(196, 18)
        Me.lblgee.TabIndex = 499
        Me.lblgee.Text = "如用GEE or Mixed(GAMM)："
        '
        'cbxgeetype
        '
        Me.cbxgeetype.BackColor = System.Drawing.SystemColors.Control
        Me.cbxgeetype.DropDownWidth = 320
        Me.cbxgeetype.FormattingEnabled = True
        Me.cbxgeetype.Items.AddRange(New Object() {"Independence", "Unstructured", "Exchangeable", "AR1"})
        Me.cbxgeetype.Location = New System.Drawing.Point(173, 686)
        Me.cbxgeetype.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxgeetype.Name = "cbxgeetype"
        Me.cbxgeetype.Size = New System.Drawing.Size(161, 24)
        Me.cbxgeetype.TabIndex = 498
        Me.cbxgeetype.TabStop = False
        '
        'cbxgeesubj
        '
        Me.cbxgeesubj.AllowDrop = True
        Me.cbxgeesubj.DropDownWidth = 320
        Me.cbxgeesubj.FormattingEnabled = True
        Me.cbxgeesubj.Location = New System.Drawing.Point(173, 649)
        Me.cbxgeesubj.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxgeesubj.Name = "cbxgeesubj"
        Me.cbxgeesubj.Size = New System.Drawing.Size(161, 24)
        Me.cbxgeesubj.TabIndex = 496
        Me.cbxgeesubj.TabStop = False
        '
        'lblgeesubj
        '
        Me.lblgeesubj.AutoSize = True
        Me.lblgeesubj.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblgeesubj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgeesubj.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblgeesubj.Location = New System.Drawing.Point(20, 652)
        Me.lblgeesubj.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblgeesubj.Name = "lblgeesubj"
        Me.lblgeesubj.Size = New System.Drawing.Size(100, 20)
        Me.lblgeesubj.TabIndex = 495
        Me.lblgeesubj.Text = "研究对象编号"
        '
        'cbxdec
        '
        Me.cbxdec.BackColor = System.Drawing.SystemColors.Control
        Me.cbxdec.FormattingEnabled = True
        Me.cbxdec.Items.AddRange(New Object() {"0.1", "0.01", "0.001", "0.0001", "1"})
        Me.cbxdec.Location = New System.Drawing.Point(173, 722)
        Me.cbxdec.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxdec.Name = "cbxdec"
        Me.cbxdec.Size = New System.Drawing.Size(161, 24)
        Me.cbxdec.TabIndex = 494
        Me.cbxdec.TabStop = False
        '
        'lbldec
        '
        Me.lbldec.AutoSize = True
        Me.lbldec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbldec.Location = New System.Drawing.Point(18, 726)
        Me.lbldec.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldec.Name = "lbldec"
        Me.lbldec.Size = New System.Drawing.Size(106, 18)
        Me.lbldec.TabIndex = 493
        Me.lbldec.Text = "精确到小数点："
        '
        'cbxbyvar
        '
        Me.cbxbyvar.AllowDrop = True
        Me.cbxbyvar.BackColor = System.Drawing.SystemColors.Window
        Me.cbxbyvar.FormattingEnabled = True
        Me.cbxbyvar.Location = New System.Drawing.Point(366, 480)
        Me.cbxbyvar.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxbyvar.Name = "cbxbyvar"
        Me.cbxbyvar.Size = New System.Drawing.Size(326, 24)
        Me.cbxbyvar.TabIndex = 505
        '
        'cbxcolprn
        '
        Me.cbxcolprn.BackColor = System.Drawing.SystemColors.Control
        Me.cbxcolprn.FormattingEnabled = True
        Me.cbxcolprn.Items.AddRange(New Object() {"β (95%CI) Pvalue / OR (95%CI) P-value", "β  (95%CI) P-value", "β+se * /  OR (95%CI) * ", "N mean+sd(%) β(OR) 95%CI P-value ", "adjust mean (95%CI) * ", "mean + sd", "mean (sd) median Q1-Q3", "mean (sd) median min-max", "n(%) mean +sd", "n(%) mean (sd) median Q1-Q3", "n(%) mean (sd) median min-max", "n(%) mean sd median min Q1 Q3 max"})
        Me.cbxcolprn.Location = New System.Drawing.Point(366, 665)
        Me.cbxcolprn.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxcolprn.Name = "cbxcolprn"
        Me.cbxcolprn.Size = New System.Drawing.Size(326, 24)
        Me.cbxcolprn.TabIndex = 504
        '
        'btnsave
        '
        Me.btnsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.Location = New System.Drawing.Point(460, 780)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(87, 46)
        Me.btnsave.TabIndex = 501
        Me.btnsave.Text = "保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btnrefresh
        '
        Me.btnrefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrefresh.Location = New System.Drawing.Point(366, 780)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(87, 46)
        Me.btnrefresh.TabIndex = 503
        Me.btnrefresh.Text = "刷新"
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'btnrun
        '
        Me.btnrun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrun.Location = New System.Drawing.Point(553, 780)
        Me.btnrun.Margin = New System.Windows.Forms.Padding(4)
        Me.btnrun.Name = "btnrun"
        Me.btnrun.Size = New System.Drawing.Size(140, 46)
        Me.btnrun.TabIndex = 502
        Me.btnrun.Text = "查看结果"
        Me.btnrun.UseVisualStyleBackColor = True
        '
        'lblcolprn
        '
        Me.lblcolprn.AutoSize = True
        Me.lblcolprn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcolprn.Location = New System.Drawing.Point(360, 640)
        Me.lblcolprn.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcolprn.Name = "lblcolprn"
        Me.lblcolprn.Size = New System.Drawing.Size(151, 18)
        Me.lblcolprn.TabIndex = 500
        Me.lblcolprn.Text = "选择输出内容与格式："
        '
        'cbxpar1
        '
        Me.cbxpar1.AllowDrop = True
        Me.cbxpar1.FormattingEnabled = True
        Me.cbxpar1.Location = New System.Drawing.Point(366, 542)
        Me.cbxpar1.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxpar1.Name = "cbxpar1"
        Me.cbxpar1.Size = New System.Drawing.Size(326, 24)
        Me.cbxpar1.TabIndex = 507
        '
        'lblpar1
        '
        Me.lblpar1.AutoSize = True
        Me.lblpar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpar1.Location = New System.Drawing.Point(360, 517)
        Me.lblpar1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpar1.Name = "lblpar1"
        Me.lblpar1.Size = New System.Drawing.Size(76, 18)
        Me.lblpar1.TabIndex = 506
        Me.lblpar1.Text = "选择参数："
        '
        'chkpar1
        '
        Me.chkpar1.AutoSize = True
        Me.chkpar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpar1.Location = New System.Drawing.Point(366, 422)
        Me.chkpar1.Margin = New System.Windows.Forms.Padding(4)
        Me.chkpar1.Name = "chkpar1"
        Me.chkpar1.Size = New System.Drawing.Size(165, 22)
        Me.chkpar1.TabIndex = 508
        Me.chkpar1.Text = "checkbox parameter"
        Me.chkpar1.UseVisualStyleBackColor = True
        '
        'cbxcolvar
        '
        Me.cbxcolvar.AllowDrop = True
        Me.cbxcolvar.FormattingEnabled = True
        Me.cbxcolvar.Location = New System.Drawing.Point(366, 722)
        Me.cbxcolvar.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxcolvar.Name = "cbxcolvar"
        Me.cbxcolvar.Size = New System.Drawing.Size(326, 24)
        Me.cbxcolvar.TabIndex = 509
        '
        'lblcolvar
        '
        Me.lblcolvar.AutoSize = True
        Me.lblcolvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcolvar.Location = New System.Drawing.Point(360, 702)
        Me.lblcolvar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcolvar.Name = "lblcolvar"
        Me.lblcolvar.Size = New System.Drawing.Size(76, 18)
        Me.lblcolvar.TabIndex = 510
        Me.lblcolvar.Text = "选择变量："
        '
        'cbxpar3
        '
        Me.cbxpar3.AllowDrop = True
        Me.cbxpar3.FormattingEnabled = True
        Me.cbxpar3.Items.AddRange(New Object() {"1:  Automatic ", "2:   G-Y-M (Group - Outcome - Model)", "3:   G-Y-X  (Group - Outcome - Exposure)", "4:   G-M-Y (Group - Model - Outcome)", "5:   G-M-X (Group - Outcome - Exposure)", "6:   G-X-Y (Group - Exposure - Outcome)", "7:   G-X-M (Group - Outcome - Model)", "8:   Y-G-M (Outcome - Group - Model)", "9:   Y-G-X  (Outcome - Group - Exposure)", "10: Y-M-G (Outcome - Model - Group)", "11: Y-M-X (Outcome - Model - Exposure)", "12: Y-X-G (Outcome - Exposure - Groupl)", "13: Y-X-M (Outcome - Exposure - Model)", "14: M-G-Y (Model - Group - Outcome)", "15: M-G-X (Model - Group - Exposure)", "16: M-Y-G (Model - Outcome - Group)", "17: M-Y-X (Model - Outcome - Exposure)", "18: M-X-G (Model - Exposure - Group)", "19: M-X-Y (Model - Exposure - Outcome)", "20: X-G-Y (Exposure - Group - Outcome)", "21: X-G-M (Exposure - Group - Model)", "22: X-Y-G (Exposure - Outcome - Group)", "23: X-Y-M (Exposure - Outcome - Model)", "24: X-M-G (Exposure - Model - Group)", "25: X-M-Y (Exposure - Model - Outcome)", "", ""})
        Me.cbxpar3.Location = New System.Drawing.Point(23, 780)
        Me.cbxpar3.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxpar3.Name = "cbxpar3"
        Me.cbxpar3.Size = New System.Drawing.Size(326, 24)
        Me.cbxpar3.TabIndex = 516
        '
        'lblpar3
        '
        Me.lblpar3.AutoSize = True
        Me.lblpar3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpar3.Location = New System.Drawing.Point(16, 756)
        Me.lblpar3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpar3.Name = "lblpar3"
        Me.lblpar3.Size = New System.Drawing.Size(124, 18)
        Me.lblpar3.TabIndex = 515
        Me.lblpar3.Text = "Select parameter:"
        '
        'lstsvar
        '
        Me.lstsvar.AllowDrop = True
        Me.lstsvar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader13})
        Me.lstsvar.FullRowSelect = True
        Me.lstsvar.HideSelection = False
        Me.lstsvar.Location = New System.Drawing.Point(21, 422)
        Me.lstsvar.Margin = New System.Windows.Forms.Padding(4)
        Me.lstsvar.Name = "lstsvar"
        Me.lstsvar.Size = New System.Drawing.Size(328, 48)
        Me.lstsvar.TabIndex = 518
        Me.lstsvar.TabStop = False
        Me.lstsvar.UseCompatibleStateImageBehavior = False
        Me.lstsvar.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "varid"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Varname"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "变量"
        Me.ColumnHeader10.Width = 222
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "type"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "自由度"
        Me.ColumnHeader13.Width = 99
        '
        'lblsvar
        '
        Me.lblsvar.AutoSize = True
        Me.lblsvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsvar.Location = New System.Drawing.Point(21, 403)
        Me.lblsvar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblsvar.Name = "lblsvar"
        Me.lblsvar.Size = New System.Drawing.Size(151, 18)
        Me.lblsvar.TabIndex = 517
        Me.lblsvar.Text = "选择曲线拟合自变量："
        '
        'lblnotes
        '
        Me.lblnotes.AutoSize = True
        Me.lblnotes.Location = New System.Drawing.Point(20, 846)
        Me.lblnotes.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblnotes.Name = "lblnotes"
        Me.lblnotes.Size = New System.Drawing.Size(52, 17)
        Me.lblnotes.TabIndex = 522
        Me.lblnotes.Text = "* notes"
        '
        'chksvydesign
        '
        Me.chksvydesign.AutoSize = True
        Me.chksvydesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksvydesign.ForeColor = System.Drawing.SystemColors.GrayText
        Me.chksvydesign.Location = New System.Drawing.Point(201, 110)
        Me.chksvydesign.Margin = New System.Windows.Forms.Padding(4)
        Me.chksvydesign.Name = "chksvydesign"
        Me.chksvydesign.Size = New System.Drawing.Size(122, 22)
        Me.chksvydesign.TabIndex = 523
        Me.chksvydesign.Text = "Survey design"
        Me.chksvydesign.UseVisualStyleBackColor = True
        '
        'lblped
        '
        Me.lblped.AutoSize = True
        Me.lblped.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblped.Location = New System.Drawing.Point(21, 206)
        Me.lblped.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblped.Name = "lblped"
        Me.lblped.Size = New System.Drawing.Size(338, 17)
        Me.lblped.TabIndex = 526
        Me.lblped.Text = "如果基因型数据来自 .ped 或 .txt 文件，输入该文件名："
        Me.lblped.Visible = False
        '
        'txtped
        '
        Me.txtped.BackColor = System.Drawing.SystemColors.Control
        Me.txtped.Location = New System.Drawing.Point(21, 227)
        Me.txtped.Name = "txtped"
        Me.txtped.Size = New System.Drawing.Size(579, 22)
        Me.txtped.TabIndex = 525
        Me.txtped.Visible = False
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(611, 223)
        Me.btnbrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(82, 28)
        Me.btnbrowse.TabIndex = 524
        Me.btnbrowse.Text = "浏览"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'lblgeetype
        '
        Me.lblgeetype.AllowDrop = True
        Me.lblgeetype.FormattingEnabled = True
        Me.lblgeetype.Items.AddRange(New Object() {"GEE type", "Mixed Setting"})
        Me.lblgeetype.Location = New System.Drawing.Point(21, 686)
        Me.lblgeetype.Margin = New System.Windows.Forms.Padding(4)
        Me.lblgeetype.Name = "lblgeetype"
        Me.lblgeetype.Size = New System.Drawing.Size(129, 24)
        Me.lblgeetype.TabIndex = 529
        Me.lblgeetype.Text = "GEE type"
        Me.lblgeetype.Visible = False
        '
        'optcbxlist
        '
        Me.optcbxlist.FormattingEnabled = True
        Me.optcbxlist.Location = New System.Drawing.Point(21, 497)
        Me.optcbxlist.Margin = New System.Windows.Forms.Padding(4)
        Me.optcbxlist.Name = "optcbxlist"
        Me.optcbxlist.Size = New System.Drawing.Size(326, 123)
        Me.optcbxlist.TabIndex = 531
        '
        'lblcbxlist
        '
        Me.lblcbxlist.AutoSize = True
        Me.lblcbxlist.Location = New System.Drawing.Point(20, 476)
        Me.lblcbxlist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcbxlist.Name = "lblcbxlist"
        Me.lblcbxlist.Size = New System.Drawing.Size(64, 17)
        Me.lblcbxlist.TabIndex = 530
        Me.lblcbxlist.Text = "选择选项"
        '
        'lblweight
        '
        Me.lblweight.AutoSize = True
        Me.lblweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweight.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblweight.Location = New System.Drawing.Point(432, 111)
        Me.lblweight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(38, 18)
        Me.lblweight.TabIndex = 533
        Me.lblweight.Text = "权重:"
        '
        'cbxweight
        '
        Me.cbxweight.AllowDrop = True
        Me.cbxweight.BackColor = System.Drawing.SystemColors.Control
        Me.cbxweight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbxweight.FormattingEnabled = True
        Me.cbxweight.Location = New System.Drawing.Point(493, 108)
        Me.cbxweight.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxweight.Name = "cbxweight"
        Me.cbxweight.Size = New System.Drawing.Size(200, 24)
        Me.cbxweight.TabIndex = 532
        '
        'lblnote2
        '
        Me.lblnote2.AutoSize = True
        Me.lblnote2.Location = New System.Drawing.Point(21, 880)
        Me.lblnote2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblnote2.Name = "lblnote2"
        Me.lblnote2.Size = New System.Drawing.Size(53, 17)
        Me.lblnote2.TabIndex = 534
        Me.lblnote2.Text = "* note2"
        '
        'winput
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(765, 920)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblnote2)
        Me.Controls.Add(Me.lblweight)
        Me.Controls.Add(Me.cbxweight)
        Me.Controls.Add(Me.optcbxlist)
        Me.Controls.Add(Me.lblcbxlist)
        Me.Controls.Add(Me.lblgeetype)
        Me.Controls.Add(Me.lblped)
        Me.Controls.Add(Me.txtped)
        Me.Controls.Add(Me.btnbrowse)
        Me.Controls.Add(Me.chksvydesign)
        Me.Controls.Add(Me.lblnotes)
        Me.Controls.Add(Me.lstsvar)
        Me.Controls.Add(Me.lblsvar)
        Me.Controls.Add(Me.cbxpar3)
        Me.Controls.Add(Me.lblpar3)
        Me.Controls.Add(Me.lblcolvar)
        Me.Controls.Add(Me.cbxcolvar)
        Me.Controls.Add(Me.chkpar1)
        Me.Controls.Add(Me.cbxpar1)
        Me.Controls.Add(Me.lblpar1)
        Me.Controls.Add(Me.cbxbyvar)
        Me.Controls.Add(Me.cbxcolprn)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnrefresh)
        Me.Controls.Add(Me.btnrun)
        Me.Controls.Add(Me.lblcolprn)
        Me.Controls.Add(Me.lblgee)
        Me.Controls.Add(Me.cbxgeetype)
        Me.Controls.Add(Me.cbxgeesubj)
        Me.Controls.Add(Me.lblgeesubj)
        Me.Controls.Add(Me.cbxdec)
        Me.Controls.Add(Me.lbldec)
        Me.Controls.Add(Me.lblstop)
        Me.Controls.Add(Me.cbxstop)
        Me.Controls.Add(Me.lblstart)
        Me.Controls.Add(Me.cbxstart)
        Me.Controls.Add(Me.lbltimevar)
        Me.Controls.Add(Me.cbxtimevar)
        Me.Controls.Add(Me.chkcox)
        Me.Controls.Add(Me.lbltable)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.lblbyvar)
        Me.Controls.Add(Me.cbxpar2)
        Me.Controls.Add(Me.lblpar2)
        Me.Controls.Add(Me.lstcovf)
        Me.Controls.Add(Me.lblcovf)
        Me.Controls.Add(Me.lstxvar)
        Me.Controls.Add(Me.lstyvar)
        Me.Controls.Add(Me.lblyvar)
        Me.Controls.Add(Me.lblxvar)
        Me.Controls.Add(Me.txttitle)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.cbxpopslt)
        Me.Controls.Add(Me.lblpopslt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "winput"
        Me.ShowIcon = False
        Me.Text = "w_input"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
