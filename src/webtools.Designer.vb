<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class webtools
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(webtools))
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuOutFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRunRcode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuReRunRcode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEditRcode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnback = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnforward = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'wb
        '
        Me.wb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wb.Location = New System.Drawing.Point(0, 44)
        Me.wb.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.wb.MinimumSize = New System.Drawing.Size(29, 31)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(1732, 948)
        Me.wb.TabIndex = 6
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOutFiles, Me.menuRunRcode, Me.menuHelp, Me.btnback, Me.btnforward})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(12, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1732, 44)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuOutFiles
        '
        Me.menuOutFiles.Name = "menuOutFiles"
        Me.menuOutFiles.Size = New System.Drawing.Size(127, 36)
        Me.menuOutFiles.Text = "结果文件"
        '
        'menuRunRcode
        '
        Me.menuRunRcode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuReRunRcode, Me.menuEditRcode})
        Me.menuRunRcode.Name = "menuRunRcode"
        Me.menuRunRcode.Size = New System.Drawing.Size(91, 36)
        Me.menuRunRcode.Text = "R程序"
        '
        'menuReRunRcode
        '
        Me.menuReRunRcode.Name = "menuReRunRcode"
        Me.menuReRunRcode.Size = New System.Drawing.Size(254, 36)
        Me.menuReRunRcode.Text = "再运行R程序"
        '
        'menuEditRcode
        '
        Me.menuEditRcode.Name = "menuEditRcode"
        Me.menuEditRcode.Size = New System.Drawing.Size(254, 36)
        Me.menuEditRcode.Text = "打开R编改程序"
        '
        'menuHelp
        '
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(77, 36)
        Me.menuHelp.Text = "帮助"
        '
        'btnback
        '
        Me.btnback.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnback.Name = "btnback"
        Me.btnback.Size = New System.Drawing.Size(75, 36)
        Me.btnback.Text = "  <<<"
        '
        'btnforward
        '
        Me.btnforward.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnforward.Name = "btnforward"
        Me.btnforward.Size = New System.Drawing.Size(81, 36)
        Me.btnforward.Text = "  >>> "
        '
        'webtools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1732, 992)
        Me.Controls.Add(Me.wb)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = "webtools"
        Me.Text = "(EmpowerStats) 易侕统计工具箱：使数据分析变得容易"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents wb As System.Windows.Forms.WebBrowser
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents btnback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnforward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOutFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRunRcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuReRunRcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEditRcode As System.Windows.Forms.ToolStripMenuItem

End Class
