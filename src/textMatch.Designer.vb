<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class textMatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(textMatch))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnopen1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.paste1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pastetext1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pastedata1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Delete1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.delslt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.delall1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.add1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.addline1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.addcolumn1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.match1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.matchkeep1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.matchdrop1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.matchcombine1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveFile1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menufile2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnopen2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.paste2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pastetext2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pastedata2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Delete2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.delslt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.delall2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnsave = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtoutfname = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvw = New System.Windows.Forms.ListView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtfname = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lines1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lineout = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lvw2 = New System.Windows.Forms.ListView()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.txtfname2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lines2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lvwhide = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile1, Me.menufile2, Me.HelpToolStripMenuItem, Me.btnsave, Me.txtoutfname})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(12, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1710, 44)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile1
        '
        Me.menuFile1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.menuFile1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnopen1, Me.paste1, Me.Delete1, Me.add1, Me.match1, Me.menuSaveFile1})
        Me.menuFile1.Name = "menuFile1"
        Me.menuFile1.Size = New System.Drawing.Size(102, 36)
        Me.menuFile1.Text = "文件一"
        '
        'btnopen1
        '
        Me.btnopen1.Name = "btnopen1"
        Me.btnopen1.Size = New System.Drawing.Size(215, 36)
        Me.btnopen1.Text = "打开"
        '
        'paste1
        '
        Me.paste1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pastetext1, Me.pastedata1})
        Me.paste1.Name = "paste1"
        Me.paste1.Size = New System.Drawing.Size(215, 36)
        Me.paste1.Text = "粘贴"
        '
        'pastetext1
        '
        Me.pastetext1.Name = "pastetext1"
        Me.pastetext1.Size = New System.Drawing.Size(321, 36)
        Me.pastetext1.Text = "With column titles"
        '
        'pastedata1
        '
        Me.pastedata1.Name = "pastedata1"
        Me.pastedata1.Size = New System.Drawing.Size(321, 36)
        Me.pastedata1.Text = "Without column titles"
        '
        'Delete1
        '
        Me.Delete1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.delslt1, Me.delall1})
        Me.Delete1.Name = "Delete1"
        Me.Delete1.Size = New System.Drawing.Size(215, 36)
        Me.Delete1.Text = "删除"
        '
        'delslt1
        '
        Me.delslt1.Name = "delslt1"
        Me.delslt1.Size = New System.Drawing.Size(190, 36)
        Me.delslt1.Text = "被选的行"
        '
        'delall1
        '
        Me.delall1.Name = "delall1"
        Me.delall1.Size = New System.Drawing.Size(190, 36)
        Me.delall1.Text = "所有行"
        '
        'add1
        '
        Me.add1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addline1, Me.addcolumn1})
        Me.add1.Name = "add1"
        Me.add1.Size = New System.Drawing.Size(215, 36)
        Me.add1.Text = "添加"
        '
        'addline1
        '
        Me.addline1.Name = "addline1"
        Me.addline1.Size = New System.Drawing.Size(215, 36)
        Me.addline1.Text = "文件二的行"
        '
        'addcolumn1
        '
        Me.addcolumn1.Name = "addcolumn1"
        Me.addcolumn1.Size = New System.Drawing.Size(215, 36)
        Me.addcolumn1.Text = "文件二的列"
        '
        'match1
        '
        Me.match1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.matchkeep1, Me.matchdrop1, Me.matchcombine1})
        Me.match1.Name = "match1"
        Me.match1.Size = New System.Drawing.Size(215, 36)
        Me.match1.Text = "匹配文件二"
        '
        'matchkeep1
        '
        Me.matchkeep1.Name = "matchkeep1"
        Me.matchkeep1.Size = New System.Drawing.Size(415, 36)
        Me.matchkeep1.Text = "只保留文件二中存在的行编号"
        '
        'matchdrop1
        '
        Me.matchdrop1.Name = "matchdrop1"
        Me.matchdrop1.Size = New System.Drawing.Size(415, 36)
        Me.matchdrop1.Text = "剔除文件二中存在的行编号 "
        '
        'matchcombine1
        '
        Me.matchcombine1.Name = "matchcombine1"
        Me.matchcombine1.Size = New System.Drawing.Size(415, 36)
        Me.matchcombine1.Text = "合并文件二中的列"
        '
        'menuSaveFile1
        '
        Me.menuSaveFile1.Name = "menuSaveFile1"
        Me.menuSaveFile1.Size = New System.Drawing.Size(215, 36)
        Me.menuSaveFile1.Text = "保存到："
        '
        'menufile2
        '
        Me.menufile2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.menufile2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnopen2, Me.paste2, Me.Delete2})
        Me.menufile2.Name = "menufile2"
        Me.menufile2.Size = New System.Drawing.Size(102, 36)
        Me.menufile2.Text = "文件二"
        '
        'btnopen2
        '
        Me.btnopen2.Name = "btnopen2"
        Me.btnopen2.Size = New System.Drawing.Size(140, 36)
        Me.btnopen2.Text = "打开"
        '
        'paste2
        '
        Me.paste2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pastetext2, Me.pastedata2})
        Me.paste2.Name = "paste2"
        Me.paste2.Size = New System.Drawing.Size(140, 36)
        Me.paste2.Text = "粘贴"
        '
        'pastetext2
        '
        Me.pastetext2.Name = "pastetext2"
        Me.pastetext2.Size = New System.Drawing.Size(315, 36)
        Me.pastetext2.Text = "粘贴文本含列标题"
        '
        'pastedata2
        '
        Me.pastedata2.Name = "pastedata2"
        Me.pastedata2.Size = New System.Drawing.Size(315, 36)
        Me.pastedata2.Text = "粘贴文本不含列标题"
        '
        'Delete2
        '
        Me.Delete2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.delslt2, Me.delall2})
        Me.Delete2.Name = "Delete2"
        Me.Delete2.Size = New System.Drawing.Size(140, 36)
        Me.Delete2.Text = "删除"
        '
        'delslt2
        '
        Me.delslt2.Name = "delslt2"
        Me.delslt2.Size = New System.Drawing.Size(190, 36)
        Me.delslt2.Text = "被选的行"
        '
        'delall2
        '
        Me.delall2.Name = "delall2"
        Me.delall2.Size = New System.Drawing.Size(190, 36)
        Me.delall2.Text = "所有行"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(77, 36)
        Me.HelpToolStripMenuItem.Text = "帮助"
        '
        'btnsave
        '
        Me.btnsave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(75, 36)
        Me.btnsave.Text = "保存"
        '
        'txtoutfname
        '
        Me.txtoutfname.BackColor = System.Drawing.SystemColors.Control
        Me.txtoutfname.Name = "txtoutfname"
        Me.txtoutfname.Size = New System.Drawing.Size(251, 36)
        Me.txtoutfname.Text = "输出到: myoutput.xls"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 44)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvw)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvw2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1710, 993)
        Me.SplitContainer1.SplitterDistance = 548
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 1
        '
        'lvw
        '
        Me.lvw.AllowColumnReorder = True
        Me.lvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw.FullRowSelect = True
        Me.lvw.GridLines = True
        Me.lvw.Location = New System.Drawing.Point(0, 0)
        Me.lvw.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lvw.Name = "lvw"
        Me.lvw.Size = New System.Drawing.Size(1710, 511)
        Me.lvw.TabIndex = 1
        Me.lvw.UseCompatibleStateImageBehavior = False
        Me.lvw.View = System.Windows.Forms.View.Details
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Thistle
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtfname, Me.lines1, Me.lineout})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 511)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 28, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1710, 37)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtfname
        '
        Me.txtfname.Name = "txtfname"
        Me.txtfname.Size = New System.Drawing.Size(20, 32)
        Me.txtfname.Text = "."
        '
        'lines1
        '
        Me.lines1.Name = "lines1"
        Me.lines1.Size = New System.Drawing.Size(60, 32)
        Me.lines1.Text = "0 行"
        '
        'lineout
        '
        Me.lineout.Name = "lineout"
        Me.lineout.Size = New System.Drawing.Size(20, 32)
        Me.lineout.Text = "."
        '
        'lvw2
        '
        Me.lvw2.AllowColumnReorder = True
        Me.lvw2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw2.FullRowSelect = True
        Me.lvw2.GridLines = True
        Me.lvw2.Location = New System.Drawing.Point(0, 0)
        Me.lvw2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lvw2.Name = "lvw2"
        Me.lvw2.Size = New System.Drawing.Size(1710, 400)
        Me.lvw2.TabIndex = 2
        Me.lvw2.UseCompatibleStateImageBehavior = False
        Me.lvw2.View = System.Windows.Forms.View.Details
        '
        'StatusStrip2
        '
        Me.StatusStrip2.BackColor = System.Drawing.Color.Thistle
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtfname2, Me.lines2})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 400)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Padding = New System.Windows.Forms.Padding(2, 0, 28, 0)
        Me.StatusStrip2.Size = New System.Drawing.Size(1710, 37)
        Me.StatusStrip2.TabIndex = 0
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'txtfname2
        '
        Me.txtfname2.Name = "txtfname2"
        Me.txtfname2.Size = New System.Drawing.Size(20, 32)
        Me.txtfname2.Text = "."
        '
        'lines2
        '
        Me.lines2.Name = "lines2"
        Me.lines2.Size = New System.Drawing.Size(60, 32)
        Me.lines2.Text = "0 行"
        '
        'lvwhide
        '
        Me.lvwhide.AllowColumnReorder = True
        Me.lvwhide.AllowDrop = True
        Me.lvwhide.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3})
        Me.lvwhide.FullRowSelect = True
        Me.lvwhide.GridLines = True
        Me.lvwhide.HideSelection = False
        Me.lvwhide.Location = New System.Drawing.Point(1480, 0)
        Me.lvwhide.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lvwhide.Name = "lvwhide"
        Me.lvwhide.Size = New System.Drawing.Size(202, 98)
        Me.lvwhide.TabIndex = 376
        Me.lvwhide.TabStop = False
        Me.lvwhide.UseCompatibleStateImageBehavior = False
        Me.lvwhide.View = System.Windows.Forms.View.Details
        Me.lvwhide.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 133
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ColumnHeader3"
        Me.ColumnHeader3.Width = 131
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'textMatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1710, 1037)
        Me.Controls.Add(Me.lvwhide)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "textMatch"
        Me.Text = "匹配合并两文本文件"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menufile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnsave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtoutfname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtfname As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtfname2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lvwhide As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvw As System.Windows.Forms.ListView
    Friend WithEvents lvw2 As System.Windows.Forms.ListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnopen1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents paste1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnopen2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents paste2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pastetext1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pastedata1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pastetext2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pastedata2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents add1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delslt1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delall1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delslt2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delall2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents addline1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents addcolumn1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents match1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents matchkeep1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents matchdrop1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents matchcombine1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSaveFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lines1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lineout As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lines2 As System.Windows.Forms.ToolStripStatusLabel
End Class
