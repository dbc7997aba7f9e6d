<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cond_compare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cond_compare))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.cbxvar1s = New System.Windows.Forms.ComboBox()
        Me.cbxc1 = New System.Windows.Forms.ComboBox()
        Me.txtvar1s = New System.Windows.Forms.TextBox()
        Me.cbxvar4 = New System.Windows.Forms.ComboBox()
        Me.cbxvar3 = New System.Windows.Forms.ComboBox()
        Me.cbxvar2 = New System.Windows.Forms.ComboBox()
        Me.cbxvar1 = New System.Windows.Forms.ComboBox()
        Me.lblcondexpr = New System.Windows.Forms.Label()
        Me.txtcond = New System.Windows.Forms.TextBox()
        Me.btnvar4 = New System.Windows.Forms.Button()
        Me.txtvar4 = New System.Windows.Forms.TextBox()
        Me.chkor3 = New System.Windows.Forms.CheckBox()
        Me.chkand3 = New System.Windows.Forms.CheckBox()
        Me.btnvar3 = New System.Windows.Forms.Button()
        Me.txtvar3 = New System.Windows.Forms.TextBox()
        Me.chkor2 = New System.Windows.Forms.CheckBox()
        Me.chkand2 = New System.Windows.Forms.CheckBox()
        Me.btnvar2 = New System.Windows.Forms.Button()
        Me.txtvar2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkor1 = New System.Windows.Forms.CheckBox()
        Me.chkand1 = New System.Windows.Forms.CheckBox()
        Me.btnvar1 = New System.Windows.Forms.Button()
        Me.txtvar1 = New System.Windows.Forms.TextBox()
        Me.lstvars = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.cbxvar2s = New System.Windows.Forms.ComboBox()
        Me.txtvar2s = New System.Windows.Forms.TextBox()
        Me.cbxvar3s = New System.Windows.Forms.ComboBox()
        Me.cbxc3 = New System.Windows.Forms.ComboBox()
        Me.txtvar3s = New System.Windows.Forms.TextBox()
        Me.cbxvar4s = New System.Windows.Forms.ComboBox()
        Me.cbxc4 = New System.Windows.Forms.ComboBox()
        Me.txtvar4s = New System.Windows.Forms.TextBox()
        Me.cbxc2 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(334, 493)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(196, 38)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 5)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确认"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(102, 5)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'cbxvar1s
        '
        Me.cbxvar1s.FormattingEnabled = True
        Me.cbxvar1s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar1s.Location = New System.Drawing.Point(869, 88)
        Me.cbxvar1s.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar1s.Name = "cbxvar1s"
        Me.cbxvar1s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1s.TabIndex = 533
        '
        'cbxc1
        '
        Me.cbxc1.FormattingEnabled = True
        Me.cbxc1.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc1.Location = New System.Drawing.Point(611, 87)
        Me.cbxc1.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxc1.Name = "cbxc1"
        Me.cbxc1.Size = New System.Drawing.Size(45, 24)
        Me.cbxc1.TabIndex = 514
        Me.cbxc1.Text = ">="
        '
        'txtvar1s
        '
        Me.txtvar1s.Location = New System.Drawing.Point(677, 89)
        Me.txtvar1s.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar1s.Name = "txtvar1s"
        Me.txtvar1s.Size = New System.Drawing.Size(170, 22)
        Me.txtvar1s.TabIndex = 512
        '
        'cbxvar4
        '
        Me.cbxvar4.FormattingEnabled = True
        Me.cbxvar4.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar4.Location = New System.Drawing.Point(384, 378)
        Me.cbxvar4.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar4.Name = "cbxvar4"
        Me.cbxvar4.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4.TabIndex = 510
        '
        'cbxvar3
        '
        Me.cbxvar3.FormattingEnabled = True
        Me.cbxvar3.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar3.Location = New System.Drawing.Point(384, 279)
        Me.cbxvar3.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar3.Name = "cbxvar3"
        Me.cbxvar3.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3.TabIndex = 509
        '
        'cbxvar2
        '
        Me.cbxvar2.FormattingEnabled = True
        Me.cbxvar2.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar2.Location = New System.Drawing.Point(384, 183)
        Me.cbxvar2.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar2.Name = "cbxvar2"
        Me.cbxvar2.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2.TabIndex = 508
        '
        'cbxvar1
        '
        Me.cbxvar1.FormattingEnabled = True
        Me.cbxvar1.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar1.Location = New System.Drawing.Point(384, 87)
        Me.cbxvar1.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar1.Name = "cbxvar1"
        Me.cbxvar1.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1.TabIndex = 507
        '
        'lblcondexpr
        '
        Me.lblcondexpr.AutoSize = True
        Me.lblcondexpr.ForeColor = System.Drawing.Color.Blue
        Me.lblcondexpr.Location = New System.Drawing.Point(17, 429)
        Me.lblcondexpr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcondexpr.Name = "lblcondexpr"
        Me.lblcondexpr.Size = New System.Drawing.Size(106, 17)
        Me.lblcondexpr.TabIndex = 506
        Me.lblcondexpr.Text = "查看条件语句："
        '
        'txtcond
        '
        Me.txtcond.Location = New System.Drawing.Point(16, 449)
        Me.txtcond.Margin = New System.Windows.Forms.Padding(4)
        Me.txtcond.Name = "txtcond"
        Me.txtcond.ReadOnly = True
        Me.txtcond.Size = New System.Drawing.Size(896, 22)
        Me.txtcond.TabIndex = 505
        '
        'btnvar4
        '
        Me.btnvar4.Location = New System.Drawing.Point(334, 375)
        Me.btnvar4.Margin = New System.Windows.Forms.Padding(4)
        Me.btnvar4.Name = "btnvar4"
        Me.btnvar4.Size = New System.Drawing.Size(36, 28)
        Me.btnvar4.TabIndex = 504
        Me.btnvar4.Text = ">"
        Me.btnvar4.UseVisualStyleBackColor = True
        '
        'txtvar4
        '
        Me.txtvar4.Location = New System.Drawing.Point(436, 379)
        Me.txtvar4.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar4.Name = "txtvar4"
        Me.txtvar4.Size = New System.Drawing.Size(167, 22)
        Me.txtvar4.TabIndex = 503
        '
        'chkor3
        '
        Me.chkor3.AutoSize = True
        Me.chkor3.Location = New System.Drawing.Point(611, 327)
        Me.chkor3.Margin = New System.Windows.Forms.Padding(4)
        Me.chkor3.Name = "chkor3"
        Me.chkor3.Size = New System.Drawing.Size(44, 21)
        Me.chkor3.TabIndex = 502
        Me.chkor3.Text = "或"
        Me.chkor3.UseVisualStyleBackColor = True
        '
        'chkand3
        '
        Me.chkand3.AutoSize = True
        Me.chkand3.Location = New System.Drawing.Point(534, 327)
        Me.chkand3.Margin = New System.Windows.Forms.Padding(4)
        Me.chkand3.Name = "chkand3"
        Me.chkand3.Size = New System.Drawing.Size(44, 21)
        Me.chkand3.TabIndex = 501
        Me.chkand3.Text = "和"
        Me.chkand3.UseVisualStyleBackColor = True
        '
        'btnvar3
        '
        Me.btnvar3.Location = New System.Drawing.Point(334, 274)
        Me.btnvar3.Margin = New System.Windows.Forms.Padding(4)
        Me.btnvar3.Name = "btnvar3"
        Me.btnvar3.Size = New System.Drawing.Size(36, 28)
        Me.btnvar3.TabIndex = 500
        Me.btnvar3.Text = ">"
        Me.btnvar3.UseVisualStyleBackColor = True
        '
        'txtvar3
        '
        Me.txtvar3.Location = New System.Drawing.Point(436, 279)
        Me.txtvar3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar3.Name = "txtvar3"
        Me.txtvar3.Size = New System.Drawing.Size(167, 22)
        Me.txtvar3.TabIndex = 499
        '
        'chkor2
        '
        Me.chkor2.AutoSize = True
        Me.chkor2.Location = New System.Drawing.Point(611, 231)
        Me.chkor2.Margin = New System.Windows.Forms.Padding(4)
        Me.chkor2.Name = "chkor2"
        Me.chkor2.Size = New System.Drawing.Size(44, 21)
        Me.chkor2.TabIndex = 498
        Me.chkor2.Text = "或"
        Me.chkor2.UseVisualStyleBackColor = True
        '
        'chkand2
        '
        Me.chkand2.AutoSize = True
        Me.chkand2.Location = New System.Drawing.Point(534, 231)
        Me.chkand2.Margin = New System.Windows.Forms.Padding(4)
        Me.chkand2.Name = "chkand2"
        Me.chkand2.Size = New System.Drawing.Size(44, 21)
        Me.chkand2.TabIndex = 497
        Me.chkand2.Text = "和"
        Me.chkand2.UseVisualStyleBackColor = True
        '
        'btnvar2
        '
        Me.btnvar2.Location = New System.Drawing.Point(334, 180)
        Me.btnvar2.Margin = New System.Windows.Forms.Padding(4)
        Me.btnvar2.Name = "btnvar2"
        Me.btnvar2.Size = New System.Drawing.Size(36, 28)
        Me.btnvar2.TabIndex = 496
        Me.btnvar2.Text = ">"
        Me.btnvar2.UseVisualStyleBackColor = True
        '
        'txtvar2
        '
        Me.txtvar2.Location = New System.Drawing.Point(436, 183)
        Me.txtvar2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar2.Name = "txtvar2"
        Me.txtvar2.Size = New System.Drawing.Size(167, 22)
        Me.txtvar2.TabIndex = 495
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 494
        Me.Label3.Text = "所有变量名："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(656, 47)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 17)
        Me.Label2.TabIndex = 493
        Me.Label2.Text = "与变量"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(424, 47)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 17)
        Me.Label1.TabIndex = 492
        Me.Label1.Text = "比较变量"
        '
        'chkor1
        '
        Me.chkor1.AutoSize = True
        Me.chkor1.Location = New System.Drawing.Point(611, 128)
        Me.chkor1.Margin = New System.Windows.Forms.Padding(4)
        Me.chkor1.Name = "chkor1"
        Me.chkor1.Size = New System.Drawing.Size(44, 21)
        Me.chkor1.TabIndex = 491
        Me.chkor1.Text = "或"
        Me.chkor1.UseVisualStyleBackColor = True
        '
        'chkand1
        '
        Me.chkand1.AutoSize = True
        Me.chkand1.Location = New System.Drawing.Point(534, 128)
        Me.chkand1.Margin = New System.Windows.Forms.Padding(4)
        Me.chkand1.Name = "chkand1"
        Me.chkand1.Size = New System.Drawing.Size(44, 21)
        Me.chkand1.TabIndex = 490
        Me.chkand1.Text = "和"
        Me.chkand1.UseVisualStyleBackColor = True
        '
        'btnvar1
        '
        Me.btnvar1.Location = New System.Drawing.Point(334, 85)
        Me.btnvar1.Margin = New System.Windows.Forms.Padding(4)
        Me.btnvar1.Name = "btnvar1"
        Me.btnvar1.Size = New System.Drawing.Size(36, 28)
        Me.btnvar1.TabIndex = 489
        Me.btnvar1.Text = ">"
        Me.btnvar1.UseVisualStyleBackColor = True
        '
        'txtvar1
        '
        Me.txtvar1.Location = New System.Drawing.Point(436, 87)
        Me.txtvar1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar1.Name = "txtvar1"
        Me.txtvar1.Size = New System.Drawing.Size(167, 22)
        Me.txtvar1.TabIndex = 488
        '
        'lstvars
        '
        Me.lstvars.AllowDrop = True
        Me.lstvars.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6})
        Me.lstvars.FullRowSelect = True
        Me.lstvars.Location = New System.Drawing.Point(16, 44)
        Me.lstvars.Margin = New System.Windows.Forms.Padding(4)
        Me.lstvars.Name = "lstvars"
        Me.lstvars.Size = New System.Drawing.Size(300, 373)
        Me.lstvars.TabIndex = 487
        Me.lstvars.TabStop = False
        Me.lstvars.UseCompatibleStateImageBehavior = False
        Me.lstvars.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "varid"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "变量名"
        Me.ColumnHeader2.Width = 106
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "变量注解"
        Me.ColumnHeader3.Width = 163
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "type"
        Me.ColumnHeader6.Width = 0
        '
        'btnrefresh
        '
        Me.btnrefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrefresh.Location = New System.Drawing.Point(16, 493)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(164, 28)
        Me.btnrefresh.TabIndex = 535
        Me.btnrefresh.Text = "刷新所有选项"
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'cbxvar2s
        '
        Me.cbxvar2s.FormattingEnabled = True
        Me.cbxvar2s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar2s.Location = New System.Drawing.Point(869, 182)
        Me.cbxvar2s.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar2s.Name = "cbxvar2s"
        Me.cbxvar2s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2s.TabIndex = 538
        '
        'txtvar2s
        '
        Me.txtvar2s.Location = New System.Drawing.Point(677, 183)
        Me.txtvar2s.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar2s.Name = "txtvar2s"
        Me.txtvar2s.Size = New System.Drawing.Size(170, 22)
        Me.txtvar2s.TabIndex = 536
        '
        'cbxvar3s
        '
        Me.cbxvar3s.FormattingEnabled = True
        Me.cbxvar3s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar3s.Location = New System.Drawing.Point(869, 278)
        Me.cbxvar3s.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar3s.Name = "cbxvar3s"
        Me.cbxvar3s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3s.TabIndex = 541
        '
        'cbxc3
        '
        Me.cbxc3.FormattingEnabled = True
        Me.cbxc3.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc3.Location = New System.Drawing.Point(611, 277)
        Me.cbxc3.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxc3.Name = "cbxc3"
        Me.cbxc3.Size = New System.Drawing.Size(45, 24)
        Me.cbxc3.TabIndex = 540
        Me.cbxc3.Text = ">="
        '
        'txtvar3s
        '
        Me.txtvar3s.Location = New System.Drawing.Point(677, 279)
        Me.txtvar3s.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar3s.Name = "txtvar3s"
        Me.txtvar3s.Size = New System.Drawing.Size(170, 22)
        Me.txtvar3s.TabIndex = 539
        '
        'cbxvar4s
        '
        Me.cbxvar4s.FormattingEnabled = True
        Me.cbxvar4s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar4s.Location = New System.Drawing.Point(869, 379)
        Me.cbxvar4s.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxvar4s.Name = "cbxvar4s"
        Me.cbxvar4s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4s.TabIndex = 544
        '
        'cbxc4
        '
        Me.cbxc4.FormattingEnabled = True
        Me.cbxc4.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc4.Location = New System.Drawing.Point(611, 378)
        Me.cbxc4.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxc4.Name = "cbxc4"
        Me.cbxc4.Size = New System.Drawing.Size(45, 24)
        Me.cbxc4.TabIndex = 543
        Me.cbxc4.Text = ">="
        '
        'txtvar4s
        '
        Me.txtvar4s.Location = New System.Drawing.Point(677, 380)
        Me.txtvar4s.Margin = New System.Windows.Forms.Padding(4)
        Me.txtvar4s.Name = "txtvar4s"
        Me.txtvar4s.Size = New System.Drawing.Size(170, 22)
        Me.txtvar4s.TabIndex = 542
        '
        'cbxc2
        '
        Me.cbxc2.FormattingEnabled = True
        Me.cbxc2.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc2.Location = New System.Drawing.Point(611, 181)
        Me.cbxc2.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxc2.Name = "cbxc2"
        Me.cbxc2.Size = New System.Drawing.Size(45, 24)
        Me.cbxc2.TabIndex = 545
        Me.cbxc2.Text = ">="
        '
        'cond_compare
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(940, 544)
        Me.Controls.Add(Me.cbxc2)
        Me.Controls.Add(Me.cbxvar4s)
        Me.Controls.Add(Me.cbxc4)
        Me.Controls.Add(Me.txtvar4s)
        Me.Controls.Add(Me.cbxvar3s)
        Me.Controls.Add(Me.cbxc3)
        Me.Controls.Add(Me.txtvar3s)
        Me.Controls.Add(Me.cbxvar2s)
        Me.Controls.Add(Me.txtvar2s)
        Me.Controls.Add(Me.btnrefresh)
        Me.Controls.Add(Me.cbxvar1s)
        Me.Controls.Add(Me.cbxc1)
        Me.Controls.Add(Me.txtvar1s)
        Me.Controls.Add(Me.cbxvar4)
        Me.Controls.Add(Me.cbxvar3)
        Me.Controls.Add(Me.cbxvar2)
        Me.Controls.Add(Me.cbxvar1)
        Me.Controls.Add(Me.lblcondexpr)
        Me.Controls.Add(Me.txtcond)
        Me.Controls.Add(Me.btnvar4)
        Me.Controls.Add(Me.txtvar4)
        Me.Controls.Add(Me.chkor3)
        Me.Controls.Add(Me.chkand3)
        Me.Controls.Add(Me.btnvar3)
        Me.Controls.Add(Me.txtvar3)
        Me.Controls.Add(Me.chkor2)
        Me.Controls.Add(Me.chkand2)
        Me.Controls.Add(Me.btnvar2)
        Me.Controls.Add(Me.txtvar2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkor1)
        Me.Controls.Add(Me.chkand1)
        Me.Controls.Add(Me.btnvar1)
        Me.Controls.Add(Me.txtvar1)
        Me.Controls.Add(Me.lstvars)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cond_compare"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "输入筛选条件（根据变量间的比较）"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cbxvar1s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtvar1s As System.Windows.Forms.TextBox
    Friend WithEvents cbxvar4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblcondexpr As System.Windows.Forms.Label
    Friend WithEvents txtcond As System.Windows.Forms.TextBox
    Friend WithEvents btnvar4 As System.Windows.Forms.Button
    Friend WithEvents txtvar4 As System.Windows.Forms.TextBox
    Friend WithEvents chkor3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar3 As System.Windows.Forms.Button
    Friend WithEvents txtvar3 As System.Windows.Forms.TextBox
    Friend WithEvents chkor2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar2 As System.Windows.Forms.Button
    Friend WithEvents txtvar2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkor1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar1 As System.Windows.Forms.Button
    Friend WithEvents txtvar1 As System.Windows.Forms.TextBox
    Friend WithEvents lstvars As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
    Friend WithEvents cbxvar2s As System.Windows.Forms.ComboBox
    Friend WithEvents txtvar2s As System.Windows.Forms.TextBox
    Friend WithEvents cbxvar3s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtvar3s As System.Windows.Forms.TextBox
    Friend WithEvents cbxvar4s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtvar4s As System.Windows.Forms.TextBox
    Friend WithEvents cbxc2 As System.Windows.Forms.ComboBox

End Class
