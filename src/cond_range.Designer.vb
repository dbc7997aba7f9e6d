<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cond_range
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cond_range))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.btnrefresh = New System.Windows.Forms.Button()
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
        Me.txtc11 = New System.Windows.Forms.TextBox()
        Me.txtc12 = New System.Windows.Forms.TextBox()
        Me.cbxc13 = New System.Windows.Forms.ComboBox()
        Me.cbxc11 = New System.Windows.Forms.ComboBox()
        Me.cbxc12 = New System.Windows.Forms.ComboBox()
        Me.cbxc22 = New System.Windows.Forms.ComboBox()
        Me.cbxc21 = New System.Windows.Forms.ComboBox()
        Me.cbxc23 = New System.Windows.Forms.ComboBox()
        Me.txtc22 = New System.Windows.Forms.TextBox()
        Me.txtc21 = New System.Windows.Forms.TextBox()
        Me.cbxvar2s = New System.Windows.Forms.ComboBox()
        Me.cbxc32 = New System.Windows.Forms.ComboBox()
        Me.cbxc31 = New System.Windows.Forms.ComboBox()
        Me.cbxc33 = New System.Windows.Forms.ComboBox()
        Me.txtc32 = New System.Windows.Forms.TextBox()
        Me.txtc31 = New System.Windows.Forms.TextBox()
        Me.cbxc42 = New System.Windows.Forms.ComboBox()
        Me.cbxc41 = New System.Windows.Forms.ComboBox()
        Me.cbxc43 = New System.Windows.Forms.ComboBox()
        Me.txtc42 = New System.Windows.Forms.TextBox()
        Me.txtc41 = New System.Windows.Forms.TextBox()
        Me.cbxvar4s = New System.Windows.Forms.ComboBox()
        Me.xx = New System.Windows.Forms.ComboBox()
        Me.cbxvar1s = New System.Windows.Forms.ComboBox()
        Me.cbxvar3s = New System.Windows.Forms.ComboBox()
        Me.txbc11 = New System.Windows.Forms.TextBox()
        Me.chkexcludena = New System.Windows.Forms.CheckBox()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(333, 480)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确认"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'btnrefresh
        '
        Me.btnrefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrefresh.Location = New System.Drawing.Point(15, 488)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(167, 28)
        Me.btnrefresh.TabIndex = 461
        Me.btnrefresh.Text = "刷新所有选项"
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'cbxvar4
        '
        Me.cbxvar4.FormattingEnabled = True
        Me.cbxvar4.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar4.Location = New System.Drawing.Point(382, 368)
        Me.cbxvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar4.Name = "cbxvar4"
        Me.cbxvar4.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4.TabIndex = 456
        '
        'cbxvar3
        '
        Me.cbxvar3.FormattingEnabled = True
        Me.cbxvar3.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar3.Location = New System.Drawing.Point(382, 268)
        Me.cbxvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar3.Name = "cbxvar3"
        Me.cbxvar3.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3.TabIndex = 455
        '
        'cbxvar2
        '
        Me.cbxvar2.FormattingEnabled = True
        Me.cbxvar2.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar2.Location = New System.Drawing.Point(382, 172)
        Me.cbxvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar2.Name = "cbxvar2"
        Me.cbxvar2.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2.TabIndex = 454
        '
        'cbxvar1
        '
        Me.cbxvar1.FormattingEnabled = True
        Me.cbxvar1.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar1.Location = New System.Drawing.Point(382, 76)
        Me.cbxvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar1.Name = "cbxvar1"
        Me.cbxvar1.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1.TabIndex = 453
        '
        'lblcondexpr
        '
        Me.lblcondexpr.AutoSize = True
        Me.lblcondexpr.ForeColor = System.Drawing.Color.Blue
        Me.lblcondexpr.Location = New System.Drawing.Point(16, 420)
        Me.lblcondexpr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcondexpr.Name = "lblcondexpr"
        Me.lblcondexpr.Size = New System.Drawing.Size(106, 17)
        Me.lblcondexpr.TabIndex = 452
        Me.lblcondexpr.Text = "查看条件语句："
        '
        'txtcond
        '
        Me.txtcond.Location = New System.Drawing.Point(15, 440)
        Me.txtcond.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtcond.Name = "txtcond"
        Me.txtcond.ReadOnly = True
        Me.txtcond.Size = New System.Drawing.Size(958, 22)
        Me.txtcond.TabIndex = 451
        '
        'btnvar4
        '
        Me.btnvar4.Location = New System.Drawing.Point(333, 370)
        Me.btnvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar4.Name = "btnvar4"
        Me.btnvar4.Size = New System.Drawing.Size(36, 28)
        Me.btnvar4.TabIndex = 448
        Me.btnvar4.Text = ">"
        Me.btnvar4.UseVisualStyleBackColor = True
        '
        'txtvar4
        '
        Me.txtvar4.Location = New System.Drawing.Point(434, 370)
        Me.txtvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar4.Name = "txtvar4"
        Me.txtvar4.Size = New System.Drawing.Size(143, 22)
        Me.txtvar4.TabIndex = 447
        '
        'chkor3
        '
        Me.chkor3.AutoSize = True
        Me.chkor3.Location = New System.Drawing.Point(589, 315)
        Me.chkor3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor3.Name = "chkor3"
        Me.chkor3.Size = New System.Drawing.Size(44, 21)
        Me.chkor3.TabIndex = 446
        Me.chkor3.Text = "或"
        Me.chkor3.UseVisualStyleBackColor = True
        '
        'chkand3
        '
        Me.chkand3.AutoSize = True
        Me.chkand3.Location = New System.Drawing.Point(533, 316)
        Me.chkand3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand3.Name = "chkand3"
        Me.chkand3.Size = New System.Drawing.Size(44, 21)
        Me.chkand3.TabIndex = 445
        Me.chkand3.Text = "和"
        Me.chkand3.UseVisualStyleBackColor = True
        '
        'btnvar3
        '
        Me.btnvar3.Location = New System.Drawing.Point(333, 268)
        Me.btnvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar3.Name = "btnvar3"
        Me.btnvar3.Size = New System.Drawing.Size(36, 28)
        Me.btnvar3.TabIndex = 442
        Me.btnvar3.Text = ">"
        Me.btnvar3.UseVisualStyleBackColor = True
        '
        'txtvar3
        '
        Me.txtvar3.Location = New System.Drawing.Point(434, 268)
        Me.txtvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar3.Name = "txtvar3"
        Me.txtvar3.Size = New System.Drawing.Size(143, 22)
        Me.txtvar3.TabIndex = 441
        '
        'chkor2
        '
        Me.chkor2.AutoSize = True
        Me.chkor2.Location = New System.Drawing.Point(589, 219)
        Me.chkor2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor2.Name = "chkor2"
        Me.chkor2.Size = New System.Drawing.Size(44, 21)
        Me.chkor2.TabIndex = 440
        Me.chkor2.Text = "或"
        Me.chkor2.UseVisualStyleBackColor = True
        '
        'chkand2
        '
        Me.chkand2.AutoSize = True
        Me.chkand2.Location = New System.Drawing.Point(533, 220)
        Me.chkand2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand2.Name = "chkand2"
        Me.chkand2.Size = New System.Drawing.Size(44, 21)
        Me.chkand2.TabIndex = 439
        Me.chkand2.Text = "和"
        Me.chkand2.UseVisualStyleBackColor = True
        '
        'btnvar2
        '
        Me.btnvar2.Location = New System.Drawing.Point(333, 172)
        Me.btnvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar2.Name = "btnvar2"
        Me.btnvar2.Size = New System.Drawing.Size(36, 28)
        Me.btnvar2.TabIndex = 436
        Me.btnvar2.Text = ">"
        Me.btnvar2.UseVisualStyleBackColor = True
        '
        'txtvar2
        '
        Me.txtvar2.Location = New System.Drawing.Point(434, 172)
        Me.txtvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar2.Name = "txtvar2"
        Me.txtvar2.Size = New System.Drawing.Size(143, 22)
        Me.txtvar2.TabIndex = 435
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 11)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 434
        Me.Label3.Text = "所有变量名："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(631, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.TabIndex = 433
        Me.Label2.Text = "取值范围 "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(418, 19)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 17)
        Me.Label1.TabIndex = 432
        Me.Label1.Text = "选择变量"
        '
        'chkor1
        '
        Me.chkor1.AutoSize = True
        Me.chkor1.Location = New System.Drawing.Point(589, 118)
        Me.chkor1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor1.Name = "chkor1"
        Me.chkor1.Size = New System.Drawing.Size(44, 21)
        Me.chkor1.TabIndex = 431
        Me.chkor1.Text = "或"
        Me.chkor1.UseVisualStyleBackColor = True
        '
        'chkand1
        '
        Me.chkand1.AutoSize = True
        Me.chkand1.Location = New System.Drawing.Point(533, 119)
        Me.chkand1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand1.Name = "chkand1"
        Me.chkand1.Size = New System.Drawing.Size(44, 21)
        Me.chkand1.TabIndex = 430
        Me.chkand1.Text = "和"
        Me.chkand1.UseVisualStyleBackColor = True
        '
        'btnvar1
        '
        Me.btnvar1.Location = New System.Drawing.Point(333, 75)
        Me.btnvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar1.Name = "btnvar1"
        Me.btnvar1.Size = New System.Drawing.Size(36, 28)
        Me.btnvar1.TabIndex = 427
        Me.btnvar1.Text = ">"
        Me.btnvar1.UseVisualStyleBackColor = True
        '
        'txtvar1
        '
        Me.txtvar1.Location = New System.Drawing.Point(434, 78)
        Me.txtvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar1.Name = "txtvar1"
        Me.txtvar1.Size = New System.Drawing.Size(143, 22)
        Me.txtvar1.TabIndex = 426
        '
        'lstvars
        '
        Me.lstvars.AllowDrop = True
        Me.lstvars.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6})
        Me.lstvars.FullRowSelect = True
        Me.lstvars.Location = New System.Drawing.Point(17, 32)
        Me.lstvars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstvars.Name = "lstvars"
        Me.lstvars.Size = New System.Drawing.Size(291, 373)
        Me.lstvars.TabIndex = 425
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
        'txtc11
        '
        Me.txtc11.Location = New System.Drawing.Point(644, 77)
        Me.txtc11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc11.Name = "txtc11"
        Me.txtc11.Size = New System.Drawing.Size(69, 22)
        Me.txtc11.TabIndex = 462
        '
        'txtc12
        '
        Me.txtc12.Location = New System.Drawing.Point(853, 77)
        Me.txtc12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc12.Name = "txtc12"
        Me.txtc12.Size = New System.Drawing.Size(69, 22)
        Me.txtc12.TabIndex = 463
        '
        'cbxc13
        '
        Me.cbxc13.FormattingEnabled = True
        Me.cbxc13.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc13.Location = New System.Drawing.Point(799, 75)
        Me.cbxc13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc13.Name = "cbxc13"
        Me.cbxc13.Size = New System.Drawing.Size(45, 24)
        Me.cbxc13.TabIndex = 464
        Me.cbxc13.Text = "<="
        '
        'cbxc11
        '
        Me.cbxc11.FormattingEnabled = True
        Me.cbxc11.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc11.Location = New System.Drawing.Point(589, 75)
        Me.cbxc11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc11.Name = "cbxc11"
        Me.cbxc11.Size = New System.Drawing.Size(45, 24)
        Me.cbxc11.TabIndex = 465
        Me.cbxc11.Text = ">="
        '
        'cbxc12
        '
        Me.cbxc12.FormattingEnabled = True
        Me.cbxc12.Items.AddRange(New Object() {"and", "or"})
        Me.cbxc12.Location = New System.Drawing.Point(723, 75)
        Me.cbxc12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc12.Name = "cbxc12"
        Me.cbxc12.Size = New System.Drawing.Size(59, 24)
        Me.cbxc12.TabIndex = 466
        Me.cbxc12.Text = "and"
        '
        'cbxc22
        '
        Me.cbxc22.FormattingEnabled = True
        Me.cbxc22.Items.AddRange(New Object() {"and", "or"})
        Me.cbxc22.Location = New System.Drawing.Point(719, 171)
        Me.cbxc22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc22.Name = "cbxc22"
        Me.cbxc22.Size = New System.Drawing.Size(59, 24)
        Me.cbxc22.TabIndex = 472
        Me.cbxc22.Text = "and"
        '
        'cbxc21
        '
        Me.cbxc21.FormattingEnabled = True
        Me.cbxc21.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc21.Location = New System.Drawing.Point(585, 171)
        Me.cbxc21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc21.Name = "cbxc21"
        Me.cbxc21.Size = New System.Drawing.Size(45, 24)
        Me.cbxc21.TabIndex = 471
        Me.cbxc21.Text = ">="
        '
        'cbxc23
        '
        Me.cbxc23.FormattingEnabled = True
        Me.cbxc23.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc23.Location = New System.Drawing.Point(795, 171)
        Me.cbxc23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc23.Name = "cbxc23"
        Me.cbxc23.Size = New System.Drawing.Size(45, 24)
        Me.cbxc23.TabIndex = 470
        Me.cbxc23.Text = "<="
        '
        'txtc22
        '
        Me.txtc22.Location = New System.Drawing.Point(849, 173)
        Me.txtc22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc22.Name = "txtc22"
        Me.txtc22.Size = New System.Drawing.Size(69, 22)
        Me.txtc22.TabIndex = 469
        '
        'txtc21
        '
        Me.txtc21.Location = New System.Drawing.Point(640, 173)
        Me.txtc21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc21.Name = "txtc21"
        Me.txtc21.Size = New System.Drawing.Size(69, 22)
        Me.txtc21.TabIndex = 468
        '
        'cbxvar2s
        '
        Me.cbxvar2s.FormattingEnabled = True
        Me.cbxvar2s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar2s.Location = New System.Drawing.Point(930, 173)
        Me.cbxvar2s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar2s.Name = "cbxvar2s"
        Me.cbxvar2s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2s.TabIndex = 467
        '
        'cbxc32
        '
        Me.cbxc32.FormattingEnabled = True
        Me.cbxc32.Items.AddRange(New Object() {"and", "or"})
        Me.cbxc32.Location = New System.Drawing.Point(719, 266)
        Me.cbxc32.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc32.Name = "cbxc32"
        Me.cbxc32.Size = New System.Drawing.Size(59, 24)
        Me.cbxc32.TabIndex = 478
        Me.cbxc32.Text = "and"
        '
        'cbxc31
        '
        Me.cbxc31.FormattingEnabled = True
        Me.cbxc31.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc31.Location = New System.Drawing.Point(585, 266)
        Me.cbxc31.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc31.Name = "cbxc31"
        Me.cbxc31.Size = New System.Drawing.Size(45, 24)
        Me.cbxc31.TabIndex = 477
        Me.cbxc31.Text = ">="
        '
        'cbxc33
        '
        Me.cbxc33.FormattingEnabled = True
        Me.cbxc33.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc33.Location = New System.Drawing.Point(795, 266)
        Me.cbxc33.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc33.Name = "cbxc33"
        Me.cbxc33.Size = New System.Drawing.Size(45, 24)
        Me.cbxc33.TabIndex = 476
        Me.cbxc33.Text = "<="
        '
        'txtc32
        '
        Me.txtc32.Location = New System.Drawing.Point(849, 267)
        Me.txtc32.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc32.Name = "txtc32"
        Me.txtc32.Size = New System.Drawing.Size(69, 22)
        Me.txtc32.TabIndex = 475
        '
        'txtc31
        '
        Me.txtc31.Location = New System.Drawing.Point(640, 267)
        Me.txtc31.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc31.Name = "txtc31"
        Me.txtc31.Size = New System.Drawing.Size(69, 22)
        Me.txtc31.TabIndex = 474
        '
        'cbxc42
        '
        Me.cbxc42.FormattingEnabled = True
        Me.cbxc42.Items.AddRange(New Object() {"and", "or"})
        Me.cbxc42.Location = New System.Drawing.Point(723, 367)
        Me.cbxc42.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc42.Name = "cbxc42"
        Me.cbxc42.Size = New System.Drawing.Size(59, 24)
        Me.cbxc42.TabIndex = 484
        Me.cbxc42.Text = "and"
        '
        'cbxc41
        '
        Me.cbxc41.FormattingEnabled = True
        Me.cbxc41.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc41.Location = New System.Drawing.Point(589, 367)
        Me.cbxc41.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc41.Name = "cbxc41"
        Me.cbxc41.Size = New System.Drawing.Size(45, 24)
        Me.cbxc41.TabIndex = 483
        Me.cbxc41.Text = ">="
        '
        'cbxc43
        '
        Me.cbxc43.FormattingEnabled = True
        Me.cbxc43.Items.AddRange(New Object() {">", ">=", "<", "<=", "==", "!="})
        Me.cbxc43.Location = New System.Drawing.Point(799, 367)
        Me.cbxc43.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxc43.Name = "cbxc43"
        Me.cbxc43.Size = New System.Drawing.Size(45, 24)
        Me.cbxc43.TabIndex = 482
        Me.cbxc43.Text = "<="
        '
        'txtc42
        '
        Me.txtc42.Location = New System.Drawing.Point(853, 369)
        Me.txtc42.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc42.Name = "txtc42"
        Me.txtc42.Size = New System.Drawing.Size(69, 22)
        Me.txtc42.TabIndex = 481
        '
        'txtc41
        '
        Me.txtc41.Location = New System.Drawing.Point(644, 369)
        Me.txtc41.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtc41.Name = "txtc41"
        Me.txtc41.Size = New System.Drawing.Size(69, 22)
        Me.txtc41.TabIndex = 480
        '
        'cbxvar4s
        '
        Me.cbxvar4s.FormattingEnabled = True
        Me.cbxvar4s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar4s.Location = New System.Drawing.Point(930, 367)
        Me.cbxvar4s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar4s.Name = "cbxvar4s"
        Me.cbxvar4s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4s.TabIndex = 479
        '
        'xx
        '
        Me.xx.FormattingEnabled = True
        Me.xx.Items.AddRange(New Object() {" ", ")", "))"})
        Me.xx.Location = New System.Drawing.Point(1, 1)
        Me.xx.Name = "xx"
        Me.xx.Size = New System.Drawing.Size(33, 25)
        Me.xx.TabIndex = 459
        '
        'cbxvar1s
        '
        Me.cbxvar1s.FormattingEnabled = True
        Me.cbxvar1s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar1s.Location = New System.Drawing.Point(930, 77)
        Me.cbxvar1s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar1s.Name = "cbxvar1s"
        Me.cbxvar1s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1s.TabIndex = 485
        '
        'cbxvar3s
        '
        Me.cbxvar3s.FormattingEnabled = True
        Me.cbxvar3s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar3s.Location = New System.Drawing.Point(930, 266)
        Me.cbxvar3s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar3s.Name = "cbxvar3s"
        Me.cbxvar3s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3s.TabIndex = 486
        '
        'txbc11
        '
        Me.txbc11.Location = New System.Drawing.Point(603, 64)
        Me.txbc11.Name = "txbc11"
        Me.txbc11.Size = New System.Drawing.Size(53, 22)
        Me.txbc11.TabIndex = 462
        '
        'chkexcludena
        '
        Me.chkexcludena.AutoSize = True
        Me.chkexcludena.Checked = True
        Me.chkexcludena.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkexcludena.Location = New System.Drawing.Point(799, 18)
        Me.chkexcludena.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkexcludena.Name = "chkexcludena"
        Me.chkexcludena.Size = New System.Drawing.Size(128, 21)
        Me.chkexcludena.TabIndex = 487
        Me.chkexcludena.Text = "同时删除缺失值"
        Me.chkexcludena.UseVisualStyleBackColor = True
        '
        'cond_range
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(991, 538)
        Me.Controls.Add(Me.chkexcludena)
        Me.Controls.Add(Me.cbxvar3s)
        Me.Controls.Add(Me.cbxvar1s)
        Me.Controls.Add(Me.cbxc42)
        Me.Controls.Add(Me.cbxc41)
        Me.Controls.Add(Me.cbxc43)
        Me.Controls.Add(Me.txtc42)
        Me.Controls.Add(Me.txtc41)
        Me.Controls.Add(Me.cbxvar4s)
        Me.Controls.Add(Me.cbxc32)
        Me.Controls.Add(Me.cbxc31)
        Me.Controls.Add(Me.cbxc33)
        Me.Controls.Add(Me.txtc32)
        Me.Controls.Add(Me.txtc31)
        Me.Controls.Add(Me.cbxc22)
        Me.Controls.Add(Me.cbxc21)
        Me.Controls.Add(Me.cbxc23)
        Me.Controls.Add(Me.txtc22)
        Me.Controls.Add(Me.txtc21)
        Me.Controls.Add(Me.cbxvar2s)
        Me.Controls.Add(Me.cbxc12)
        Me.Controls.Add(Me.cbxc11)
        Me.Controls.Add(Me.cbxc13)
        Me.Controls.Add(Me.txtc12)
        Me.Controls.Add(Me.txtc11)
        Me.Controls.Add(Me.btnrefresh)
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
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cond_range"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "输入筛选条件（根据变量取值范围）"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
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
    Friend WithEvents txtc11 As System.Windows.Forms.TextBox
    Friend WithEvents txtc12 As System.Windows.Forms.TextBox
    Friend WithEvents cbxc13 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc11 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc12 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc22 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc21 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc23 As System.Windows.Forms.ComboBox
    Friend WithEvents txtc22 As System.Windows.Forms.TextBox
    Friend WithEvents txtc21 As System.Windows.Forms.TextBox
    Friend WithEvents cbxvar2s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc32 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc31 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc33 As System.Windows.Forms.ComboBox
    Friend WithEvents txtc32 As System.Windows.Forms.TextBox
    Friend WithEvents txtc31 As System.Windows.Forms.TextBox
    Friend WithEvents cbxc42 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc41 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxc43 As System.Windows.Forms.ComboBox
    Friend WithEvents txtc42 As System.Windows.Forms.TextBox
    Friend WithEvents txtc41 As System.Windows.Forms.TextBox
    Friend WithEvents cbxvar4s As System.Windows.Forms.ComboBox
    Friend WithEvents xx As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar1s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar3s As System.Windows.Forms.ComboBox
    Friend WithEvents txbc11 As System.Windows.Forms.TextBox
    Friend WithEvents chkexcludena As System.Windows.Forms.CheckBox

End Class
