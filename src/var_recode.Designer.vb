<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class var_recode
    Inherits System.Windows.Forms.Form

    'Form1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(var_recode))
        Me.lstoldcode = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstnewcode = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.lbloldname = New System.Windows.Forms.Label()
        Me.lblnewname = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.txtmsg = New System.Windows.Forms.TextBox()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.chkgrpstat = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstall = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxstat = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lstoldcode
        '
        Me.lstoldcode.FormattingEnabled = True
        Me.lstoldcode.ItemHeight = 16
        Me.lstoldcode.Location = New System.Drawing.Point(9, 75)
        Me.lstoldcode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstoldcode.Name = "lstoldcode"
        Me.lstoldcode.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstoldcode.Size = New System.Drawing.Size(211, 244)
        Me.lstoldcode.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "原取值编码"
        '
        'lstnewcode
        '
        Me.lstnewcode.FormattingEnabled = True
        Me.lstnewcode.ItemHeight = 16
        Me.lstnewcode.Location = New System.Drawing.Point(228, 76)
        Me.lstnewcode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstnewcode.Name = "lstnewcode"
        Me.lstnewcode.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstnewcode.Size = New System.Drawing.Size(211, 244)
        Me.lstnewcode.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(225, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "新取值编码"
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(307, 389)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(132, 51)
        Me.btnsave.TabIndex = 6
        Me.btnsave.Text = "保存"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'lbloldname
        '
        Me.lbloldname.AutoSize = True
        Me.lbloldname.Location = New System.Drawing.Point(5, 42)
        Me.lbloldname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbloldname.Name = "lbloldname"
        Me.lbloldname.Size = New System.Drawing.Size(67, 17)
        Me.lbloldname.TabIndex = 7
        Me.lbloldname.Text = "var name"
        '
        'lblnewname
        '
        Me.lblnewname.AutoSize = True
        Me.lblnewname.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblnewname.Location = New System.Drawing.Point(225, 42)
        Me.lblnewname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblnewname.Name = "lblnewname"
        Me.lblnewname.Size = New System.Drawing.Size(96, 17)
        Me.lblnewname.TabIndex = 8
        Me.lblnewname.Text = "new var name"
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(462, 389)
        Me.btnexit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(132, 51)
        Me.btnexit.TabIndex = 9
        Me.btnexit.Text = "取消"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'txtmsg
        '
        Me.txtmsg.BackColor = System.Drawing.SystemColors.Control
        Me.txtmsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtmsg.Location = New System.Drawing.Point(9, 325)
        Me.txtmsg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtmsg.Multiline = True
        Me.txtmsg.Name = "txtmsg"
        Me.txtmsg.Size = New System.Drawing.Size(679, 56)
        Me.txtmsg.TabIndex = 10
        '
        'cms
        '
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(61, 4)
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(654, 4)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(36, 28)
        Me.btnaboutme.TabIndex = 419
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'chkgrpstat
        '
        Me.chkgrpstat.AutoSize = True
        Me.chkgrpstat.Location = New System.Drawing.Point(462, 51)
        Me.chkgrpstat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkgrpstat.Name = "chkgrpstat"
        Me.chkgrpstat.Size = New System.Drawing.Size(128, 21)
        Me.chkgrpstat.TabIndex = 425
        Me.chkgrpstat.Text = "取用另一变量的"
        Me.chkgrpstat.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(458, 302)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 17)
        Me.Label5.TabIndex = 424
        Me.Label5.Text = "作为取值编码"
        '
        'lstall
        '
        Me.lstall.FormattingEnabled = True
        Me.lstall.ItemHeight = 16
        Me.lstall.Location = New System.Drawing.Point(462, 119)
        Me.lstall.Name = "lstall"
        Me.lstall.Size = New System.Drawing.Size(227, 180)
        Me.lstall.TabIndex = 423
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(458, 87)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 17)
        Me.Label4.TabIndex = 422
        Me.Label4.Text = "另一变量名："
        '
        'cbxstat
        '
        Me.cbxstat.FormattingEnabled = True
        Me.cbxstat.Items.AddRange(New Object() {"中位数", "均数"})
        Me.cbxstat.Location = New System.Drawing.Point(607, 48)
        Me.cbxstat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbxstat.Name = "cbxstat"
        Me.cbxstat.Size = New System.Drawing.Size(81, 24)
        Me.cbxstat.TabIndex = 421
        '
        'var_recode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(726, 453)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkgrpstat)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lstall)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbxstat)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.lblnewname)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.txtmsg)
        Me.Controls.Add(Me.lbloldname)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstnewcode)
        Me.Controls.Add(Me.lstoldcode)
        Me.Controls.Add(Me.btnsave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "var_recode"
        Me.Text = "分类变量取值重组"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstoldcode As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstnewcode As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents lbloldname As System.Windows.Forms.Label
    Friend WithEvents lblnewname As System.Windows.Forms.Label
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents txtmsg As System.Windows.Forms.TextBox
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents chkgrpstat As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lstall As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxstat As System.Windows.Forms.ComboBox
End Class
