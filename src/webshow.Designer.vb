<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class webshow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(webshow))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuBack = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuForward = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuBack, Me.menuForward, Me.txtAddress})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(12, 4, 0, 4)
        Me.MenuStrip1.Size = New System.Drawing.Size(1500, 44)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuBack
        '
        Me.menuBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuBack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuBack.ImageTransparentColor = System.Drawing.Color.White
        Me.menuBack.Name = "menuBack"
        Me.menuBack.Size = New System.Drawing.Size(62, 36)
        Me.menuBack.Text = " << "
        '
        'menuForward
        '
        Me.menuForward.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuForward.Name = "menuForward"
        Me.menuForward.Size = New System.Drawing.Size(68, 36)
        Me.menuForward.Text = " >>  "
        '
        'txtAddress
        '
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(244, 36)
        Me.txtAddress.Text = "ToolStripMenuItem1"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 44)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(40, 38)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1500, 983)
        Me.WebBrowser1.TabIndex = 1
        '
        'webshow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1500, 1027)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "webshow"
        Me.Text = "易侕统计：最简单、最实用、最强大的统计分析工具"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents menuBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtAddress As System.Windows.Forms.ToolStripMenuItem
End Class
