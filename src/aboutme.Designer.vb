<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aboutme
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aboutme))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lblversion = New System.Windows.Forms.Label()
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pdfwd = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pdfht = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRinstall = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtosbit = New System.Windows.Forms.ComboBox()
        Me.txtRver = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(591, 481)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(174, 37)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(94, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(73, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "返回"
        '
        'lblversion
        '
        Me.lblversion.AutoSize = True
        Me.lblversion.Location = New System.Drawing.Point(17, 465)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(99, 17)
        Me.lblversion.TabIndex = 2
        Me.lblversion.Text = "此版本生成于："
        '
        'wb
        '
        Me.wb.Location = New System.Drawing.Point(-3, 0)
        Me.wb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.wb.MinimumSize = New System.Drawing.Size(27, 25)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(777, 396)
        Me.wb.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 422)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "软件设置："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(116, 422)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "输出 PDF 图形:  宽="
        '
        'pdfwd
        '
        Me.pdfwd.Location = New System.Drawing.Point(268, 419)
        Me.pdfwd.Name = "pdfwd"
        Me.pdfwd.Size = New System.Drawing.Size(38, 22)
        Me.pdfwd.TabIndex = 9
        Me.pdfwd.Text = "6"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(312, 422)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "* 高="
        '
        'pdfht
        '
        Me.pdfht.Location = New System.Drawing.Point(357, 419)
        Me.pdfht.Name = "pdfht"
        Me.pdfht.Size = New System.Drawing.Size(38, 22)
        Me.pdfht.TabIndex = 11
        Me.pdfht.Text = "6"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(401, 422)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "inch"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(588, 425)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "R (x64/i386):"
        '
        'txtRinstall
        '
        Me.txtRinstall.AutoSize = True
        Me.txtRinstall.ForeColor = System.Drawing.SystemColors.Highlight
        Me.txtRinstall.Location = New System.Drawing.Point(253, 499)
        Me.txtRinstall.Name = "txtRinstall"
        Me.txtRinstall.Size = New System.Drawing.Size(142, 17)
        Me.txtRinstall.TabIndex = 15
        Me.txtRinstall.Text = "双击这里: 重新安装R "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 499)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 17)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "使用 R 版本： R."
        '
        'txtosbit
        '
        Me.txtosbit.AllowDrop = True
        Me.txtosbit.FormattingEnabled = True
        Me.txtosbit.Items.AddRange(New Object() {"x64", "i386"})
        Me.txtosbit.Location = New System.Drawing.Point(685, 422)
        Me.txtosbit.Margin = New System.Windows.Forms.Padding(4)
        Me.txtosbit.Name = "txtosbit"
        Me.txtosbit.Size = New System.Drawing.Size(80, 24)
        Me.txtosbit.TabIndex = 488
        Me.txtosbit.Text = "x64"
        '
        'txtRver
        '
        Me.txtRver.AllowDrop = True
        Me.txtRver.FormattingEnabled = True
        Me.txtRver.Items.AddRange(New Object() {"3.4.3", "3.6.1"})
        Me.txtRver.Location = New System.Drawing.Point(131, 496)
        Me.txtRver.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRver.Name = "txtRver"
        Me.txtRver.Size = New System.Drawing.Size(95, 24)
        Me.txtRver.TabIndex = 489
        Me.txtRver.Text = "3.4.3"
        '
        'aboutme
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(779, 537)
        Me.Controls.Add(Me.txtRver)
        Me.Controls.Add(Me.txtosbit)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRinstall)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pdfht)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pdfwd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.wb)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "aboutme"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EmpowerStats：易侕统计"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents wb As WebBrowser
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents pdfwd As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents pdfht As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRinstall As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtosbit As ComboBox
    Friend WithEvents txtRver As ComboBox
End Class
