<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class a1_newproject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(a1_newproject))
        Me.txtssdname = New System.Windows.Forms.ComboBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnopen = New System.Windows.Forms.Button()
        Me.btnbrowsewkpath = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtwkpath = New System.Windows.Forms.TextBox()
        Me.lblwkpath = New System.Windows.Forms.Label()
        Me.txtprojdesp = New System.Windows.Forms.TextBox()
        Me.lblprojdesp = New System.Windows.Forms.Label()
        Me.txtprojname = New System.Windows.Forms.TextBox()
        Me.lblprojname = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblRrun = New System.Windows.Forms.Label()
        Me.btntxtformat = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnbrowsedata = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btncreate = New System.Windows.Forms.Button()
        Me.btnaboutme = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.newprojinfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtssdname
        '
        Me.txtssdname.FormattingEnabled = True
        Me.txtssdname.Location = New System.Drawing.Point(34, 117)
        Me.txtssdname.Margin = New System.Windows.Forms.Padding(6)
        Me.txtssdname.MaxDropDownItems = 10
        Me.txtssdname.Name = "txtssdname"
        Me.txtssdname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtssdname.Size = New System.Drawing.Size(1164, 33)
        Me.txtssdname.TabIndex = 4
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(1038, 471)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(6)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(306, 79)
        Me.btncancel.TabIndex = 7
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnopen
        '
        Me.btnopen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnopen.Location = New System.Drawing.Point(684, 471)
        Me.btnopen.Margin = New System.Windows.Forms.Padding(6)
        Me.btnopen.Name = "btnopen"
        Me.btnopen.Size = New System.Drawing.Size(306, 79)
        Me.btnopen.TabIndex = 6
        Me.btnopen.Text = "读取数据文件"
        Me.btnopen.UseVisualStyleBackColor = True
        '
        'btnbrowsewkpath
        '
        Me.btnbrowsewkpath.Location = New System.Drawing.Point(1218, 294)
        Me.btnbrowsewkpath.Margin = New System.Windows.Forms.Padding(6)
        Me.btnbrowsewkpath.Name = "btnbrowsewkpath"
        Me.btnbrowsewkpath.Size = New System.Drawing.Size(126, 44)
        Me.btnbrowsewkpath.TabIndex = 3
        Me.btnbrowsewkpath.Text = "浏览"
        Me.btnbrowsewkpath.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 87)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(653, 25)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "要分析的数据文件 (.Rdata, .xls, .csv, .txt, .sav, .dat, .sas7bdat, xpt):"
        '
        'txtwkpath
        '
        Me.txtwkpath.Location = New System.Drawing.Point(34, 298)
        Me.txtwkpath.Margin = New System.Windows.Forms.Padding(6)
        Me.txtwkpath.Name = "txtwkpath"
        Me.txtwkpath.Size = New System.Drawing.Size(1164, 31)
        Me.txtwkpath.TabIndex = 2
        '
        'lblwkpath
        '
        Me.lblwkpath.AutoSize = True
        Me.lblwkpath.Location = New System.Drawing.Point(28, 268)
        Me.lblwkpath.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblwkpath.Name = "lblwkpath"
        Me.lblwkpath.Size = New System.Drawing.Size(306, 25)
        Me.lblwkpath.TabIndex = 19
        Me.lblwkpath.Text = "分析结果存放目录（工作目录）"
        '
        'txtprojdesp
        '
        Me.txtprojdesp.Location = New System.Drawing.Point(380, 405)
        Me.txtprojdesp.Margin = New System.Windows.Forms.Padding(6)
        Me.txtprojdesp.Multiline = True
        Me.txtprojdesp.Name = "txtprojdesp"
        Me.txtprojdesp.Size = New System.Drawing.Size(960, 35)
        Me.txtprojdesp.TabIndex = 1
        '
        'lblprojdesp
        '
        Me.lblprojdesp.AutoSize = True
        Me.lblprojdesp.Location = New System.Drawing.Point(374, 374)
        Me.lblprojdesp.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblprojdesp.Name = "lblprojdesp"
        Me.lblprojdesp.Size = New System.Drawing.Size(117, 25)
        Me.lblprojdesp.TabIndex = 17
        Me.lblprojdesp.Text = "项目描述："
        '
        'txtprojname
        '
        Me.txtprojname.Location = New System.Drawing.Point(34, 405)
        Me.txtprojname.Margin = New System.Windows.Forms.Padding(6)
        Me.txtprojname.Name = "txtprojname"
        Me.txtprojname.Size = New System.Drawing.Size(190, 31)
        Me.txtprojname.TabIndex = 0
        '
        'lblprojname
        '
        Me.lblprojname.AutoSize = True
        Me.lblprojname.Location = New System.Drawing.Point(32, 374)
        Me.lblprojname.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblprojname.Name = "lblprojname"
        Me.lblprojname.Size = New System.Drawing.Size(117, 25)
        Me.lblprojname.TabIndex = 14
        Me.lblprojname.Text = "项目名称："
        '
        'lblRrun
        '
        Me.lblRrun.AutoSize = True
        Me.lblRrun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRrun.ForeColor = System.Drawing.Color.Red
        Me.lblRrun.Location = New System.Drawing.Point(1123, 693)
        Me.lblRrun.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblRrun.Name = "lblRrun"
        Me.lblRrun.Size = New System.Drawing.Size(247, 30)
        Me.lblRrun.TabIndex = 24
        Me.lblRrun.Text = "正在运行，请等待！"
        '
        'btntxtformat
        '
        Me.btntxtformat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btntxtformat.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btntxtformat.Location = New System.Drawing.Point(720, 190)
        Me.btntxtformat.Margin = New System.Windows.Forms.Padding(6)
        Me.btntxtformat.Name = "btntxtformat"
        Me.btntxtformat.Size = New System.Drawing.Size(448, 44)
        Me.btntxtformat.TabIndex = 33
        Me.btntxtformat.Text = ">> 定义文本文件格式"
        Me.btntxtformat.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(240, 411)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 25)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = ".ini"
        '
        'btnbrowsedata
        '
        Me.btnbrowsedata.Location = New System.Drawing.Point(1218, 113)
        Me.btnbrowsedata.Margin = New System.Windows.Forms.Padding(6)
        Me.btnbrowsedata.Name = "btnbrowsedata"
        Me.btnbrowsedata.Size = New System.Drawing.Size(126, 44)
        Me.btnbrowsedata.TabIndex = 41
        Me.btnbrowsedata.Text = "浏览"
        Me.btnbrowsedata.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btncreate
        '
        Me.btncreate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btncreate.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btncreate.Location = New System.Drawing.Point(186, 190)
        Me.btncreate.Margin = New System.Windows.Forms.Padding(6)
        Me.btncreate.Name = "btncreate"
        Me.btncreate.Size = New System.Drawing.Size(448, 44)
        Me.btncreate.TabIndex = 44
        Me.btncreate.Text = "通过复制粘贴创建数据文件 "
        Me.btncreate.UseVisualStyleBackColor = True
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(1284, 28)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(6)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(60, 50)
        Me.btnaboutme.TabIndex = 372
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 200
        '
        'newprojinfo
        '
        Me.newprojinfo.Name = "newprojinfo"
        Me.newprojinfo.Size = New System.Drawing.Size(190, 32)
        Me.newprojinfo.Text = "打开新数据文件"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.newprojinfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 792)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 28, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1419, 37)
        Me.StatusStrip1.TabIndex = 373
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'a1_newproject
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1419, 829)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.btncreate)
        Me.Controls.Add(Me.btnbrowsedata)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btntxtformat)
        Me.Controls.Add(Me.lblRrun)
        Me.Controls.Add(Me.txtssdname)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnopen)
        Me.Controls.Add(Me.btnbrowsewkpath)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtwkpath)
        Me.Controls.Add(Me.lblwkpath)
        Me.Controls.Add(Me.txtprojdesp)
        Me.Controls.Add(Me.lblprojdesp)
        Me.Controls.Add(Me.txtprojname)
        Me.Controls.Add(Me.lblprojname)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1445, 900)
        Me.Name = "a1_newproject"
        Me.Text = "开始新分析项目"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtssdname As System.Windows.Forms.ComboBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnopen As System.Windows.Forms.Button
    Friend WithEvents btnbrowsewkpath As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtwkpath As System.Windows.Forms.TextBox
    Friend WithEvents lblwkpath As System.Windows.Forms.Label
    Friend WithEvents txtprojdesp As System.Windows.Forms.TextBox
    Friend WithEvents lblprojdesp As System.Windows.Forms.Label
    Friend WithEvents txtprojname As System.Windows.Forms.TextBox
    Friend WithEvents lblprojname As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblRrun As System.Windows.Forms.Label
    Friend WithEvents btntxtformat As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnbrowsedata As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btncreate As System.Windows.Forms.Button
    Friend WithEvents btnaboutme As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents newprojinfo As ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As StatusStrip
End Class
