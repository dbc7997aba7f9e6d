<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class d3_dtadd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(d3_dtadd))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnbrowstothdata = New System.Windows.Forms.Button()
        Me.lbltitle = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtoutdata = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.lblid = New System.Windows.Forms.Label()
        Me.cbxid = New System.Windows.Forms.ComboBox()
        Me.lstdata = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtoutputnotes = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btndeldata = New System.Windows.Forms.Button()
        Me.btnchgoutput = New System.Windows.Forms.Button()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.chkcommonvar = New System.Windows.Forms.CheckBox()
        Me.chkidcompress = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(19, 70)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "*数据文件:"
        '
        'btnbrowstothdata
        '
        Me.btnbrowstothdata.Location = New System.Drawing.Point(792, 63)
        Me.btnbrowstothdata.Margin = New System.Windows.Forms.Padding(4)
        Me.btnbrowstothdata.Name = "btnbrowstothdata"
        Me.btnbrowstothdata.Size = New System.Drawing.Size(101, 28)
        Me.btnbrowstothdata.TabIndex = 2
        Me.btnbrowstothdata.Text = "添加文件"
        Me.btnbrowstothdata.UseVisualStyleBackColor = true
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = true
        Me.lbltitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbltitle.Location = New System.Drawing.Point(16, 24)
        Me.lbltitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(190, 17)
        Me.lbltitle.TabIndex = 380
        Me.lbltitle.Text = "链接数据文件 (增加记录数)"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(635, 485)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(124, 52)
        Me.btnOK.TabIndex = 381
        Me.btnOK.Text = "运行"
        Me.btnOK.UseVisualStyleBackColor = true
        '
        'txtoutdata
        '
        Me.txtoutdata.Location = New System.Drawing.Point(316, 509)
        Me.txtoutdata.Margin = New System.Windows.Forms.Padding(4)
        Me.txtoutdata.Name = "txtoutdata"
        Me.txtoutdata.Size = New System.Drawing.Size(245, 22)
        Me.txtoutdata.TabIndex = 384
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(312, 485)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 17)
        Me.Label5.TabIndex = 385
        Me.Label5.Text = "输出数据文件名："
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(571, 512)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 17)
        Me.Label6.TabIndex = 386
        Me.Label6.Text = ".xls"
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(767, 485)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(127, 52)
        Me.btncancel.TabIndex = 389
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = true
        '
        'lblid
        '
        Me.lblid.AutoSize = true
        Me.lblid.Location = New System.Drawing.Point(16, 484)
        Me.lblid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblid.Name = "lblid"
        Me.lblid.Size = New System.Drawing.Size(106, 17)
        Me.lblid.TabIndex = 394
        Me.lblid.Text = "研究对象编号："
        '
        'cbxid
        '
        Me.cbxid.AllowDrop = true
        Me.cbxid.FormattingEnabled = true
        Me.cbxid.Location = New System.Drawing.Point(20, 508)
        Me.cbxid.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxid.Name = "cbxid"
        Me.cbxid.Size = New System.Drawing.Size(287, 24)
        Me.cbxid.TabIndex = 393
        Me.cbxid.TabStop = false
        '
        'lstdata
        '
        Me.lstdata.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lstdata.FullRowSelect = true
        Me.lstdata.GridLines = true
        Me.lstdata.Location = New System.Drawing.Point(20, 96)
        Me.lstdata.Margin = New System.Windows.Forms.Padding(4)
        Me.lstdata.Name = "lstdata"
        Me.lstdata.Size = New System.Drawing.Size(872, 309)
        Me.lstdata.TabIndex = 397
        Me.lstdata.UseCompatibleStateImageBehavior = false
        Me.lstdata.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "数据文件名"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 542
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "输出选择*"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 78
        '
        'txtoutputnotes
        '
        Me.txtoutputnotes.BackColor = System.Drawing.SystemColors.Control
        Me.txtoutputnotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtoutputnotes.Enabled = false
        Me.txtoutputnotes.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.txtoutputnotes.Location = New System.Drawing.Point(23, 413)
        Me.txtoutputnotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtoutputnotes.Multiline = true
        Me.txtoutputnotes.Name = "txtoutputnotes"
        Me.txtoutputnotes.Size = New System.Drawing.Size(871, 44)
        Me.txtoutputnotes.TabIndex = 399
        Me.txtoutputnotes.Text = "* 输出选择: 1=输出编码须存在于所选的数据文件中; 0=输出编码不在所选的数据文件中; .= 输出编码"& _ 
    "可在可不在所选的数据文件中"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 200
        '
        'btndeldata
        '
        Me.btndeldata.Location = New System.Drawing.Point(683, 63)
        Me.btndeldata.Margin = New System.Windows.Forms.Padding(4)
        Me.btndeldata.Name = "btndeldata"
        Me.btndeldata.Size = New System.Drawing.Size(101, 28)
        Me.btndeldata.TabIndex = 400
        Me.btndeldata.Text = "删除文件"
        Me.btndeldata.UseVisualStyleBackColor = true
        '
        'btnchgoutput
        '
        Me.btnchgoutput.Location = New System.Drawing.Point(520, 63)
        Me.btnchgoutput.Margin = New System.Windows.Forms.Padding(4)
        Me.btnchgoutput.Name = "btnchgoutput"
        Me.btnchgoutput.Size = New System.Drawing.Size(155, 28)
        Me.btnchgoutput.TabIndex = 401
        Me.btnchgoutput.Text = "修改输出记录"
        Me.btnchgoutput.UseVisualStyleBackColor = true
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(853, 15)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(40, 32)
        Me.btnaboutme.TabIndex = 402
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = false
        '
        'chkcommonvar
        '
        Me.chkcommonvar.AutoSize = true
        Me.chkcommonvar.Location = New System.Drawing.Point(277, 69)
        Me.chkcommonvar.Margin = New System.Windows.Forms.Padding(4)
        Me.chkcommonvar.Name = "chkcommonvar"
        Me.chkcommonvar.Size = New System.Drawing.Size(142, 21)
        Me.chkcommonvar.TabIndex = 404
        Me.chkcommonvar.Text = "只输出共同的变量"
        Me.chkcommonvar.UseVisualStyleBackColor = true
        '
        'chkidcompress
        '
        Me.chkidcompress.AutoSize = true
        Me.chkidcompress.Location = New System.Drawing.Point(20, 543)
        Me.chkidcompress.Margin = New System.Windows.Forms.Padding(4)
        Me.chkidcompress.Name = "chkidcompress"
        Me.chkidcompress.Size = New System.Drawing.Size(170, 21)
        Me.chkidcompress.TabIndex = 405
        Me.chkidcompress.Text = "压缩编号前后所有空格"
        Me.chkidcompress.UseVisualStyleBackColor = true
        '
        'd3_dtadd
        '
        Me.AllowDrop = true
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = true
        Me.AutoSize = true
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(928, 602)
        Me.ControlBox = false
        Me.Controls.Add(Me.chkidcompress)
        Me.Controls.Add(Me.chkcommonvar)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.btnchgoutput)
        Me.Controls.Add(Me.btndeldata)
        Me.Controls.Add(Me.txtoutputnotes)
        Me.Controls.Add(Me.lstdata)
        Me.Controls.Add(Me.lblid)
        Me.Controls.Add(Me.cbxid)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtoutdata)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.btnbrowstothdata)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "d3_dtadd"
        Me.ShowIcon = false
        Me.Text = " "
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnbrowstothdata As System.Windows.Forms.Button
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtoutdata As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents lblid As System.Windows.Forms.Label
    Friend WithEvents cbxid As System.Windows.Forms.ComboBox
    Friend WithEvents lstdata As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtoutputnotes As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btndeldata As System.Windows.Forms.Button
    Friend WithEvents btnchgoutput As System.Windows.Forms.Button
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents chkcommonvar As System.Windows.Forms.CheckBox
    Friend WithEvents chkidcompress As System.Windows.Forms.CheckBox
End Class
