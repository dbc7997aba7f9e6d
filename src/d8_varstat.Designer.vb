<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class d8_varstat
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(d8_varstat))
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.lstcovf = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblcovf = New System.Windows.Forms.Label()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstxvar = New System.Windows.Forms.ListView()
        Me.lblxvar = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lsttime = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbladdtime = New System.Windows.Forms.Label()
        Me.cbxtime = New System.Windows.Forms.ComboBox()
        Me.sltnv = New System.Windows.Forms.CheckedListBox()
        Me.btnsltnv = New System.Windows.Forms.Button()
        Me.txtvpref = New System.Windows.Forms.TextBox()
        Me.lblvpref = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkreg = New System.Windows.Forms.RadioButton()
        Me.chkprofile = New System.Windows.Forms.RadioButton()
        Me.chkanova = New System.Windows.Forms.RadioButton()
        Me.chkpair = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(631, 22)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(35, 28)
        Me.btnaboutme.TabIndex = 533
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'lstcovf
        '
        Me.lstcovf.AllowDrop = True
        Me.lstcovf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstcovf.FullRowSelect = True
        Me.lstcovf.HideSelection = False
        Me.lstcovf.Location = New System.Drawing.Point(24, 250)
        Me.lstcovf.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstcovf.MinimumSize = New System.Drawing.Size(250, 400)
        Me.lstcovf.Name = "lstcovf"
        Me.lstcovf.Size = New System.Drawing.Size(250, 429)
        Me.lstcovf.TabIndex = 503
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
        Me.ColumnHeader5.Width = 178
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
        'lblcovf
        '
        Me.lblcovf.AutoSize = True
        Me.lblcovf.Location = New System.Drawing.Point(20, 223)
        Me.lblcovf.Name = "lblcovf"
        Me.lblcovf.Size = New System.Drawing.Size(36, 17)
        Me.lblcovf.TabIndex = 501
        Me.lblcovf.Text = "变量"
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(559, 151)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(117, 56)
        Me.btncancel.TabIndex = 535
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(559, 68)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 57)
        Me.btnOK.TabIndex = 534
        Me.btnOK.Text = "运行"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "varid"
        Me.ColumnHeader17.Width = 0
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "变量名"
        Me.ColumnHeader18.Width = 180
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
        'lstxvar
        '
        Me.lstxvar.AllowDrop = True
        Me.lstxvar.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20})
        Me.lstxvar.FullRowSelect = True
        Me.lstxvar.HideSelection = False
        Me.lstxvar.Location = New System.Drawing.Point(285, 250)
        Me.lstxvar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstxvar.MinimumSize = New System.Drawing.Size(250, 400)
        Me.lstxvar.Name = "lstxvar"
        Me.lstxvar.Size = New System.Drawing.Size(250, 429)
        Me.lstxvar.TabIndex = 506
        Me.lstxvar.TabStop = False
        Me.lstxvar.UseCompatibleStateImageBehavior = False
        Me.lstxvar.View = System.Windows.Forms.View.Details
        '
        'lblxvar
        '
        Me.lblxvar.AutoSize = True
        Me.lblxvar.Location = New System.Drawing.Point(282, 221)
        Me.lblxvar.Name = "lblxvar"
        Me.lblxvar.Size = New System.Drawing.Size(73, 17)
        Me.lblxvar.TabIndex = 507
        Me.lblxvar.Text = "变量（X）"
        '
        'lsttime
        '
        Me.lsttime.AllowDrop = True
        Me.lsttime.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9})
        Me.lsttime.FullRowSelect = True
        Me.lsttime.HideSelection = False
        Me.lsttime.Location = New System.Drawing.Point(559, 250)
        Me.lsttime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lsttime.MinimumSize = New System.Drawing.Size(117, 400)
        Me.lsttime.Name = "lsttime"
        Me.lsttime.Size = New System.Drawing.Size(117, 429)
        Me.lsttime.TabIndex = 547
        Me.lsttime.TabStop = False
        Me.lsttime.UseCompatibleStateImageBehavior = False
        Me.lsttime.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "时间"
        '
        'lbladdtime
        '
        Me.lbladdtime.AutoSize = True
        Me.lbladdtime.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lbladdtime.Location = New System.Drawing.Point(556, 226)
        Me.lbladdtime.Name = "lbladdtime"
        Me.lbladdtime.Size = New System.Drawing.Size(36, 17)
        Me.lbladdtime.TabIndex = 548
        Me.lbladdtime.Text = "添加"
        '
        'cbxtime
        '
        Me.cbxtime.FormattingEnabled = True
        Me.cbxtime.Items.AddRange(New Object() {"Time", "Test"})
        Me.cbxtime.Location = New System.Drawing.Point(598, 223)
        Me.cbxtime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxtime.Name = "cbxtime"
        Me.cbxtime.Size = New System.Drawing.Size(78, 24)
        Me.cbxtime.TabIndex = 549
        Me.cbxtime.Text = "Time"
        '
        'sltnv
        '
        Me.sltnv.FormattingEnabled = True
        Me.sltnv.Location = New System.Drawing.Point(242, 101)
        Me.sltnv.Name = "sltnv"
        Me.sltnv.Size = New System.Drawing.Size(296, 106)
        Me.sltnv.TabIndex = 556
        '
        'btnsltnv
        '
        Me.btnsltnv.Location = New System.Drawing.Point(242, 68)
        Me.btnsltnv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsltnv.Name = "btnsltnv"
        Me.btnsltnv.Size = New System.Drawing.Size(176, 30)
        Me.btnsltnv.TabIndex = 558
        Me.btnsltnv.Text = "选择输出新变量"
        Me.btnsltnv.UseVisualStyleBackColor = True
        '
        'txtvpref
        '
        Me.txtvpref.Location = New System.Drawing.Point(473, 72)
        Me.txtvpref.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvpref.Name = "txtvpref"
        Me.txtvpref.Size = New System.Drawing.Size(65, 22)
        Me.txtvpref.TabIndex = 560
        '
        'lblvpref
        '
        Me.lblvpref.AutoSize = True
        Me.lblvpref.Location = New System.Drawing.Point(425, 75)
        Me.lblvpref.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblvpref.Name = "lblvpref"
        Me.lblvpref.Size = New System.Drawing.Size(40, 17)
        Me.lblvpref.TabIndex = 559
        Me.lblvpref.Text = "前缀:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 22)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(278, 17)
        Me.Label4.TabIndex = 561
        Me.Label4.Text = "同一条记录内多个变量统计，生成新变量"
        '
        'chkreg
        '
        Me.chkreg.AutoSize = True
        Me.chkreg.Location = New System.Drawing.Point(27, 68)
        Me.chkreg.Name = "chkreg"
        Me.chkreg.Size = New System.Drawing.Size(85, 21)
        Me.chkreg.TabIndex = 565
        Me.chkreg.TabStop = True
        Me.chkreg.Text = "回归分析"
        Me.chkreg.UseVisualStyleBackColor = True
        '
        'chkprofile
        '
        Me.chkprofile.AutoSize = True
        Me.chkprofile.Location = New System.Drawing.Point(27, 107)
        Me.chkprofile.Name = "chkprofile"
        Me.chkprofile.Size = New System.Drawing.Size(127, 21)
        Me.chkprofile.TabIndex = 566
        Me.chkprofile.TabStop = True
        Me.chkprofile.Text = "两反应曲线比较"
        Me.chkprofile.UseVisualStyleBackColor = True
        '
        'chkanova
        '
        Me.chkanova.AutoSize = True
        Me.chkanova.Location = New System.Drawing.Point(27, 146)
        Me.chkanova.Name = "chkanova"
        Me.chkanova.Size = New System.Drawing.Size(121, 21)
        Me.chkanova.TabIndex = 567
        Me.chkanova.TabStop = True
        Me.chkanova.Text = "方差分析/t检验"
        Me.chkanova.UseVisualStyleBackColor = True
        '
        'chkpair
        '
        Me.chkpair.AutoSize = True
        Me.chkpair.Location = New System.Drawing.Point(27, 185)
        Me.chkpair.Name = "chkpair"
        Me.chkpair.Size = New System.Drawing.Size(127, 21)
        Me.chkpair.TabIndex = 568
        Me.chkpair.TabStop = True
        Me.chkpair.Text = "各指标前后变化"
        Me.chkpair.UseVisualStyleBackColor = True
        '
        'd8_varstat
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(714, 708)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkpair)
        Me.Controls.Add(Me.chkanova)
        Me.Controls.Add(Me.chkprofile)
        Me.Controls.Add(Me.chkreg)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtvpref)
        Me.Controls.Add(Me.btnsltnv)
        Me.Controls.Add(Me.sltnv)
        Me.Controls.Add(Me.lblvpref)
        Me.Controls.Add(Me.cbxtime)
        Me.Controls.Add(Me.lbladdtime)
        Me.Controls.Add(Me.lsttime)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblxvar)
        Me.Controls.Add(Me.lstxvar)
        Me.Controls.Add(Me.lstcovf)
        Me.Controls.Add(Me.lblcovf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "d8_varstat"
        Me.ShowIcon = False
        Me.Text = "在每条记录内计算新的统计指标"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents lstcovf As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblcovf As System.Windows.Forms.Label
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstxvar As System.Windows.Forms.ListView
    Friend WithEvents lblxvar As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lsttime As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbladdtime As System.Windows.Forms.Label
    Friend WithEvents cbxtime As ComboBox
    Friend WithEvents sltnv As CheckedListBox
    Friend WithEvents btnsltnv As Button
    Friend WithEvents txtvpref As TextBox
    Friend WithEvents lblvpref As Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkreg As RadioButton
    Friend WithEvents chkprofile As RadioButton
    Friend WithEvents chkanova As RadioButton
    Friend WithEvents chkpair As RadioButton
End Class
