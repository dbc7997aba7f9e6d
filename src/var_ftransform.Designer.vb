<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class var_ftransform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(var_ftransform))
        Me.lblnewname = New System.Windows.Forms.Label()
        Me.lbloldname = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chklog = New System.Windows.Forms.CheckBox()
        Me.chklog10 = New System.Windows.Forms.CheckBox()
        Me.chkexp = New System.Windows.Forms.CheckBox()
        Me.chkexp10 = New System.Windows.Forms.CheckBox()
        Me.chksqrt = New System.Windows.Forms.CheckBox()
        Me.chkinv = New System.Windows.Forms.CheckBox()
        Me.chkfloor = New System.Windows.Forms.CheckBox()
        Me.chkround = New System.Windows.Forms.CheckBox()
        Me.cbxround = New System.Windows.Forms.ComboBox()
        Me.chkx2 = New System.Windows.Forms.CheckBox()
        Me.chkceiling = New System.Windows.Forms.CheckBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.chkabs = New System.Windows.Forms.CheckBox()
        Me.chkexp2 = New System.Windows.Forms.CheckBox()
        Me.chklog2 = New System.Windows.Forms.CheckBox()
        Me.chk2str = New System.Windows.Forms.CheckBox()
        Me.txtstrl = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtstrc = New System.Windows.Forms.TextBox()
        Me.chk2num = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkreplace = New System.Windows.Forms.CheckBox()
        Me.chknum2date = New System.Windows.Forms.CheckBox()
        Me.txtorigin = New System.Windows.Forms.TextBox()
        Me.chkuniqueNum = New System.Windows.Forms.CheckBox()
        Me.chkrescale = New System.Windows.Forms.CheckBox()
        Me.txtrescale1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtrescale0 = New System.Windows.Forms.TextBox()
        Me.chk2percentile = New System.Windows.Forms.CheckBox()
        Me.txtID1 = New System.Windows.Forms.TextBox()
        Me.chkrepeats = New System.Windows.Forms.CheckBox()
        Me.sufstr = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt2find = New System.Windows.Forms.TextBox()
        Me.chkfindStr = New System.Windows.Forms.CheckBox()
        Me.chkbcpower = New System.Windows.Forms.CheckBox()
        Me.panl0 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtzstratum = New System.Windows.Forms.TextBox()
        Me.lblzstratum = New System.Windows.Forms.Label()
        Me.chkzscore = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtzsmean = New System.Windows.Forms.TextBox()
        Me.txtzssd = New System.Windows.Forms.TextBox()
        Me.txtzsref = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtzsbyvar = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panl1 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt4blank = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.prestr = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtformula = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtorigin2 = New System.Windows.Forms.TextBox()
        Me.chkdate2num = New System.Windows.Forms.CheckBox()
        Me.chkdate2ymd = New System.Windows.Forms.CheckBox()
        Me.cbxdatefmt = New System.Windows.Forms.ComboBox()
        Me.lstStr2 = New System.Windows.Forms.TextBox()
        Me.lstStr1 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.chksumby = New System.Windows.Forms.CheckBox()
        Me.txtID2 = New System.Windows.Forms.TextBox()
        Me.panl0.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panl1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblnewname
        '
        Me.lblnewname.AutoSize = True
        Me.lblnewname.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblnewname.Location = New System.Drawing.Point(583, 58)
        Me.lblnewname.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblnewname.Name = "lblnewname"
        Me.lblnewname.Size = New System.Drawing.Size(137, 25)
        Me.lblnewname.TabIndex = 10
        Me.lblnewname.Text = "New var name"
        '
        'lbloldname
        '
        Me.lbloldname.AutoSize = True
        Me.lbloldname.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbloldname.Location = New System.Drawing.Point(22, 58)
        Me.lbloldname.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbloldname.Name = "lbloldname"
        Me.lbloldname.Size = New System.Drawing.Size(100, 25)
        Me.lbloldname.TabIndex = 9
        Me.lbloldname.Text = "Var Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 25)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "原变量名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(583, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 25)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "新变量名"
        '
        'chklog
        '
        Me.chklog.AutoSize = True
        Me.chklog.Location = New System.Drawing.Point(19, 22)
        Me.chklog.Margin = New System.Windows.Forms.Padding(6)
        Me.chklog.Name = "chklog"
        Me.chklog.Size = New System.Drawing.Size(53, 29)
        Me.chklog.TabIndex = 13
        Me.chklog.Text = "ln"
        Me.chklog.UseVisualStyleBackColor = True
        '
        'chklog10
        '
        Me.chklog10.AutoSize = True
        Me.chklog10.Location = New System.Drawing.Point(315, 22)
        Me.chklog10.Margin = New System.Windows.Forms.Padding(6)
        Me.chklog10.Name = "chklog10"
        Me.chklog10.Size = New System.Drawing.Size(86, 29)
        Me.chklog10.TabIndex = 15
        Me.chklog10.Text = "log10"
        Me.chklog10.UseVisualStyleBackColor = True
        '
        'chkexp
        '
        Me.chkexp.AutoSize = True
        Me.chkexp.Location = New System.Drawing.Point(19, 68)
        Me.chkexp.Margin = New System.Windows.Forms.Padding(6)
        Me.chkexp.Name = "chkexp"
        Me.chkexp.Size = New System.Drawing.Size(66, 29)
        Me.chkexp.TabIndex = 16
        Me.chkexp.Text = "e^x"
        Me.chkexp.UseVisualStyleBackColor = True
        '
        'chkexp10
        '
        Me.chkexp10.AutoSize = True
        Me.chkexp10.Location = New System.Drawing.Point(315, 68)
        Me.chkexp10.Margin = New System.Windows.Forms.Padding(6)
        Me.chkexp10.Name = "chkexp10"
        Me.chkexp10.Size = New System.Drawing.Size(77, 29)
        Me.chkexp10.TabIndex = 17
        Me.chkexp10.Text = "10^x"
        Me.chkexp10.UseVisualStyleBackColor = True
        '
        'chksqrt
        '
        Me.chksqrt.AutoSize = True
        Me.chksqrt.Location = New System.Drawing.Point(158, 111)
        Me.chksqrt.Margin = New System.Windows.Forms.Padding(6)
        Me.chksqrt.Name = "chksqrt"
        Me.chksqrt.Size = New System.Drawing.Size(98, 29)
        Me.chksqrt.TabIndex = 18
        Me.chksqrt.Text = "平方根"
        Me.chksqrt.UseVisualStyleBackColor = True
        '
        'chkinv
        '
        Me.chkinv.AutoSize = True
        Me.chkinv.Location = New System.Drawing.Point(19, 111)
        Me.chkinv.Margin = New System.Windows.Forms.Padding(6)
        Me.chkinv.Name = "chkinv"
        Me.chkinv.Size = New System.Drawing.Size(65, 29)
        Me.chkinv.TabIndex = 19
        Me.chkinv.Text = "1/x"
        Me.chkinv.UseVisualStyleBackColor = True
        '
        'chkfloor
        '
        Me.chkfloor.AutoSize = True
        Me.chkfloor.Location = New System.Drawing.Point(19, 154)
        Me.chkfloor.Margin = New System.Windows.Forms.Padding(6)
        Me.chkfloor.Name = "chkfloor"
        Me.chkfloor.Size = New System.Drawing.Size(168, 29)
        Me.chkfloor.TabIndex = 20
        Me.chkfloor.Text = "取底 (3.45 = 3)"
        Me.chkfloor.UseVisualStyleBackColor = True
        '
        'chkround
        '
        Me.chkround.AutoSize = True
        Me.chkround.Location = New System.Drawing.Point(19, 202)
        Me.chkround.Margin = New System.Windows.Forms.Padding(6)
        Me.chkround.Name = "chkround"
        Me.chkround.Size = New System.Drawing.Size(198, 29)
        Me.chkround.TabIndex = 21
        Me.chkround.Text = "近似到小数点位数"
        Me.chkround.UseVisualStyleBackColor = True
        '
        'cbxround
        '
        Me.cbxround.FormattingEnabled = True
        Me.cbxround.Items.AddRange(New Object() {"1", "0.1", "0.01", "0.001", "0.0001"})
        Me.cbxround.Location = New System.Drawing.Point(315, 198)
        Me.cbxround.Margin = New System.Windows.Forms.Padding(6)
        Me.cbxround.Name = "cbxround"
        Me.cbxround.Size = New System.Drawing.Size(223, 32)
        Me.cbxround.TabIndex = 22
        '
        'chkx2
        '
        Me.chkx2.AutoSize = True
        Me.chkx2.Location = New System.Drawing.Point(315, 111)
        Me.chkx2.Margin = New System.Windows.Forms.Padding(6)
        Me.chkx2.Name = "chkx2"
        Me.chkx2.Size = New System.Drawing.Size(125, 29)
        Me.chkx2.TabIndex = 23
        Me.chkx2.Text = "平方 (x^2)"
        Me.chkx2.UseVisualStyleBackColor = True
        '
        'chkceiling
        '
        Me.chkceiling.AutoSize = True
        Me.chkceiling.Location = New System.Drawing.Point(315, 154)
        Me.chkceiling.Margin = New System.Windows.Forms.Padding(6)
        Me.chkceiling.Name = "chkceiling"
        Me.chkceiling.Size = New System.Drawing.Size(168, 29)
        Me.chkceiling.TabIndex = 30
        Me.chkceiling.Text = "取顶 (3.45 = 4)"
        Me.chkceiling.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(1313, 994)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(6)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(111, 75)
        Me.btncancel.TabIndex = 31
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(1085, 994)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(6)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(217, 76)
        Me.btnsave.TabIndex = 32
        Me.btnsave.Text = "保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'chkabs
        '
        Me.chkabs.AutoSize = True
        Me.chkabs.Location = New System.Drawing.Point(21, 246)
        Me.chkabs.Margin = New System.Windows.Forms.Padding(6)
        Me.chkabs.Name = "chkabs"
        Me.chkabs.Size = New System.Drawing.Size(98, 29)
        Me.chkabs.TabIndex = 33
        Me.chkabs.Text = "绝对值"
        Me.chkabs.UseVisualStyleBackColor = True
        '
        'chkexp2
        '
        Me.chkexp2.AutoSize = True
        Me.chkexp2.Location = New System.Drawing.Point(158, 68)
        Me.chkexp2.Margin = New System.Windows.Forms.Padding(6)
        Me.chkexp2.Name = "chkexp2"
        Me.chkexp2.Size = New System.Drawing.Size(66, 29)
        Me.chkexp2.TabIndex = 35
        Me.chkexp2.Text = "2^x"
        Me.chkexp2.UseVisualStyleBackColor = True
        '
        'chklog2
        '
        Me.chklog2.AutoSize = True
        Me.chklog2.Location = New System.Drawing.Point(158, 22)
        Me.chklog2.Margin = New System.Windows.Forms.Padding(6)
        Me.chklog2.Name = "chklog2"
        Me.chklog2.Size = New System.Drawing.Size(75, 29)
        Me.chklog2.TabIndex = 34
        Me.chklog2.Text = "log2"
        Me.chklog2.UseVisualStyleBackColor = True
        '
        'chk2str
        '
        Me.chk2str.AutoSize = True
        Me.chk2str.Location = New System.Drawing.Point(19, 434)
        Me.chk2str.Margin = New System.Windows.Forms.Padding(6)
        Me.chk2str.Name = "chk2str"
        Me.chk2str.Size = New System.Drawing.Size(188, 29)
        Me.chk2str.TabIndex = 36
        Me.chk2str.Text = "数值到字符, 长度"
        Me.chk2str.UseVisualStyleBackColor = True
        '
        'txtstrl
        '
        Me.txtstrl.Location = New System.Drawing.Point(232, 434)
        Me.txtstrl.Margin = New System.Windows.Forms.Padding(6)
        Me.txtstrl.Name = "txtstrl"
        Me.txtstrl.Size = New System.Drawing.Size(48, 29)
        Me.txtstrl.TabIndex = 37
        Me.txtstrl.Text = "6"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(300, 436)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 25)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "前缀："
        '
        'txtstrc
        '
        Me.txtstrc.Location = New System.Drawing.Point(396, 430)
        Me.txtstrc.Margin = New System.Windows.Forms.Padding(6)
        Me.txtstrc.Name = "txtstrc"
        Me.txtstrc.Size = New System.Drawing.Size(140, 29)
        Me.txtstrc.TabIndex = 39
        Me.txtstrc.Text = "0"
        '
        'chk2num
        '
        Me.chk2num.AutoSize = True
        Me.chk2num.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk2num.Location = New System.Drawing.Point(23, 698)
        Me.chk2num.Margin = New System.Windows.Forms.Padding(6)
        Me.chk2num.Name = "chk2num"
        Me.chk2num.Size = New System.Drawing.Size(291, 29)
        Me.chk2num.TabIndex = 40
        Me.chk2num.Text = "清除非数字字符，转换成数字"
        Me.chk2num.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(403, 74)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 25)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "替换为："
        '
        'chkreplace
        '
        Me.chkreplace.AutoSize = True
        Me.chkreplace.Location = New System.Drawing.Point(23, 20)
        Me.chkreplace.Margin = New System.Windows.Forms.Padding(6)
        Me.chkreplace.Name = "chkreplace"
        Me.chkreplace.Size = New System.Drawing.Size(58, 29)
        Me.chkreplace.TabIndex = 41
        Me.chkreplace.Text = "将"
        Me.chkreplace.UseVisualStyleBackColor = True
        '
        'chknum2date
        '
        Me.chknum2date.AutoSize = True
        Me.chknum2date.Location = New System.Drawing.Point(19, 486)
        Me.chknum2date.Margin = New System.Windows.Forms.Padding(6)
        Me.chknum2date.Name = "chknum2date"
        Me.chknum2date.Size = New System.Drawing.Size(344, 29)
        Me.chknum2date.TabIndex = 50
        Me.chknum2date.Text = "数值到日期(eg: 1999-1-12), origin: "
        Me.chknum2date.UseVisualStyleBackColor = True
        '
        'txtorigin
        '
        Me.txtorigin.Location = New System.Drawing.Point(396, 483)
        Me.txtorigin.Margin = New System.Windows.Forms.Padding(6)
        Me.txtorigin.Name = "txtorigin"
        Me.txtorigin.Size = New System.Drawing.Size(140, 29)
        Me.txtorigin.TabIndex = 51
        Me.txtorigin.Text = "1899-12-30"
        '
        'chkuniqueNum
        '
        Me.chkuniqueNum.AutoSize = True
        Me.chkuniqueNum.Location = New System.Drawing.Point(611, 891)
        Me.chkuniqueNum.Margin = New System.Windows.Forms.Padding(6)
        Me.chkuniqueNum.Name = "chkuniqueNum"
        Me.chkuniqueNum.Size = New System.Drawing.Size(301, 29)
        Me.chkuniqueNum.TabIndex = 52
        Me.chkuniqueNum.Text = "编唯一序列号，可选分层变量："
        Me.chkuniqueNum.UseVisualStyleBackColor = True
        '
        'chkrescale
        '
        Me.chkrescale.AutoSize = True
        Me.chkrescale.Location = New System.Drawing.Point(21, 376)
        Me.chkrescale.Margin = New System.Windows.Forms.Padding(6)
        Me.chkrescale.Name = "chkrescale"
        Me.chkrescale.Size = New System.Drawing.Size(158, 29)
        Me.chkrescale.TabIndex = 53
        Me.chkrescale.Text = "按比例转换到"
        Me.chkrescale.UseVisualStyleBackColor = True
        '
        'txtrescale1
        '
        Me.txtrescale1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrescale1.Location = New System.Drawing.Point(397, 369)
        Me.txtrescale1.Margin = New System.Windows.Forms.Padding(6)
        Me.txtrescale1.Name = "txtrescale1"
        Me.txtrescale1.Size = New System.Drawing.Size(140, 33)
        Me.txtrescale1.TabIndex = 56
        Me.txtrescale1.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(301, 376)
        Me.Label7.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 25)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "到"
        '
        'txtrescale0
        '
        Me.txtrescale0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrescale0.Location = New System.Drawing.Point(234, 369)
        Me.txtrescale0.Margin = New System.Windows.Forms.Padding(6)
        Me.txtrescale0.Name = "txtrescale0"
        Me.txtrescale0.Size = New System.Drawing.Size(48, 33)
        Me.txtrescale0.TabIndex = 54
        Me.txtrescale0.Text = "0"
        '
        'chk2percentile
        '
        Me.chk2percentile.AutoSize = True
        Me.chk2percentile.Location = New System.Drawing.Point(21, 333)
        Me.chk2percentile.Margin = New System.Windows.Forms.Padding(6)
        Me.chk2percentile.Name = "chk2percentile"
        Me.chk2percentile.Size = New System.Drawing.Size(221, 29)
        Me.chk2percentile.TabIndex = 58
        Me.chk2percentile.Text = "转换成百分位数(0-1)"
        Me.chk2percentile.UseVisualStyleBackColor = True
        '
        'txtID1
        '
        Me.txtID1.Location = New System.Drawing.Point(996, 888)
        Me.txtID1.Margin = New System.Windows.Forms.Padding(6)
        Me.txtID1.Name = "txtID1"
        Me.txtID1.Size = New System.Drawing.Size(203, 29)
        Me.txtID1.TabIndex = 59
        '
        'chkrepeats
        '
        Me.chkrepeats.AutoSize = True
        Me.chkrepeats.Location = New System.Drawing.Point(611, 992)
        Me.chkrepeats.Margin = New System.Windows.Forms.Padding(6)
        Me.chkrepeats.Name = "chkrepeats"
        Me.chkrepeats.Size = New System.Drawing.Size(178, 29)
        Me.chkrepeats.TabIndex = 62
        Me.chkrepeats.Text = "变量取值重复数"
        Me.chkrepeats.UseVisualStyleBackColor = True
        '
        'sufstr
        '
        Me.sufstr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sufstr.Location = New System.Drawing.Point(620, 72)
        Me.sufstr.Margin = New System.Windows.Forms.Padding(6)
        Me.sufstr.Name = "sufstr"
        Me.sufstr.Size = New System.Drawing.Size(168, 33)
        Me.sufstr.TabIndex = 75
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(653, 40)
        Me.Label10.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 25)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "后字符"
        '
        'txt2find
        '
        Me.txt2find.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt2find.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2find.Location = New System.Drawing.Point(264, 75)
        Me.txt2find.Margin = New System.Windows.Forms.Padding(6)
        Me.txt2find.Name = "txt2find"
        Me.txt2find.Size = New System.Drawing.Size(343, 31)
        Me.txt2find.TabIndex = 73
        '
        'chkfindStr
        '
        Me.chkfindStr.AutoSize = True
        Me.chkfindStr.Location = New System.Drawing.Point(19, 33)
        Me.chkfindStr.Margin = New System.Windows.Forms.Padding(6)
        Me.chkfindStr.Name = "chkfindStr"
        Me.chkfindStr.Size = New System.Drawing.Size(78, 29)
        Me.chkfindStr.TabIndex = 72
        Me.chkfindStr.Text = "搜寻"
        Me.chkfindStr.UseVisualStyleBackColor = True
        '
        'chkbcpower
        '
        Me.chkbcpower.AutoSize = True
        Me.chkbcpower.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbcpower.Location = New System.Drawing.Point(21, 290)
        Me.chkbcpower.Margin = New System.Windows.Forms.Padding(6)
        Me.chkbcpower.Name = "chkbcpower"
        Me.chkbcpower.Size = New System.Drawing.Size(190, 28)
        Me.chkbcpower.TabIndex = 76
        Me.chkbcpower.Text = "Box-Cox 正态转换"
        Me.chkbcpower.UseVisualStyleBackColor = True
        '
        'panl0
        '
        Me.panl0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panl0.Controls.Add(Me.GroupBox3)
        Me.panl0.Controls.Add(Me.chklog)
        Me.panl0.Controls.Add(Me.chklog10)
        Me.panl0.Controls.Add(Me.chkexp)
        Me.panl0.Controls.Add(Me.chkbcpower)
        Me.panl0.Controls.Add(Me.chkexp10)
        Me.panl0.Controls.Add(Me.chksqrt)
        Me.panl0.Controls.Add(Me.chknum2date)
        Me.panl0.Controls.Add(Me.txtorigin)
        Me.panl0.Controls.Add(Me.chkinv)
        Me.panl0.Controls.Add(Me.chkfloor)
        Me.panl0.Controls.Add(Me.txtstrc)
        Me.panl0.Controls.Add(Me.chkround)
        Me.panl0.Controls.Add(Me.Label4)
        Me.panl0.Controls.Add(Me.cbxround)
        Me.panl0.Controls.Add(Me.txtstrl)
        Me.panl0.Controls.Add(Me.chkx2)
        Me.panl0.Controls.Add(Me.chk2str)
        Me.panl0.Controls.Add(Me.chkceiling)
        Me.panl0.Controls.Add(Me.chkabs)
        Me.panl0.Controls.Add(Me.chklog2)
        Me.panl0.Controls.Add(Me.chkrescale)
        Me.panl0.Controls.Add(Me.txtrescale0)
        Me.panl0.Controls.Add(Me.chkexp2)
        Me.panl0.Controls.Add(Me.chk2percentile)
        Me.panl0.Controls.Add(Me.Label7)
        Me.panl0.Controls.Add(Me.txtrescale1)
        Me.panl0.Location = New System.Drawing.Point(16, 110)
        Me.panl0.Margin = New System.Windows.Forms.Padding(4)
        Me.panl0.Name = "panl0"
        Me.panl0.Size = New System.Drawing.Size(562, 911)
        Me.panl0.TabIndex = 82
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtzstratum)
        Me.GroupBox3.Controls.Add(Me.lblzstratum)
        Me.GroupBox3.Controls.Add(Me.chkzscore)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtzsmean)
        Me.GroupBox3.Controls.Add(Me.txtzssd)
        Me.GroupBox3.Controls.Add(Me.txtzsref)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtzsbyvar)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(7, 528)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(547, 363)
        Me.GroupBox3.TabIndex = 487
        Me.GroupBox3.TabStop = False
        '
        'txtzstratum
        '
        Me.txtzstratum.Enabled = False
        Me.txtzstratum.Location = New System.Drawing.Point(125, 122)
        Me.txtzstratum.Margin = New System.Windows.Forms.Padding(6)
        Me.txtzstratum.Name = "txtzstratum"
        Me.txtzstratum.Size = New System.Drawing.Size(406, 29)
        Me.txtzstratum.TabIndex = 99
        '
        'lblzstratum
        '
        Me.lblzstratum.AutoSize = True
        Me.lblzstratum.Enabled = False
        Me.lblzstratum.Location = New System.Drawing.Point(29, 124)
        Me.lblzstratum.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblzstratum.Name = "lblzstratum"
        Me.lblzstratum.Size = New System.Drawing.Size(80, 25)
        Me.lblzstratum.TabIndex = 100
        Me.lblzstratum.Text = "Stratum"
        '
        'chkzscore
        '
        Me.chkzscore.AutoSize = True
        Me.chkzscore.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkzscore.Location = New System.Drawing.Point(12, 27)
        Me.chkzscore.Margin = New System.Windows.Forms.Padding(6)
        Me.chkzscore.Name = "chkzscore"
        Me.chkzscore.Size = New System.Drawing.Size(108, 28)
        Me.chkzscore.TabIndex = 88
        Me.chkzscore.Text = "Z-score"
        Me.chkzscore.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 82)
        Me.Label11.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(356, 25)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "如使用外部标准人群(分层用逗号分隔)："
        '
        'txtzsmean
        '
        Me.txtzsmean.Location = New System.Drawing.Point(125, 166)
        Me.txtzsmean.Margin = New System.Windows.Forms.Padding(6)
        Me.txtzsmean.Name = "txtzsmean"
        Me.txtzsmean.Size = New System.Drawing.Size(406, 29)
        Me.txtzsmean.TabIndex = 89
        '
        'txtzssd
        '
        Me.txtzssd.Location = New System.Drawing.Point(124, 212)
        Me.txtzssd.Margin = New System.Windows.Forms.Padding(6)
        Me.txtzssd.Name = "txtzssd"
        Me.txtzssd.Size = New System.Drawing.Size(407, 29)
        Me.txtzssd.TabIndex = 93
        '
        'txtzsref
        '
        Me.txtzsref.Location = New System.Drawing.Point(223, 309)
        Me.txtzsref.Margin = New System.Windows.Forms.Padding(6)
        Me.txtzsref.Name = "txtzsref"
        Me.txtzsref.Size = New System.Drawing.Size(306, 29)
        Me.txtzsref.TabIndex = 96
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 170)
        Me.Label12.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 25)
        Me.Label12.TabIndex = 91
        Me.Label12.Text = "Mean"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(30, 309)
        Me.Label15.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(138, 25)
        Me.Label15.TabIndex = 95
        Me.Label15.Text = "定义参照人群:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 273)
        Me.Label14.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(319, 25)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "如使用内部参照人群（如 POP = 1)："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(30, 212)
        Me.Label13.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 25)
        Me.Label13.TabIndex = 92
        Me.Label13.Text = "Std"
        '
        'txtzsbyvar
        '
        Me.txtzsbyvar.Location = New System.Drawing.Point(345, 26)
        Me.txtzsbyvar.Margin = New System.Windows.Forms.Padding(6)
        Me.txtzsbyvar.Name = "txtzsbyvar"
        Me.txtzsbyvar.Size = New System.Drawing.Size(184, 29)
        Me.txtzsbyvar.TabIndex = 98
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(219, 28)
        Me.Label16.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 25)
        Me.Label16.TabIndex = 97
        Me.Label16.Text = "分层变量:"
        '
        'Panl1
        '
        Me.Panl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panl1.Controls.Add(Me.GroupBox2)
        Me.Panl1.Controls.Add(Me.GroupBox1)
        Me.Panl1.Controls.Add(Me.lstStr2)
        Me.Panl1.Controls.Add(Me.lstStr1)
        Me.Panl1.Controls.Add(Me.Label18)
        Me.Panl1.Controls.Add(Me.chk2num)
        Me.Panl1.Controls.Add(Me.Label17)
        Me.Panl1.Controls.Add(Me.chkreplace)
        Me.Panl1.Controls.Add(Me.Label5)
        Me.Panl1.Location = New System.Drawing.Point(587, 110)
        Me.Panl1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panl1.Name = "Panl1"
        Me.Panl1.Size = New System.Drawing.Size(835, 760)
        Me.Panl1.TabIndex = 83
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkfindStr)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txt2find)
        Me.GroupBox2.Controls.Add(Me.txt4blank)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.sufstr)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.prestr)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 270)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(825, 180)
        Me.GroupBox2.TabIndex = 99
        Me.GroupBox2.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(230, 132)
        Me.Label9.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(218, 25)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "未搜寻到的记录赋值为:"
        '
        'txt4blank
        '
        Me.txt4blank.Location = New System.Drawing.Point(517, 128)
        Me.txt4blank.Margin = New System.Windows.Forms.Padding(6)
        Me.txt4blank.Name = "txt4blank"
        Me.txt4blank.Size = New System.Drawing.Size(89, 29)
        Me.txt4blank.TabIndex = 92
        Me.txt4blank.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(326, 44)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 25)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "搜寻字符或数字"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(143, 42)
        Me.Label19.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 25)
        Me.Label19.TabIndex = 90
        Me.Label19.Text = "前字符"
        '
        'prestr
        '
        Me.prestr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.prestr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.prestr.Location = New System.Drawing.Point(81, 75)
        Me.prestr.Margin = New System.Windows.Forms.Padding(6)
        Me.prestr.Name = "prestr"
        Me.prestr.Size = New System.Drawing.Size(168, 31)
        Me.prestr.TabIndex = 89
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtformula)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtorigin2)
        Me.GroupBox1.Controls.Add(Me.chkdate2num)
        Me.GroupBox1.Controls.Add(Me.chkdate2ymd)
        Me.GroupBox1.Controls.Add(Me.cbxdatefmt)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(4, 459)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(825, 228)
        Me.GroupBox1.TabIndex = 486
        Me.GroupBox1.TabStop = False
        '
        'txtformula
        '
        Me.txtformula.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtformula.Location = New System.Drawing.Point(517, 170)
        Me.txtformula.Margin = New System.Windows.Forms.Padding(6)
        Me.txtformula.Name = "txtformula"
        Me.txtformula.Size = New System.Drawing.Size(271, 31)
        Me.txtformula.TabIndex = 97
        Me.txtformula.Text = "Y, M, D, W"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 27)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(255, 25)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "字符型日期或时间，格式如："
        '
        'txtorigin2
        '
        Me.txtorigin2.Location = New System.Drawing.Point(327, 72)
        Me.txtorigin2.Margin = New System.Windows.Forms.Padding(6)
        Me.txtorigin2.Name = "txtorigin2"
        Me.txtorigin2.Size = New System.Drawing.Size(157, 29)
        Me.txtorigin2.TabIndex = 61
        Me.txtorigin2.Text = "1899-12-30"
        '
        'chkdate2num
        '
        Me.chkdate2num.AutoSize = True
        Me.chkdate2num.Location = New System.Drawing.Point(19, 74)
        Me.chkdate2num.Margin = New System.Windows.Forms.Padding(6)
        Me.chkdate2num.Name = "chkdate2num"
        Me.chkdate2num.Size = New System.Drawing.Size(156, 29)
        Me.chkdate2num.TabIndex = 89
        Me.chkdate2num.Text = "到数值,origin:"
        Me.chkdate2num.UseVisualStyleBackColor = True
        '
        'chkdate2ymd
        '
        Me.chkdate2ymd.AutoSize = True
        Me.chkdate2ymd.Location = New System.Drawing.Point(19, 130)
        Me.chkdate2ymd.Margin = New System.Windows.Forms.Padding(6)
        Me.chkdate2ymd.Name = "chkdate2ymd"
        Me.chkdate2ymd.Size = New System.Drawing.Size(548, 29)
        Me.chkdate2ymd.TabIndex = 47
        Me.chkdate2ymd.Text = "取年,月,日,时,分,秒,天,年分数,日分数 (Y,M,D,H,N,S,W,F,R)"
        Me.chkdate2ymd.UseVisualStyleBackColor = True
        '
        'cbxdatefmt
        '
        Me.cbxdatefmt.FormattingEnabled = True
        Me.cbxdatefmt.Items.AddRange(New Object() {"1999-1-21", "1999-1-21 13:01:01", "1/21/1999", "1/21/1999 13:01:01", "21/1/1999", "21/1/1999 13:01:01", "1/21/99", "1/21/99 13:01:01", "21/1/99", "21/1/99 13:01:01", "99-1-21", "99-1-21 13:01:01", "1999/1/21", "1999/1/21 13:01:01", "99/1/21", "99/1/21 13:01:01", "21-Jan-1999", "21-Jan-1999 13:01:01", "21-Jan-99", "21-Jan-99 13:01:01", "Jan 21, 1999", "Jan 21, 1999 13:01:01"})
        Me.cbxdatefmt.Location = New System.Drawing.Point(327, 22)
        Me.cbxdatefmt.Margin = New System.Windows.Forms.Padding(6)
        Me.cbxdatefmt.Name = "cbxdatefmt"
        Me.cbxdatefmt.Size = New System.Drawing.Size(463, 32)
        Me.cbxdatefmt.TabIndex = 90
        '
        'lstStr2
        '
        Me.lstStr2.Location = New System.Drawing.Point(529, 28)
        Me.lstStr2.Margin = New System.Windows.Forms.Padding(4)
        Me.lstStr2.Multiline = True
        Me.lstStr2.Name = "lstStr2"
        Me.lstStr2.Size = New System.Drawing.Size(272, 193)
        Me.lstStr2.TabIndex = 88
        Me.lstStr2.WordWrap = False
        '
        'lstStr1
        '
        Me.lstStr1.Location = New System.Drawing.Point(95, 20)
        Me.lstStr1.Margin = New System.Windows.Forms.Padding(4)
        Me.lstStr1.Multiline = True
        Me.lstStr1.Name = "lstStr1"
        Me.lstStr1.Size = New System.Drawing.Size(272, 198)
        Me.lstStr1.TabIndex = 87
        Me.lstStr1.WordWrap = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(91, 240)
        Me.Label18.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(571, 25)
        Me.Label18.TabIndex = 86
        Me.Label18.Text = "(...) 表示括号及内含字符串; X...Y 表示X开头Y结束的任何字符串"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(403, 28)
        Me.Label17.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 25)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "(按顺序)"
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(1370, 20)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(6)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(54, 42)
        Me.btnaboutme.TabIndex = 485
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'chksumby
        '
        Me.chksumby.AutoSize = True
        Me.chksumby.Location = New System.Drawing.Point(611, 944)
        Me.chksumby.Margin = New System.Windows.Forms.Padding(6)
        Me.chksumby.Name = "chksumby"
        Me.chksumby.Size = New System.Drawing.Size(254, 29)
        Me.chksumby.TabIndex = 486
        Me.chksumby.Text = "分层累计求和, 分层变量:"
        Me.chksumby.UseVisualStyleBackColor = True
        '
        'txtID2
        '
        Me.txtID2.Location = New System.Drawing.Point(996, 942)
        Me.txtID2.Margin = New System.Windows.Forms.Padding(6)
        Me.txtID2.Name = "txtID2"
        Me.txtID2.Size = New System.Drawing.Size(203, 29)
        Me.txtID2.TabIndex = 487
        '
        'var_ftransform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1481, 1084)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtID2)
        Me.Controls.Add(Me.chksumby)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.Panl1)
        Me.Controls.Add(Me.panl0)
        Me.Controls.Add(Me.chkrepeats)
        Me.Controls.Add(Me.txtID1)
        Me.Controls.Add(Me.chkuniqueNum)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblnewname)
        Me.Controls.Add(Me.lbloldname)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "var_ftransform"
        Me.Text = "对变量进行函数转换"
        Me.panl0.ResumeLayout(False)
        Me.panl0.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panl1.ResumeLayout(False)
        Me.Panl1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblnewname As System.Windows.Forms.Label
    Friend WithEvents lbloldname As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chklog As System.Windows.Forms.CheckBox
    Friend WithEvents chklog10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkexp As System.Windows.Forms.CheckBox
    Friend WithEvents chkexp10 As System.Windows.Forms.CheckBox
    Friend WithEvents chksqrt As System.Windows.Forms.CheckBox
    Friend WithEvents chkinv As System.Windows.Forms.CheckBox
    Friend WithEvents chkfloor As System.Windows.Forms.CheckBox
    Friend WithEvents chkround As System.Windows.Forms.CheckBox
    Friend WithEvents cbxround As System.Windows.Forms.ComboBox
    Friend WithEvents chkx2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkceiling As System.Windows.Forms.CheckBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents chkabs As System.Windows.Forms.CheckBox
    Friend WithEvents chkexp2 As System.Windows.Forms.CheckBox
    Friend WithEvents chklog2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2str As System.Windows.Forms.CheckBox
    Friend WithEvents txtstrl As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtstrc As System.Windows.Forms.TextBox
    Friend WithEvents chk2num As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkreplace As System.Windows.Forms.CheckBox
    Friend WithEvents chknum2date As System.Windows.Forms.CheckBox
    Friend WithEvents txtorigin As System.Windows.Forms.TextBox
    Friend WithEvents chkuniqueNum As System.Windows.Forms.CheckBox
    Friend WithEvents chkrescale As System.Windows.Forms.CheckBox
    Friend WithEvents txtrescale1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtrescale0 As System.Windows.Forms.TextBox
    Friend WithEvents chk2percentile As System.Windows.Forms.CheckBox
    Friend WithEvents txtID1 As System.Windows.Forms.TextBox
    Friend WithEvents chkrepeats As System.Windows.Forms.CheckBox
    Friend WithEvents sufstr As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt2find As System.Windows.Forms.TextBox
    Friend WithEvents chkfindStr As System.Windows.Forms.CheckBox
    Friend WithEvents chkbcpower As System.Windows.Forms.CheckBox
    Friend WithEvents panl0 As System.Windows.Forms.Panel
    Friend WithEvents Panl1 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lstStr2 As System.Windows.Forms.TextBox
    Friend WithEvents lstStr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkdate2num As System.Windows.Forms.CheckBox
    Friend WithEvents cbxdatefmt As System.Windows.Forms.ComboBox
    Friend WithEvents chkdate2ymd As System.Windows.Forms.CheckBox
    Friend WithEvents txtorigin2 As System.Windows.Forms.TextBox
    Friend WithEvents txtformula As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents prestr As System.Windows.Forms.TextBox
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt4blank As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkzscore As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtzsmean As System.Windows.Forms.TextBox
    Friend WithEvents txtzssd As System.Windows.Forms.TextBox
    Friend WithEvents txtzsref As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtzsbyvar As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtzstratum As System.Windows.Forms.TextBox
    Friend WithEvents lblzstratum As System.Windows.Forms.Label
    Friend WithEvents chksumby As System.Windows.Forms.CheckBox
    Friend WithEvents txtID2 As System.Windows.Forms.TextBox
End Class
