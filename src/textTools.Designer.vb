<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class textTools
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(textTools))
        Me.btntrim = New System.Windows.Forms.Button
        Me.btnmatch = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.lnkfollowme = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'btntrim
        '
        Me.btntrim.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntrim.Location = New System.Drawing.Point(16, 26)
        Me.btntrim.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btntrim.Name = "btntrim"
        Me.btntrim.Size = New System.Drawing.Size(249, 83)
        Me.btntrim.TabIndex = 0
        Me.btntrim.Text = "文本修剪，导入制表符分隔的数据文件"
        Me.btntrim.UseVisualStyleBackColor = True
        '
        'btnmatch
        '
        Me.btnmatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnmatch.Location = New System.Drawing.Point(16, 250)
        Me.btnmatch.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnmatch.Name = "btnmatch"
        Me.btnmatch.Size = New System.Drawing.Size(249, 83)
        Me.btnmatch.TabIndex = 1
        Me.btnmatch.Text = "文本修剪、匹配合并"
        Me.btnmatch.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(312, 26)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(517, 207)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "(1) 剔除文件头部说明与脚注； (2) 删除行或列； (3) 修改/添加列标题； (4) 更换分隔符； (5) 除出单双引号； (6) 检查文件行列错位； " & _
            "(7) 通过复制粘贴创建文件"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(312, 250)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(517, 207)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Text = "(1) 复制和粘贴； (2) 删除行或列； (3) 修改/添加列标题； (4) 按行编号匹配两文件，输出 (a) 能匹配的行； 或 (b) 不能" & _
            "匹配的行；或 (c) 合并列。"
        '
        'lnkfollowme
        '
        Me.lnkfollowme.AutoSize = True
        Me.lnkfollowme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkfollowme.Location = New System.Drawing.Point(16, 485)
        Me.lnkfollowme.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkfollowme.Name = "lnkfollowme"
        Me.lnkfollowme.Size = New System.Drawing.Size(94, 20)
        Me.lnkfollowme.TabIndex = 5
        Me.lnkfollowme.TabStop = True
        Me.lnkfollowme.Text = "跟我做练习"
        '
        'textTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(857, 525)
        Me.Controls.Add(Me.lnkfollowme)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnmatch)
        Me.Controls.Add(Me.btntrim)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "textTools"
        Me.Text = "易侕统计：文本文件处理工具"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btntrim As System.Windows.Forms.Button
    Friend WithEvents btnmatch As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents lnkfollowme As System.Windows.Forms.LinkLabel
End Class
