<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlm2Data
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlm2Data))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSave2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlmTab = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlmComma = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlmSpace = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlmOther = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.getVarname = New System.Windows.Forms.ToolStripMenuItem()
        Me.delVarname = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.getObs1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.getObsn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.clearLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOfname = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.inFname = New System.Windows.Forms.ToolStripStatusLabel()
        Me.inCols = New System.Windows.Forms.ToolStripStatusLabel()
        Me.outCols = New System.Windows.Forms.ToolStripStatusLabel()
        Me.outRecords = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lsttxtline = New System.Windows.Forms.ListBox()
        Me.lvw = New System.Windows.Forms.ListView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.SelectToolStripMenuItem, Me.ImportToolStripMenuItem, Me.HelpToolStripMenuItem, Me.menuOfname, Me.menuSave})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(12, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1766, 44)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPaste, Me.menuSave2})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(77, 36)
        Me.menuFile.Text = "文件"
        '
        'menuPaste
        '
        Me.menuPaste.Name = "menuPaste"
        Me.menuPaste.Size = New System.Drawing.Size(315, 36)
        Me.menuPaste.Text = "粘贴（创建新文件）"
        '
        'menuSave2
        '
        Me.menuSave2.Name = "menuSave2"
        Me.menuSave2.Size = New System.Drawing.Size(315, 36)
        Me.menuSave2.Text = "存入： "
        '
        'SelectToolStripMenuItem
        '
        Me.SelectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dlmTab, Me.dlmComma, Me.dlmSpace, Me.dlmOther})
        Me.SelectToolStripMenuItem.Name = "SelectToolStripMenuItem"
        Me.SelectToolStripMenuItem.Size = New System.Drawing.Size(102, 36)
        Me.SelectToolStripMenuItem.Text = "分隔符"
        '
        'dlmTab
        '
        Me.dlmTab.Name = "dlmTab"
        Me.dlmTab.Size = New System.Drawing.Size(165, 36)
        Me.dlmTab.Text = "制表符"
        '
        'dlmComma
        '
        Me.dlmComma.Name = "dlmComma"
        Me.dlmComma.Size = New System.Drawing.Size(165, 36)
        Me.dlmComma.Text = "逗号"
        '
        'dlmSpace
        '
        Me.dlmSpace.Name = "dlmSpace"
        Me.dlmSpace.Size = New System.Drawing.Size(165, 36)
        Me.dlmSpace.Text = "空格"
        '
        'dlmOther
        '
        Me.dlmOther.Name = "dlmOther"
        Me.dlmOther.Size = New System.Drawing.Size(165, 36)
        Me.dlmOther.Text = "其它"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.getVarname, Me.delVarname, Me.ToolStripSeparator1, Me.getObs1, Me.getObsn, Me.ToolStripSeparator2, Me.clearLines})
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(77, 36)
        Me.ImportToolStripMenuItem.Text = "读取"
        '
        'getVarname
        '
        Me.getVarname.Name = "getVarname"
        Me.getVarname.Size = New System.Drawing.Size(265, 36)
        Me.getVarname.Text = "变量名"
        '
        'delVarname
        '
        Me.delVarname.Name = "delVarname"
        Me.delVarname.Size = New System.Drawing.Size(265, 36)
        Me.delVarname.Text = "清除变量名"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(262, 6)
        '
        'getObs1
        '
        Me.getObs1.Name = "getObs1"
        Me.getObs1.Size = New System.Drawing.Size(265, 36)
        Me.getObs1.Text = "第一行数据 "
        '
        'getObsn
        '
        Me.getObsn.Name = "getObsn"
        Me.getObsn.Size = New System.Drawing.Size(265, 36)
        Me.getObsn.Text = "最后行数据"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(262, 6)
        '
        'clearLines
        '
        Me.clearLines.Name = "clearLines"
        Me.clearLines.Size = New System.Drawing.Size(265, 36)
        Me.clearLines.Text = "清除所有数据行"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(77, 36)
        Me.HelpToolStripMenuItem.Text = "帮助"
        '
        'menuOfname
        '
        Me.menuOfname.BackColor = System.Drawing.SystemColors.Control
        Me.menuOfname.Name = "menuOfname"
        Me.menuOfname.Size = New System.Drawing.Size(306, 36)
        Me.menuOfname.Text = "存入： outputfilename.xls"
        '
        'menuSave
        '
        Me.menuSave.BackColor = System.Drawing.SystemColors.Control
        Me.menuSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuSave.Name = "menuSave"
        Me.menuSave.Size = New System.Drawing.Size(80, 36)
        Me.menuSave.Text = "运行"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.inFname, Me.inCols, Me.outCols, Me.outRecords})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 982)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 28, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1766, 37)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'inFname
        '
        Me.inFname.Name = "inFname"
        Me.inFname.Size = New System.Drawing.Size(115, 32)
        Me.inFname.Text = "读入文件"
        '
        'inCols
        '
        Me.inCols.Name = "inCols"
        Me.inCols.Size = New System.Drawing.Size(115, 32)
        Me.inCols.Text = "读入列数"
        '
        'outCols
        '
        Me.outCols.Name = "outCols"
        Me.outCols.Size = New System.Drawing.Size(115, 32)
        Me.outCols.Text = "输出列数"
        '
        'outRecords
        '
        Me.outRecords.Name = "outRecords"
        Me.outRecords.Size = New System.Drawing.Size(140, 32)
        Me.outRecords.Text = "输出记录数"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 44)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lsttxtline)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvw)
        Me.SplitContainer1.Size = New System.Drawing.Size(1766, 938)
        Me.SplitContainer1.SplitterDistance = 1028
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 2
        '
        'lsttxtline
        '
        Me.lsttxtline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsttxtline.FormattingEnabled = True
        Me.lsttxtline.HorizontalScrollbar = True
        Me.lsttxtline.IntegralHeight = False
        Me.lsttxtline.ItemHeight = 25
        Me.lsttxtline.Location = New System.Drawing.Point(0, 0)
        Me.lsttxtline.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lsttxtline.Name = "lsttxtline"
        Me.lsttxtline.Size = New System.Drawing.Size(1028, 938)
        Me.lsttxtline.TabIndex = 0
        '
        'lvw
        '
        Me.lvw.AllowColumnReorder = True
        Me.lvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw.GridLines = True
        Me.lvw.Location = New System.Drawing.Point(0, 0)
        Me.lvw.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lvw.Name = "lvw"
        Me.lvw.Size = New System.Drawing.Size(730, 938)
        Me.lvw.TabIndex = 0
        Me.lvw.UseCompatibleStateImageBehavior = False
        Me.lvw.View = System.Windows.Forms.View.Details
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'dlm2Data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1766, 1019)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "dlm2Data"
        Me.Text = "读入文本文件并生成制表符分隔的数据文件"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lsttxtline As ListBox
    Friend WithEvents lvw As ListView
    Friend WithEvents menuFile As ToolStripMenuItem
    Friend WithEvents SelectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents dlmTab As ToolStripMenuItem
    Friend WithEvents dlmComma As ToolStripMenuItem
    Friend WithEvents dlmSpace As ToolStripMenuItem
    Friend WithEvents dlmOther As ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents getVarname As ToolStripMenuItem
    Friend WithEvents getObs1 As ToolStripMenuItem
    Friend WithEvents getObsn As ToolStripMenuItem
    Friend WithEvents clearLines As ToolStripMenuItem
    Friend WithEvents menuSave As ToolStripMenuItem
    Friend WithEvents menuOfname As ToolStripMenuItem
    Friend WithEvents inFname As ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents delVarname As ToolStripMenuItem
    Friend WithEvents inCols As ToolStripStatusLabel
    Friend WithEvents outCols As ToolStripStatusLabel
    Friend WithEvents outRecords As ToolStripStatusLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents menuSave2 As ToolStripMenuItem
    Friend WithEvents menuPaste As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
End Class
