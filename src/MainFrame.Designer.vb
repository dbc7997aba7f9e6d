Partial Class MainFrame
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("项目")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("被选择的变量")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("所有的变量")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("数据", New System.Windows.Forms.TreeNode() {TreeNode2, TreeNode3})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrame))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.menuProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.u0_newproject = New System.Windows.Forms.ToolStripMenuItem()
        Me.u0_openproject = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.u0_importini = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.u0_saveproject = New System.Windows.Forms.ToolStripMenuItem()
        Me.u0_exitproject = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuData = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuVariable = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAnalyze = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMyAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.save2group1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cleargroup1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.save2group2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cleargroup2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.comparegroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SwitchPlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.plotresd = New System.Windows.Forms.ToolStripMenuItem()
        Me.plotpred = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.expandAll_trvw = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.trvw = New System.Windows.Forms.TreeView()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.project_grp = New System.Windows.Forms.GroupBox()
        Me.btnviewDatastepLst = New System.Windows.Forms.Button()
        Me.btncreateDatadstHtml = New System.Windows.Forms.Button()
        Me.btnviewDatadstHtml = New System.Windows.Forms.Button()
        Me.btnzipProjPath = New System.Windows.Forms.Button()
        Me.btnzipProjHtml = New System.Windows.Forms.Button()
        Me.btnviewProjHtml = New System.Windows.Forms.Button()
        Me.btncreateProjHtml = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.btncleanproject = New System.Windows.Forms.Button()
        Me.txtssdname = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtnvar = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtnobs = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtssdpath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblsaved = New System.Windows.Forms.Label()
        Me.btnSaveChange = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtlastdate = New System.Windows.Forms.TextBox()
        Me.lbllastdate = New System.Windows.Forms.Label()
        Me.txtdstname = New System.Windows.Forms.TextBox()
        Me.lbldstfname = New System.Windows.Forms.Label()
        Me.txtwkpath = New System.Windows.Forms.TextBox()
        Me.lblwkpath = New System.Windows.Forms.Label()
        Me.txtprojdesp = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtprojname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.wbd = New System.Windows.Forms.WebBrowser()
        Me.wbr = New System.Windows.Forms.WebBrowser()
        Me.txtview = New System.Windows.Forms.TextBox()
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.AutomaticDesignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopulationSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.project_grp.SuspendLayout()
        Me.SuspendLayout()
        'MenuStrip
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuProject, Me.menuData, Me.menuVariable, Me.menuAnalyze, Me.menuStatistics, Me.menuTools, Me.menuHelp, Me.menuMyAccount, Me.menuGraph})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1544, 28)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        'menuProject
        Me.menuProject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.u0_newproject, Me.u0_openproject, Me.ToolStripSeparator4, Me.u0_importini, Me.ToolStripSeparator2, Me.u0_saveproject, Me.u0_exitproject})
        Me.menuProject.Name = "menuProject"
        Me.menuProject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.menuProject.Size = New System.Drawing.Size(82, 24)
        Me.menuProject.Text = "分析项目"
        'u0_newproject
        Me.u0_newproject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.u0_newproject.Name = "u0_newproject"
        Me.u0_newproject.Size = New System.Drawing.Size(207, 26)
        Me.u0_newproject.Text = "创建新项目"
        Me.u0_newproject.ToolTipText = "Start a new project"
        'u0_openproject
        Me.u0_openproject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.u0_openproject.Name = "u0_openproject"
        Me.u0_openproject.Size = New System.Drawing.Size(207, 26)
        Me.u0_openproject.Text = "打开现有项目"
        Me.u0_openproject.ToolTipText = "Open another project"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(204, 6)
        'u0_importini
        Me.u0_importini.Name = "u0_importini"
        Me.u0_importini.Size = New System.Drawing.Size(207, 26)
        Me.u0_importini.Text = "导入项目设置文件"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(204, 6)
        'u0_saveproject
        Me.u0_saveproject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.u0_saveproject.Name = "u0_saveproject"
        Me.u0_saveproject.Size = New System.Drawing.Size(207, 26)
        Me.u0_saveproject.Text = "保存"
        'u0_exitproject
        Me.u0_exitproject.Name = "u0_exitproject"
        Me.u0_exitproject.Size = New System.Drawing.Size(207, 26)
        Me.u0_exitproject.Text = "退出 "
        'menuData
        Me.menuData.Name = "menuData"
        Me.menuData.Size = New System.Drawing.Size(81, 24)
        Me.menuData.Text = "数据操作"
        'menuVariable
        Me.menuVariable.Name = "menuVariable"
        Me.menuVariable.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.menuVariable.Size = New System.Drawing.Size(82, 24)
        Me.menuVariable.Text = "变量操作"
        'menuAnalyze
        Me.menuAnalyze.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.menuAnalyze.Name = "menuAnalyze"
        Me.menuAnalyze.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.menuAnalyze.Size = New System.Drawing.Size(81, 24)
        Me.menuAnalyze.Text = "数据分析"
        'menuStatistics
        Me.menuStatistics.Name = "menuStatistics"
        Me.menuStatistics.Size = New System.Drawing.Size(83, 24)
        Me.menuStatistics.Text = "基本统计"
        'menuTools
        Me.menuTools.Name = "menuTools"
        Me.menuTools.Size = New System.Drawing.Size(51, 24)
        Me.menuTools.Text = "工具"
        'menuHelp
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(51, 24)
        Me.menuHelp.Text = "帮助"
        'menuMyAccount
        Me.menuMyAccount.Name = "menuMyAccount"
        Me.menuMyAccount.Size = New System.Drawing.Size(82, 24)
        Me.menuMyAccount.Text = "我的账号"
        'menuGraph
        Me.menuGraph.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.menuGraph.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.save2group1, Me.cleargroup1, Me.ToolStripSeparator1, Me.save2group2, Me.cleargroup2, Me.ToolStripSeparator3, Me.comparegroups, Me.ToolStripSeparator5, Me.SwitchPlotToolStripMenuItem, Me.plotresd, Me.plotpred})
        Me.menuGraph.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuGraph.ForeColor = System.Drawing.Color.Red
        Me.menuGraph.Name = "menuGraph"
        Me.menuGraph.Size = New System.Drawing.Size(119, 24)
        Me.menuGraph.Text = "图形操作菜单"
        'save2group1
        Me.save2group1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.save2group1.ForeColor = System.Drawing.Color.Red
        Me.save2group1.Name = "save2group1"
        Me.save2group1.Size = New System.Drawing.Size(178, 26)
        Me.save2group1.Text = "保存为组 I"
        'cleargroup1
        Me.cleargroup1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cleargroup1.ForeColor = System.Drawing.Color.Red
        Me.cleargroup1.Name = "cleargroup1"
        Me.cleargroup1.Size = New System.Drawing.Size(178, 26)
        Me.cleargroup1.Text = "清除组 I"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        'save2group2
        Me.save2group2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.save2group2.ForeColor = System.Drawing.Color.Blue
        Me.save2group2.Name = "save2group2"
        Me.save2group2.Size = New System.Drawing.Size(178, 26)
        Me.save2group2.Text = "保存为组 II"
        'cleargroup2
        Me.cleargroup2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cleargroup2.ForeColor = System.Drawing.Color.Blue
        Me.cleargroup2.Name = "cleargroup2"
        Me.cleargroup2.Size = New System.Drawing.Size(178, 26)
        Me.cleargroup2.Text = "清除组 II"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(175, 6)
        'comparegroups
        Me.comparegroups.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comparegroups.Name = "comparegroups"
        Me.comparegroups.Size = New System.Drawing.Size(178, 26)
        Me.comparegroups.Text = "更新图形"
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(175, 6)
        'SwitchPlotToolStripMenuItem
        Me.SwitchPlotToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SwitchPlotToolStripMenuItem.Name = "SwitchPlotToolStripMenuItem"
        Me.SwitchPlotToolStripMenuItem.Size = New System.Drawing.Size(178, 26)
        Me.SwitchPlotToolStripMenuItem.Text = "图形切换"
        'plotresd
        Me.plotresd.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plotresd.Name = "plotresd"
        Me.plotresd.Size = New System.Drawing.Size(178, 26)
        Me.plotresd.Text = "    残差散点图"
        'plotpred
        Me.plotpred.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plotpred.Name = "plotpred"
        Me.plotpred.Size = New System.Drawing.Size(178, 26)
        Me.plotpred.Text = "    曲线拟合图"
        'StatusStrip
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.expandAll_trvw, Me.statusMessage})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 765)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1544, 37)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        'expandAll_trvw
        Me.expandAll_trvw.AutoSize = False
        Me.expandAll_trvw.ForeColor = System.Drawing.Color.Blue
        Me.expandAll_trvw.Name = "expandAll_trvw"
        Me.expandAll_trvw.Size = New System.Drawing.Size(54, 32)
        Me.expandAll_trvw.Text = "打开全部"
        Me.expandAll_trvw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'statusMessage
        Me.statusMessage.Name = "statusMessage"
        Me.statusMessage.Size = New System.Drawing.Size(49, 32)
        Me.statusMessage.Text = "Status"
        'SplitContainer1
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 28)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Name = "SplitContainer1"
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.trvw)
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1544, 737)
        Me.SplitContainer1.SplitterDistance = 150
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 9
        'trvw
        Me.trvw.AllowDrop = True
        Me.trvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvw.HideSelection = False
        Me.trvw.Indent = 18
        Me.trvw.Location = New System.Drawing.Point(0, 0)
        Me.trvw.Margin = New System.Windows.Forms.Padding(2)
        Me.trvw.Name = "trvw"
        TreeNode1.Name = "Project"
        TreeNode1.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode1.Text = "项目"
        TreeNode2.Name = "selectedVariables"
        TreeNode2.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode2.Text = "被选择的变量"
        TreeNode3.Name = "Node0"
        TreeNode3.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode3.Text = "所有的变量"
        TreeNode4.Name = "Variables"
        TreeNode4.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode4.Text = "数据"
        Me.trvw.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode4})
        Me.trvw.ShowNodeToolTips = True
        Me.trvw.Size = New System.Drawing.Size(150, 737)
        Me.trvw.TabIndex = 0
        'SplitContainer2
        Me.SplitContainer2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer2.Name = "SplitContainer2"
        'SplitContainer2.Panel1
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel1.Controls.Add(Me.project_grp)
        Me.SplitContainer2.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        'SplitContainer2.Panel2
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel2.Controls.Add(Me.wbd)
        Me.SplitContainer2.Panel2.Controls.Add(Me.wbr)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtview)
        Me.SplitContainer2.Panel2.Controls.Add(Me.wb)
        Me.SplitContainer2.Size = New System.Drawing.Size(1391, 737)
        Me.SplitContainer2.SplitterDistance = 934
        Me.SplitContainer2.SplitterWidth = 3
        Me.SplitContainer2.TabIndex = 0
        'project_grp
        Me.project_grp.Controls.Add(Me.btnviewDatastepLst)
        Me.project_grp.Controls.Add(Me.btncreateDatadstHtml)
        Me.project_grp.Controls.Add(Me.btnviewDatadstHtml)
        Me.project_grp.Controls.Add(Me.btnzipProjPath)
        Me.project_grp.Controls.Add(Me.btnzipProjHtml)
        Me.project_grp.Controls.Add(Me.btnviewProjHtml)
        Me.project_grp.Controls.Add(Me.btncreateProjHtml)
        Me.project_grp.Controls.Add(Me.StatusStrip1)
        Me.project_grp.Controls.Add(Me.btncleanproject)
        Me.project_grp.Controls.Add(Me.txtssdname)
        Me.project_grp.Controls.Add(Me.Label8)
        Me.project_grp.Controls.Add(Me.txtnvar)
        Me.project_grp.Controls.Add(Me.Label6)
        Me.project_grp.Controls.Add(Me.txtnobs)
        Me.project_grp.Controls.Add(Me.Label5)
        Me.project_grp.Controls.Add(Me.txtssdpath)
        Me.project_grp.Controls.Add(Me.Label4)
        Me.project_grp.Controls.Add(Me.lblsaved)
        Me.project_grp.Controls.Add(Me.btnSaveChange)
        Me.project_grp.Controls.Add(Me.Label7)
        Me.project_grp.Controls.Add(Me.txtlastdate)
        Me.project_grp.Controls.Add(Me.lbllastdate)
        Me.project_grp.Controls.Add(Me.txtdstname)
        Me.project_grp.Controls.Add(Me.lbldstfname)
        Me.project_grp.Controls.Add(Me.txtwkpath)
        Me.project_grp.Controls.Add(Me.lblwkpath)
        Me.project_grp.Controls.Add(Me.txtprojdesp)
        Me.project_grp.Controls.Add(Me.Label2)
        Me.project_grp.Controls.Add(Me.txtprojname)
        Me.project_grp.Controls.Add(Me.Label1)
        Me.project_grp.Location = New System.Drawing.Point(4, 11)
        Me.project_grp.Margin = New System.Windows.Forms.Padding(2)
        Me.project_grp.Name = "project_grp"
        Me.project_grp.Padding = New System.Windows.Forms.Padding(2)
        Me.project_grp.Size = New System.Drawing.Size(911, 677)
        Me.project_grp.TabIndex = 0
        Me.project_grp.TabStop = False
        Me.project_grp.Text = "项目信息"
        'btnviewDatastepLst
        Me.btnviewDatastepLst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnviewDatastepLst.Location = New System.Drawing.Point(558, 468)
        Me.btnviewDatastepLst.Name = "btnviewDatastepLst"
        Me.btnviewDatastepLst.Size = New System.Drawing.Size(287, 37)
        Me.btnviewDatastepLst.TabIndex = 187
        Me.btnviewDatastepLst.Text = "查看新变量生成记录"
        Me.btnviewDatastepLst.UseVisualStyleBackColor = True
        'btncreateDatadstHtml
        Me.btncreateDatadstHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncreateDatadstHtml.Location = New System.Drawing.Point(558, 327)
        Me.btncreateDatadstHtml.Name = "btncreateDatadstHtml"
        Me.btncreateDatadstHtml.Size = New System.Drawing.Size(287, 37)
        Me.btncreateDatadstHtml.TabIndex = 186
        Me.btncreateDatadstHtml.Text = "创建数据分布网页"
        Me.btncreateDatadstHtml.UseVisualStyleBackColor = True
        'btnviewDatadstHtml
        Me.btnviewDatadstHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnviewDatadstHtml.Location = New System.Drawing.Point(558, 402)
        Me.btnviewDatadstHtml.Name = "btnviewDatadstHtml"
        Me.btnviewDatadstHtml.Size = New System.Drawing.Size(287, 37)
        Me.btnviewDatadstHtml.TabIndex = 185
        Me.btnviewDatadstHtml.Text = "浏览数据分布网页"
        Me.btnviewDatadstHtml.UseVisualStyleBackColor = True
        'btnzipProjPath
        Me.btnzipProjPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnzipProjPath.Location = New System.Drawing.Point(558, 581)
        Me.btnzipProjPath.Name = "btnzipProjPath"
        Me.btnzipProjPath.Size = New System.Drawing.Size(287, 37)
        Me.btnzipProjPath.TabIndex = 184
        Me.btnzipProjPath.Text = "打包项目文件"
        Me.btnzipProjPath.UseVisualStyleBackColor = True
        'btnzipProjHtml
        Me.btnzipProjHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnzipProjHtml.Location = New System.Drawing.Point(558, 134)
        Me.btnzipProjHtml.Name = "btnzipProjHtml"
        Me.btnzipProjHtml.Size = New System.Drawing.Size(287, 37)
        Me.btnzipProjHtml.TabIndex = 183
        Me.btnzipProjHtml.Text = "打包项目网页"
        Me.btnzipProjHtml.UseVisualStyleBackColor = True
        'btnviewProjHtml
        Me.btnviewProjHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnviewProjHtml.Location = New System.Drawing.Point(558, 79)
        Me.btnviewProjHtml.Name = "btnviewProjHtml"
        Me.btnviewProjHtml.Size = New System.Drawing.Size(287, 37)
        Me.btnviewProjHtml.TabIndex = 182
        Me.btnviewProjHtml.Text = "浏览项目网页"
        Me.btnviewProjHtml.UseVisualStyleBackColor = True
        'btncreateProjHtml
        Me.btncreateProjHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncreateProjHtml.Location = New System.Drawing.Point(558, 21)
        Me.btncreateProjHtml.Name = "btncreateProjHtml"
        Me.btncreateProjHtml.Size = New System.Drawing.Size(287, 37)
        Me.btncreateProjHtml.TabIndex = 181
        Me.btncreateProjHtml.Text = "创建项目网页"
        Me.btncreateProjHtml.UseVisualStyleBackColor = True
        'StatusStrip1
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Location = New System.Drawing.Point(2, 653)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(907, 22)
        Me.StatusStrip1.TabIndex = 180
        Me.StatusStrip1.Text = "StatusStrip1"
        'btncleanproject
        Me.btncleanproject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncleanproject.Location = New System.Drawing.Point(558, 223)
        Me.btncleanproject.Name = "btncleanproject"
        Me.btncleanproject.Size = New System.Drawing.Size(287, 37)
        Me.btncleanproject.TabIndex = 11
        Me.btncleanproject.Text = "清理项目工作目录"
        Me.btncleanproject.UseVisualStyleBackColor = True
        'txtssdname
        Me.txtssdname.Location = New System.Drawing.Point(24, 482)
        Me.txtssdname.Name = "txtssdname"
        Me.txtssdname.ReadOnly = True
        Me.txtssdname.Size = New System.Drawing.Size(207, 23)
        Me.txtssdname.TabIndex = 7
        Me.txtssdname.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 459)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 17)
        Me.Label8.TabIndex = 145
        Me.Label8.Text = "数据文件名："
        'txtnvar
        Me.txtnvar.Location = New System.Drawing.Point(417, 482)
        Me.txtnvar.Name = "txtnvar"
        Me.txtnvar.ReadOnly = True
        Me.txtnvar.Size = New System.Drawing.Size(98, 23)
        Me.txtnvar.TabIndex = 9
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(413, 459)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 17)
        Me.Label6.TabIndex = 143
        Me.Label6.Text = "变量数："
        'txtnobs
        Me.txtnobs.Location = New System.Drawing.Point(305, 482)
        Me.txtnobs.Name = "txtnobs"
        Me.txtnobs.ReadOnly = True
        Me.txtnobs.Size = New System.Drawing.Size(94, 23)
        Me.txtnobs.TabIndex = 8
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(301, 459)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "记录数："
        'txtssdpath
        Me.txtssdpath.BackColor = System.Drawing.SystemColors.Control
        Me.txtssdpath.Location = New System.Drawing.Point(24, 416)
        Me.txtssdpath.Name = "txtssdpath"
        Me.txtssdpath.Size = New System.Drawing.Size(491, 23)
        Me.txtssdpath.TabIndex = 6
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 393)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 17)
        Me.Label4.TabIndex = 139
        Me.Label4.Text = "*数据文件所在目录："
        'lblsaved
        Me.lblsaved.AutoSize = True
        Me.lblsaved.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsaved.ForeColor = System.Drawing.Color.Red
        Me.lblsaved.Location = New System.Drawing.Point(375, 553)
        Me.lblsaved.Name = "lblsaved"
        Me.lblsaved.Size = New System.Drawing.Size(106, 17)
        Me.lblsaved.TabIndex = 38
        Me.lblsaved.Text = "修改内容已保存"
        'btnSaveChange
        Me.btnSaveChange.Location = New System.Drawing.Point(339, 582)
        Me.btnSaveChange.Name = "btnSaveChange"
        Me.btnSaveChange.Size = New System.Drawing.Size(176, 36)
        Me.btnSaveChange.TabIndex = 2
        Me.btnSaveChange.Text = "保存修改内容"
        Me.btnSaveChange.UseVisualStyleBackColor = True
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(260, 592)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 17)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "* 可被修改"
        'txtlastdate
        Me.txtlastdate.Location = New System.Drawing.Point(24, 595)
        Me.txtlastdate.Name = "txtlastdate"
        Me.txtlastdate.ReadOnly = True
        Me.txtlastdate.Size = New System.Drawing.Size(207, 23)
        Me.txtlastdate.TabIndex = 10
        'lbllastdate
        Me.lbllastdate.AutoSize = True
        Me.lbllastdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllastdate.Location = New System.Drawing.Point(24, 572)
        Me.lbllastdate.Name = "lbllastdate"
        Me.lbllastdate.Size = New System.Drawing.Size(106, 17)
        Me.lbllastdate.TabIndex = 128
        Me.lbllastdate.Text = "上次调用日期："
        'txtdstname
        Me.txtdstname.Location = New System.Drawing.Point(24, 341)
        Me.txtdstname.Name = "txtdstname"
        Me.txtdstname.ReadOnly = True
        Me.txtdstname.Size = New System.Drawing.Size(491, 23)
        Me.txtdstname.TabIndex = 5
        'lbldstfname
        Me.lbldstfname.AutoSize = True
        Me.lbldstfname.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldstfname.Location = New System.Drawing.Point(24, 318)
        Me.lbldstfname.Name = "lbldstfname"
        Me.lbldstfname.Size = New System.Drawing.Size(169, 17)
        Me.lbldstfname.TabIndex = 121
        Me.lbldstfname.Text = "数据分布文件名（.dst) : "
        'txtwkpath
        Me.txtwkpath.Location = New System.Drawing.Point(24, 237)
        Me.txtwkpath.Name = "txtwkpath"
        Me.txtwkpath.ReadOnly = True
        Me.txtwkpath.Size = New System.Drawing.Size(490, 23)
        Me.txtwkpath.TabIndex = 4
        'lblwkpath
        Me.lblwkpath.AutoSize = True
        Me.lblwkpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwkpath.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblwkpath.Location = New System.Drawing.Point(24, 214)
        Me.lblwkpath.Name = "lblwkpath"
        Me.lblwkpath.Size = New System.Drawing.Size(227, 17)
        Me.lblwkpath.TabIndex = 119
        Me.lblwkpath.Text = "工作目录（点击此处浏览此目录）："
        'txtprojdesp
        Me.txtprojdesp.Location = New System.Drawing.Point(24, 141)
        Me.txtprojdesp.Multiline = True
        Me.txtprojdesp.Name = "txtprojdesp"
        Me.txtprojdesp.Size = New System.Drawing.Size(490, 27)
        Me.txtprojdesp.TabIndex = 3
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 17)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "*项目描述："
        'txtprojname
        Me.txtprojname.Location = New System.Drawing.Point(24, 79)
        Me.txtprojname.Name = "txtprojname"
        Me.txtprojname.Size = New System.Drawing.Size(146, 23)
        Me.txtprojname.TabIndex = 1
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 17)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "*项目名称"
        'wbd
        Me.wbd.Location = New System.Drawing.Point(58, 264)
        Me.wbd.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbd.Name = "wbd"
        Me.wbd.Size = New System.Drawing.Size(138, 65)
        Me.wbd.TabIndex = 3
        Me.wbd.Visible = False
        'wbr
        Me.wbr.Location = New System.Drawing.Point(58, 169)
        Me.wbr.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbr.Name = "wbr"
        Me.wbr.Size = New System.Drawing.Size(138, 65)
        Me.wbr.TabIndex = 2
        Me.wbr.Visible = False
        'txtview
        Me.txtview.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtview.Location = New System.Drawing.Point(58, 370)
        Me.txtview.Multiline = True
        Me.txtview.Name = "txtview"
        Me.txtview.ReadOnly = True
        Me.txtview.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtview.Size = New System.Drawing.Size(152, 93)
        Me.txtview.TabIndex = 1
        'wb
        Me.wb.Location = New System.Drawing.Point(58, 39)
        Me.wb.MinimumSize = New System.Drawing.Size(20, 22)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(170, 82)
        Me.wb.TabIndex = 0
        'OpenFileDialog1
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        'AutomaticDesignToolStripMenuItem
        Me.AutomaticDesignToolStripMenuItem.Name = "AutomaticDesignToolStripMenuItem"
        Me.AutomaticDesignToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.AutomaticDesignToolStripMenuItem.Text = "Automatic Design"
        'PopulationSelectionToolStripMenuItem
        Me.PopulationSelectionToolStripMenuItem.Name = "PopulationSelectionToolStripMenuItem"
        Me.PopulationSelectionToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.PopulationSelectionToolStripMenuItem.Text = "Population Selection"
        'MainFrame
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1544, 802)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MainFrame"
        Me.Text = "易侕统计(EmpowerStats)：最简单、最实用、最强大的统计分析工具"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.project_grp.ResumeLayout(False)
        Me.project_grp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
