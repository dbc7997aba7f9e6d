<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class a0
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(a0))
        Me.btnstart = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.wblogin = New System.Windows.Forms.WebBrowser()
        Me.btnwelcommsg = New System.Windows.Forms.Button()
        Me.btnrelogin = New System.Windows.Forms.Button()
        Me.wbterm = New System.Windows.Forms.WebBrowser()
        Me.wbgetDTMG = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'btnstart
        '
        Me.btnstart.BackColor = System.Drawing.Color.Linen
        Me.btnstart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnstart.Location = New System.Drawing.Point(641, 639)
        Me.btnstart.Margin = New System.Windows.Forms.Padding(6)
        Me.btnstart.Name = "btnstart"
        Me.btnstart.Size = New System.Drawing.Size(337, 104)
        Me.btnstart.TabIndex = 0
        Me.btnstart.Text = "开始运行"
        Me.btnstart.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'wblogin
        '
        Me.wblogin.Location = New System.Drawing.Point(-3, 710)
        Me.wblogin.Margin = New System.Windows.Forms.Padding(6)
        Me.wblogin.MinimumSize = New System.Drawing.Size(37, 37)
        Me.wblogin.Name = "wblogin"
        Me.wblogin.ScrollBarsEnabled = False
        Me.wblogin.Size = New System.Drawing.Size(37, 37)
        Me.wblogin.TabIndex = 17
        Me.wblogin.Visible = False
        '
        'btnwelcommsg
        '
        Me.btnwelcommsg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnwelcommsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnwelcommsg.Location = New System.Drawing.Point(6, 4)
        Me.btnwelcommsg.Margin = New System.Windows.Forms.Padding(6)
        Me.btnwelcommsg.Name = "btnwelcommsg"
        Me.btnwelcommsg.Size = New System.Drawing.Size(1111, 228)
        Me.btnwelcommsg.TabIndex = 88
        Me.btnwelcommsg.Text = "Welcome "
        Me.btnwelcommsg.UseVisualStyleBackColor = True
        '
        'btnrelogin
        '
        Me.btnrelogin.Location = New System.Drawing.Point(127, 639)
        Me.btnrelogin.Margin = New System.Windows.Forms.Padding(6)
        Me.btnrelogin.Name = "btnrelogin"
        Me.btnrelogin.Size = New System.Drawing.Size(337, 104)
        Me.btnrelogin.TabIndex = 19
        Me.btnrelogin.Text = "重新登录"
        Me.btnrelogin.UseVisualStyleBackColor = True
        '
        'wbterm
        '
        Me.wbterm.Location = New System.Drawing.Point(-3, 234)
        Me.wbterm.Margin = New System.Windows.Forms.Padding(6)
        Me.wbterm.MinimumSize = New System.Drawing.Size(37, 37)
        Me.wbterm.Name = "wbterm"
        Me.wbterm.ScrollBarsEnabled = False
        Me.wbterm.Size = New System.Drawing.Size(1111, 378)
        Me.wbterm.TabIndex = 94
        '
        'wbgetDTMG
        '
        Me.wbgetDTMG.Location = New System.Drawing.Point(-3, 661)
        Me.wbgetDTMG.Margin = New System.Windows.Forms.Padding(6)
        Me.wbgetDTMG.MinimumSize = New System.Drawing.Size(37, 37)
        Me.wbgetDTMG.Name = "wbgetDTMG"
        Me.wbgetDTMG.ScrollBarsEnabled = False
        Me.wbgetDTMG.Size = New System.Drawing.Size(37, 37)
        Me.wbgetDTMG.TabIndex = 95
        Me.wbgetDTMG.Visible = False
        '
        'a0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1109, 815)
        Me.Controls.Add(Me.wbgetDTMG)
        Me.Controls.Add(Me.wbterm)
        Me.Controls.Add(Me.btnrelogin)
        Me.Controls.Add(Me.btnwelcommsg)
        Me.Controls.Add(Me.wblogin)
        Me.Controls.Add(Me.btnstart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.MinimumSize = New System.Drawing.Size(1117, 867)
        Me.Name = "a0"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EmpowerStats(易侕统计)"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnstart As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents wblogin As System.Windows.Forms.WebBrowser
    Friend WithEvents btnwelcommsg As System.Windows.Forms.Button
    Friend WithEvents btnrelogin As System.Windows.Forms.Button
    Friend WithEvents wbterm As System.Windows.Forms.WebBrowser
    Friend WithEvents wbgetDTMG As System.Windows.Forms.WebBrowser
End Class
