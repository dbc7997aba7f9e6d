<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class a1_openproject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(a1_openproject))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstrecentprojects = New System.Windows.Forms.ListBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtprojectname = New System.Windows.Forms.TextBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnopen = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnsampleproject = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 119)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(222, 25)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "现有的分析项目清单："
        '
        'lstrecentprojects
        '
        Me.lstrecentprojects.FormattingEnabled = True
        Me.lstrecentprojects.HorizontalScrollbar = True
        Me.lstrecentprojects.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.lstrecentprojects.ItemHeight = 25
        Me.lstrecentprojects.Location = New System.Drawing.Point(24, 150)
        Me.lstrecentprojects.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lstrecentprojects.Name = "lstrecentprojects"
        Me.lstrecentprojects.Size = New System.Drawing.Size(1132, 329)
        Me.lstrecentprojects.TabIndex = 0
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(1010, 42)
        Me.btnbrowse.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(150, 44)
        Me.btnbrowse.TabIndex = 2
        Me.btnbrowse.Text = "浏览"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(234, 25)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "项目设置 (.ini) 文件名："
        '
        'txtprojectname
        '
        Me.txtprojectname.Location = New System.Drawing.Point(24, 46)
        Me.txtprojectname.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtprojectname.Name = "txtprojectname"
        Me.txtprojectname.Size = New System.Drawing.Size(970, 31)
        Me.txtprojectname.TabIndex = 1
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(980, 512)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(180, 65)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnopen
        '
        Me.btnopen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnopen.Location = New System.Drawing.Point(788, 512)
        Me.btnopen.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnopen.Name = "btnopen"
        Me.btnopen.Size = New System.Drawing.Size(180, 65)
        Me.btnopen.TabIndex = 3
        Me.btnopen.Text = "打开"
        Me.btnopen.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnsampleproject
        '
        Me.btnsampleproject.BackColor = System.Drawing.SystemColors.Control
        Me.btnsampleproject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsampleproject.Location = New System.Drawing.Point(24, 510)
        Me.btnsampleproject.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnsampleproject.Name = "btnsampleproject"
        Me.btnsampleproject.Size = New System.Drawing.Size(382, 67)
        Me.btnsampleproject.TabIndex = 25
        Me.btnsampleproject.Text = "练习用的项目"
        Me.btnsampleproject.UseVisualStyleBackColor = False
        '
        'a1_openproject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1184, 612)
        Me.Controls.Add(Me.btnsampleproject)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnopen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstrecentprojects)
        Me.Controls.Add(Me.btnbrowse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtprojectname)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "a1_openproject"
        Me.Text = "打开现有的项目："
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstrecentprojects As System.Windows.Forms.ListBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtprojectname As System.Windows.Forms.TextBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnopen As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnsampleproject As System.Windows.Forms.Button
End Class
