<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cond_missing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cond_missing))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lstvars = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtvar1 = New System.Windows.Forms.TextBox()
        Me.btnvar1 = New System.Windows.Forms.Button()
        Me.chknmiss1 = New System.Windows.Forms.CheckBox()
        Me.chkmiss1 = New System.Windows.Forms.CheckBox()
        Me.chkor1 = New System.Windows.Forms.CheckBox()
        Me.chkand1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkor2 = New System.Windows.Forms.CheckBox()
        Me.chkand2 = New System.Windows.Forms.CheckBox()
        Me.chkmiss2 = New System.Windows.Forms.CheckBox()
        Me.chknmiss2 = New System.Windows.Forms.CheckBox()
        Me.btnvar2 = New System.Windows.Forms.Button()
        Me.txtvar2 = New System.Windows.Forms.TextBox()
        Me.chkor3 = New System.Windows.Forms.CheckBox()
        Me.chkand3 = New System.Windows.Forms.CheckBox()
        Me.chkmiss3 = New System.Windows.Forms.CheckBox()
        Me.chknmiss3 = New System.Windows.Forms.CheckBox()
        Me.btnvar3 = New System.Windows.Forms.Button()
        Me.txtvar3 = New System.Windows.Forms.TextBox()
        Me.chkmiss4 = New System.Windows.Forms.CheckBox()
        Me.chknmiss4 = New System.Windows.Forms.CheckBox()
        Me.btnvar4 = New System.Windows.Forms.Button()
        Me.txtvar4 = New System.Windows.Forms.TextBox()
        Me.txtcond = New System.Windows.Forms.TextBox()
        Me.lblcondexpr = New System.Windows.Forms.Label()
        Me.cbxvar1 = New System.Windows.Forms.ComboBox()
        Me.cbxvar2 = New System.Windows.Forms.ComboBox()
        Me.cbxvar3 = New System.Windows.Forms.ComboBox()
        Me.cbxvar4 = New System.Windows.Forms.ComboBox()
        Me.cbxvar1s = New System.Windows.Forms.ComboBox()
        Me.cbxvar2s = New System.Windows.Forms.ComboBox()
        Me.cbxvar3s = New System.Windows.Forms.ComboBox()
        Me.cbxvar4s = New System.Windows.Forms.ComboBox()
        Me.btnrefresh = New System.Windows.Forms.Button()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(335, 477)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(206, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(7, 4)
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
        Me.Cancel_Button.Location = New System.Drawing.Point(110, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'lstvars
        '
        Me.lstvars.AllowDrop = True
        Me.lstvars.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6})
        Me.lstvars.FullRowSelect = True
        Me.lstvars.Location = New System.Drawing.Point(16, 31)
        Me.lstvars.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstvars.Name = "lstvars"
        Me.lstvars.Size = New System.Drawing.Size(294, 373)
        Me.lstvars.TabIndex = 379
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
        'txtvar1
        '
        Me.txtvar1.Location = New System.Drawing.Point(431, 78)
        Me.txtvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar1.Name = "txtvar1"
        Me.txtvar1.Size = New System.Drawing.Size(204, 22)
        Me.txtvar1.TabIndex = 380
        '
        'btnvar1
        '
        Me.btnvar1.Location = New System.Drawing.Point(335, 74)
        Me.btnvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar1.Name = "btnvar1"
        Me.btnvar1.Size = New System.Drawing.Size(36, 28)
        Me.btnvar1.TabIndex = 381
        Me.btnvar1.Text = ">"
        Me.btnvar1.UseVisualStyleBackColor = True
        '
        'chknmiss1
        '
        Me.chknmiss1.AutoSize = True
        Me.chknmiss1.Location = New System.Drawing.Point(659, 82)
        Me.chknmiss1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chknmiss1.Name = "chknmiss1"
        Me.chknmiss1.Size = New System.Drawing.Size(72, 21)
        Me.chknmiss1.TabIndex = 382
        Me.chknmiss1.Text = "非缺失"
        Me.chknmiss1.UseVisualStyleBackColor = True
        '
        'chkmiss1
        '
        Me.chkmiss1.AutoSize = True
        Me.chkmiss1.Location = New System.Drawing.Point(750, 82)
        Me.chkmiss1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkmiss1.Name = "chkmiss1"
        Me.chkmiss1.Size = New System.Drawing.Size(58, 21)
        Me.chkmiss1.TabIndex = 383
        Me.chkmiss1.Text = "缺失"
        Me.chkmiss1.UseVisualStyleBackColor = True
        '
        'chkor1
        '
        Me.chkor1.AutoSize = True
        Me.chkor1.Location = New System.Drawing.Point(659, 122)
        Me.chkor1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor1.Name = "chkor1"
        Me.chkor1.Size = New System.Drawing.Size(44, 21)
        Me.chkor1.TabIndex = 385
        Me.chkor1.Text = "或"
        Me.chkor1.UseVisualStyleBackColor = True
        '
        'chkand1
        '
        Me.chkand1.AutoSize = True
        Me.chkand1.Location = New System.Drawing.Point(530, 122)
        Me.chkand1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand1.Name = "chkand1"
        Me.chkand1.Size = New System.Drawing.Size(44, 21)
        Me.chkand1.TabIndex = 384
        Me.chkand1.Text = "和"
        Me.chkand1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(419, 40)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 386
        Me.Label1.Text = "所选的变量名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(709, 40)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 17)
        Me.Label2.TabIndex = 387
        Me.Label2.Text = "条件"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 388
        Me.Label3.Text = "所有变量名："
        '
        'chkor2
        '
        Me.chkor2.AutoSize = True
        Me.chkor2.Location = New System.Drawing.Point(659, 223)
        Me.chkor2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor2.Name = "chkor2"
        Me.chkor2.Size = New System.Drawing.Size(44, 21)
        Me.chkor2.TabIndex = 394
        Me.chkor2.Text = "或"
        Me.chkor2.UseVisualStyleBackColor = True
        '
        'chkand2
        '
        Me.chkand2.AutoSize = True
        Me.chkand2.Location = New System.Drawing.Point(530, 223)
        Me.chkand2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand2.Name = "chkand2"
        Me.chkand2.Size = New System.Drawing.Size(44, 21)
        Me.chkand2.TabIndex = 393
        Me.chkand2.Text = "和"
        Me.chkand2.UseVisualStyleBackColor = True
        '
        'chkmiss2
        '
        Me.chkmiss2.AutoSize = True
        Me.chkmiss2.Location = New System.Drawing.Point(750, 179)
        Me.chkmiss2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkmiss2.Name = "chkmiss2"
        Me.chkmiss2.Size = New System.Drawing.Size(58, 21)
        Me.chkmiss2.TabIndex = 392
        Me.chkmiss2.Text = "缺失"
        Me.chkmiss2.UseVisualStyleBackColor = True
        '
        'chknmiss2
        '
        Me.chknmiss2.AutoSize = True
        Me.chknmiss2.Location = New System.Drawing.Point(659, 179)
        Me.chknmiss2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chknmiss2.Name = "chknmiss2"
        Me.chknmiss2.Size = New System.Drawing.Size(72, 21)
        Me.chknmiss2.TabIndex = 391
        Me.chknmiss2.Text = "非缺失"
        Me.chknmiss2.UseVisualStyleBackColor = True
        '
        'btnvar2
        '
        Me.btnvar2.Location = New System.Drawing.Point(335, 172)
        Me.btnvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar2.Name = "btnvar2"
        Me.btnvar2.Size = New System.Drawing.Size(36, 28)
        Me.btnvar2.TabIndex = 390
        Me.btnvar2.Text = ">"
        Me.btnvar2.UseVisualStyleBackColor = True
        '
        'txtvar2
        '
        Me.txtvar2.Location = New System.Drawing.Point(431, 175)
        Me.txtvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar2.Name = "txtvar2"
        Me.txtvar2.Size = New System.Drawing.Size(204, 22)
        Me.txtvar2.TabIndex = 389
        '
        'chkor3
        '
        Me.chkor3.AutoSize = True
        Me.chkor3.Location = New System.Drawing.Point(659, 319)
        Me.chkor3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkor3.Name = "chkor3"
        Me.chkor3.Size = New System.Drawing.Size(44, 21)
        Me.chkor3.TabIndex = 400
        Me.chkor3.Text = "或"
        Me.chkor3.UseVisualStyleBackColor = True
        '
        'chkand3
        '
        Me.chkand3.AutoSize = True
        Me.chkand3.Location = New System.Drawing.Point(530, 319)
        Me.chkand3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkand3.Name = "chkand3"
        Me.chkand3.Size = New System.Drawing.Size(44, 21)
        Me.chkand3.TabIndex = 399
        Me.chkand3.Text = "和"
        Me.chkand3.UseVisualStyleBackColor = True
        '
        'chkmiss3
        '
        Me.chkmiss3.AutoSize = True
        Me.chkmiss3.Location = New System.Drawing.Point(750, 275)
        Me.chkmiss3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkmiss3.Name = "chkmiss3"
        Me.chkmiss3.Size = New System.Drawing.Size(58, 21)
        Me.chkmiss3.TabIndex = 398
        Me.chkmiss3.Text = "缺失"
        Me.chkmiss3.UseVisualStyleBackColor = True
        '
        'chknmiss3
        '
        Me.chknmiss3.AutoSize = True
        Me.chknmiss3.Location = New System.Drawing.Point(659, 275)
        Me.chknmiss3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chknmiss3.Name = "chknmiss3"
        Me.chknmiss3.Size = New System.Drawing.Size(72, 21)
        Me.chknmiss3.TabIndex = 397
        Me.chknmiss3.Text = "非缺失"
        Me.chknmiss3.UseVisualStyleBackColor = True
        '
        'btnvar3
        '
        Me.btnvar3.Location = New System.Drawing.Point(335, 268)
        Me.btnvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar3.Name = "btnvar3"
        Me.btnvar3.Size = New System.Drawing.Size(36, 28)
        Me.btnvar3.TabIndex = 396
        Me.btnvar3.Text = ">"
        Me.btnvar3.UseVisualStyleBackColor = True
        '
        'txtvar3
        '
        Me.txtvar3.Location = New System.Drawing.Point(431, 271)
        Me.txtvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar3.Name = "txtvar3"
        Me.txtvar3.Size = New System.Drawing.Size(204, 22)
        Me.txtvar3.TabIndex = 395
        '
        'chkmiss4
        '
        Me.chkmiss4.AutoSize = True
        Me.chkmiss4.Location = New System.Drawing.Point(750, 376)
        Me.chkmiss4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkmiss4.Name = "chkmiss4"
        Me.chkmiss4.Size = New System.Drawing.Size(58, 21)
        Me.chkmiss4.TabIndex = 404
        Me.chkmiss4.Text = "缺失"
        Me.chkmiss4.UseVisualStyleBackColor = True
        '
        'chknmiss4
        '
        Me.chknmiss4.AutoSize = True
        Me.chknmiss4.Location = New System.Drawing.Point(659, 376)
        Me.chknmiss4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chknmiss4.Name = "chknmiss4"
        Me.chknmiss4.Size = New System.Drawing.Size(72, 21)
        Me.chknmiss4.TabIndex = 403
        Me.chknmiss4.Text = "非缺失"
        Me.chknmiss4.UseVisualStyleBackColor = True
        '
        'btnvar4
        '
        Me.btnvar4.Location = New System.Drawing.Point(335, 369)
        Me.btnvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnvar4.Name = "btnvar4"
        Me.btnvar4.Size = New System.Drawing.Size(36, 28)
        Me.btnvar4.TabIndex = 402
        Me.btnvar4.Text = ">"
        Me.btnvar4.UseVisualStyleBackColor = True
        '
        'txtvar4
        '
        Me.txtvar4.Location = New System.Drawing.Point(431, 373)
        Me.txtvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtvar4.Name = "txtvar4"
        Me.txtvar4.Size = New System.Drawing.Size(204, 22)
        Me.txtvar4.TabIndex = 401
        '
        'txtcond
        '
        Me.txtcond.Location = New System.Drawing.Point(16, 436)
        Me.txtcond.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtcond.Name = "txtcond"
        Me.txtcond.ReadOnly = True
        Me.txtcond.Size = New System.Drawing.Size(866, 22)
        Me.txtcond.TabIndex = 411
        '
        'lblcondexpr
        '
        Me.lblcondexpr.AutoSize = True
        Me.lblcondexpr.ForeColor = System.Drawing.Color.Blue
        Me.lblcondexpr.Location = New System.Drawing.Point(17, 416)
        Me.lblcondexpr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcondexpr.Name = "lblcondexpr"
        Me.lblcondexpr.Size = New System.Drawing.Size(106, 17)
        Me.lblcondexpr.TabIndex = 412
        Me.lblcondexpr.Text = "查看条件语句："
        '
        'cbxvar1
        '
        Me.cbxvar1.FormattingEnabled = True
        Me.cbxvar1.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar1.Location = New System.Drawing.Point(379, 77)
        Me.cbxvar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar1.Name = "cbxvar1"
        Me.cbxvar1.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1.TabIndex = 415
        '
        'cbxvar2
        '
        Me.cbxvar2.FormattingEnabled = True
        Me.cbxvar2.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar2.Location = New System.Drawing.Point(379, 175)
        Me.cbxvar2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar2.Name = "cbxvar2"
        Me.cbxvar2.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2.TabIndex = 416
        '
        'cbxvar3
        '
        Me.cbxvar3.FormattingEnabled = True
        Me.cbxvar3.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar3.Location = New System.Drawing.Point(379, 271)
        Me.cbxvar3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar3.Name = "cbxvar3"
        Me.cbxvar3.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3.TabIndex = 417
        '
        'cbxvar4
        '
        Me.cbxvar4.FormattingEnabled = True
        Me.cbxvar4.Items.AddRange(New Object() {" ", "(", "(("})
        Me.cbxvar4.Location = New System.Drawing.Point(379, 371)
        Me.cbxvar4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar4.Name = "cbxvar4"
        Me.cbxvar4.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4.TabIndex = 418
        '
        'cbxvar1s
        '
        Me.cbxvar1s.FormattingEnabled = True
        Me.cbxvar1s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar1s.Location = New System.Drawing.Point(839, 78)
        Me.cbxvar1s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar1s.Name = "cbxvar1s"
        Me.cbxvar1s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar1s.TabIndex = 419
        '
        'cbxvar2s
        '
        Me.cbxvar2s.FormattingEnabled = True
        Me.cbxvar2s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar2s.Location = New System.Drawing.Point(839, 174)
        Me.cbxvar2s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar2s.Name = "cbxvar2s"
        Me.cbxvar2s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar2s.TabIndex = 420
        '
        'cbxvar3s
        '
        Me.cbxvar3s.FormattingEnabled = True
        Me.cbxvar3s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar3s.Location = New System.Drawing.Point(839, 270)
        Me.cbxvar3s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar3s.Name = "cbxvar3s"
        Me.cbxvar3s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar3s.TabIndex = 421
        '
        'cbxvar4s
        '
        Me.cbxvar4s.FormattingEnabled = True
        Me.cbxvar4s.Items.AddRange(New Object() {" ", ")", "))"})
        Me.cbxvar4s.Location = New System.Drawing.Point(839, 374)
        Me.cbxvar4s.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxvar4s.Name = "cbxvar4s"
        Me.cbxvar4s.Size = New System.Drawing.Size(43, 24)
        Me.cbxvar4s.TabIndex = 422
        '
        'btnrefresh
        '
        Me.btnrefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnrefresh.Location = New System.Drawing.Point(16, 485)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(160, 28)
        Me.btnrefresh.TabIndex = 423
        Me.btnrefresh.Text = "刷新所有选项"
        Me.btnrefresh.UseVisualStyleBackColor = True
        '
        'cond_missing
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(916, 536)
        Me.Controls.Add(Me.btnrefresh)
        Me.Controls.Add(Me.cbxvar4s)
        Me.Controls.Add(Me.cbxvar3s)
        Me.Controls.Add(Me.cbxvar2s)
        Me.Controls.Add(Me.cbxvar1s)
        Me.Controls.Add(Me.cbxvar4)
        Me.Controls.Add(Me.cbxvar3)
        Me.Controls.Add(Me.cbxvar2)
        Me.Controls.Add(Me.cbxvar1)
        Me.Controls.Add(Me.lblcondexpr)
        Me.Controls.Add(Me.txtcond)
        Me.Controls.Add(Me.chkmiss4)
        Me.Controls.Add(Me.chknmiss4)
        Me.Controls.Add(Me.btnvar4)
        Me.Controls.Add(Me.txtvar4)
        Me.Controls.Add(Me.chkor3)
        Me.Controls.Add(Me.chkand3)
        Me.Controls.Add(Me.chkmiss3)
        Me.Controls.Add(Me.chknmiss3)
        Me.Controls.Add(Me.btnvar3)
        Me.Controls.Add(Me.txtvar3)
        Me.Controls.Add(Me.chkor2)
        Me.Controls.Add(Me.chkand2)
        Me.Controls.Add(Me.chkmiss2)
        Me.Controls.Add(Me.chknmiss2)
        Me.Controls.Add(Me.btnvar2)
        Me.Controls.Add(Me.txtvar2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkor1)
        Me.Controls.Add(Me.chkand1)
        Me.Controls.Add(Me.chkmiss1)
        Me.Controls.Add(Me.chknmiss1)
        Me.Controls.Add(Me.btnvar1)
        Me.Controls.Add(Me.txtvar1)
        Me.Controls.Add(Me.lstvars)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cond_missing"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "输入筛选条件（根据变量缺失情况）"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lstvars As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtvar1 As System.Windows.Forms.TextBox
    Friend WithEvents btnvar1 As System.Windows.Forms.Button
    Friend WithEvents chknmiss1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkmiss1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkor1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkor2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkmiss2 As System.Windows.Forms.CheckBox
    Friend WithEvents chknmiss2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar2 As System.Windows.Forms.Button
    Friend WithEvents txtvar2 As System.Windows.Forms.TextBox
    Friend WithEvents chkor3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkand3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkmiss3 As System.Windows.Forms.CheckBox
    Friend WithEvents chknmiss3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar3 As System.Windows.Forms.Button
    Friend WithEvents txtvar3 As System.Windows.Forms.TextBox
    Friend WithEvents chkmiss4 As System.Windows.Forms.CheckBox
    Friend WithEvents chknmiss4 As System.Windows.Forms.CheckBox
    Friend WithEvents btnvar4 As System.Windows.Forms.Button
    Friend WithEvents txtvar4 As System.Windows.Forms.TextBox
    Friend WithEvents txtcond As System.Windows.Forms.TextBox
    Friend WithEvents lblcondexpr As System.Windows.Forms.Label
    Friend WithEvents cbxvar1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar1s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar2s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar3s As System.Windows.Forms.ComboBox
    Friend WithEvents cbxvar4s As System.Windows.Forms.ComboBox
    Friend WithEvents btnrefresh As System.Windows.Forms.Button

End Class
