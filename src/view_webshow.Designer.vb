<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class view_webshow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(view_webshow))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.btnback = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnforward = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnLarge = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSmall = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnWide = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnNarrow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 30)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1107, 748)
        Me.WebBrowser1.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnback, Me.btnforward, Me.btnLarge, Me.btnSmall, Me.btnWide, Me.btnNarrow})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(1107, 30)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'btnback
        '
        Me.btnback.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnback.Name = "btnback"
        Me.btnback.Size = New System.Drawing.Size(80, 24)
        Me.btnback.Text = "  < 后退 <"
        '
        'btnforward
        '
        Me.btnforward.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnforward.Name = "btnforward"
        Me.btnforward.Size = New System.Drawing.Size(80, 24)
        Me.btnforward.Text = "> 前进 >  "
        '
        'btnLarge
        '
        Me.btnLarge.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLarge.Name = "btnLarge"
        Me.btnLarge.Size = New System.Drawing.Size(81, 24)
        Me.btnLarge.Text = "+ 放大 +"
        '
        'btnSmall
        '
        Me.btnSmall.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSmall.Name = "btnSmall"
        Me.btnSmall.Size = New System.Drawing.Size(73, 24)
        Me.btnSmall.Text = "- 缩小 -"
        '
        'btnWide
        '
        Me.btnWide.Name = "btnWide"
        Me.btnWide.Size = New System.Drawing.Size(81, 24)
        Me.btnWide.Text = "< 变宽 >"
        '
        'btnNarrow
        '
        Me.btnNarrow.Name = "btnNarrow"
        Me.btnNarrow.Size = New System.Drawing.Size(81, 24)
        Me.btnNarrow.Text = "> 变窄 <"
        '
        'view_webshow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1107, 778)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "view_webshow"
        Me.Text = "易侕统计：简捷、实用、高效"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents btnback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnforward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLarge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSmall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnWide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNarrow As System.Windows.Forms.ToolStripMenuItem
End Class
