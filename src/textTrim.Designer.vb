<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class textTrim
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(textTrim))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAppend = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSave2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuDelimiter = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.inFname = New System.Windows.Forms.ToolStripStatusLabel()
        Me.inCols = New System.Windows.Forms.ToolStripStatusLabel()
        Me.outCols = New System.Windows.Forms.ToolStripStatusLabel()
        Me.outRecords = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lsttxtline = New System.Windows.Forms.ListBox()
        Me.lvw = New System.Windows.Forms.ListView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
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
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuDelimiter, Me.ImportToolStripMenuItem, Me.HelpToolStripMenuItem, Me.menuOfname})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(12, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1766, 44)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOpen, Me.menuPaste, Me.menuAppend, Me.ToolStripSeparator3, Me.menuSave2})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(77, 36)
        Me.menuFile.Text = "文件"
        '
        'menuOpen
        '
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.Size = New System.Drawing.Size(265, 36)
        Me.menuOpen.Text = "打开文本文件"
        '
        'menuPaste
        '
        Me.menuPaste.Name = "menuPaste"
        Me.menuPaste.Size = New System.Drawing.Size(265, 36)
        Me.menuPaste.Text = "粘贴文本"
        '
        'menuAppend
        '
        Me.menuAppend.Name = "menuAppend"
        Me.menuAppend.Size = New System.Drawing.Size(265, 36)
        Me.menuAppend.Text = "添加另一个文件"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(262, 6)
        '
        'menuSave2
        '
        Me.menuSave2.Name = "menuSave2"
        Me.menuSave2.Size = New System.Drawing.Size(265, 36)
        Me.menuSave2.Text = "保存"
        '
        'menuDelimiter
        '
        Me.menuDelimiter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dlmTab, Me.dlmComma, Me.dlmSpace, Me.dlmOther})
        Me.menuDelimiter.Name = "menuDelimiter"
        Me.menuDelimiter.Size = New System.Drawing.Size(102, 36)
        Me.menuDelimiter.Text = "分隔符"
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
        Me.ImportToolStripMenuItem.Text = "定义"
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
        Me.getObs1.Text = "数据第一行"
        '
        'getObsn
        '
        Me.getObsn.Name = "getObsn"
        Me.getObsn.Size = New System.Drawing.Size(265, 36)
        Me.getObsn.Text = "数据最后行"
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
        Me.menuOfname.Size = New System.Drawing.Size(77, 36)
        Me.menuOfname.Text = "保存"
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
        Me.inFname.Size = New System.Drawing.Size(68, 32)
        Me.inFname.Text = "infile"
        '
        'inCols
        '
        Me.inCols.Name = "inCols"
        Me.inCols.Size = New System.Drawing.Size(173, 32)
        Me.inCols.Text = "Input columns:"
        '
        'outCols
        '
        Me.outCols.Name = "outCols"
        Me.outCols.Size = New System.Drawing.Size(193, 32)
        Me.outCols.Text = "Output columns:"
        '
        'outRecords
        '
        Me.outRecords.Name = "outRecords"
        Me.outRecords.Size = New System.Drawing.Size(134, 32)
        Me.outRecords.Text = "outRecords"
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
        Me.lsttxtline.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'textTrim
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
        Me.Name = "textTrim"
        Me.Text = "导入文本文件，转换成制表符分隔的文本文件"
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
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lsttxtline As System.Windows.Forms.ListBox
    Friend WithEvents lvw As System.Windows.Forms.ListView
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDelimiter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlmTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlmComma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlmSpace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlmOther As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents getVarname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents getObs1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents getObsn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clearLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOfname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inFname As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents delVarname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents inCols As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents outCols As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents outRecords As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents menuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSave2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAppend As System.Windows.Forms.ToolStripMenuItem
End Class
