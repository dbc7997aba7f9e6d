<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class svydesign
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(svydesign))
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.lblid = New System.Windows.Forms.Label
        Me.lblfpc = New System.Windows.Forms.Label
        Me.lblweight = New System.Windows.Forms.Label
        Me.cbxweight = New System.Windows.Forms.ComboBox
        Me.lblstrata = New System.Windows.Forms.Label
        Me.cbxstrata = New System.Windows.Forms.ComboBox
        Me.chknest = New System.Windows.Forms.CheckBox
        Me.chkpps = New System.Windows.Forms.CheckBox
        Me.cbxid = New System.Windows.Forms.ComboBox
        Me.cbxfpc = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(537, 171)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(101, 44)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(537, 103)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(101, 60)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "确定"
        '
        'lblid
        '
        Me.lblid.AutoSize = True
        Me.lblid.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblid.Location = New System.Drawing.Point(15, 21)
        Me.lblid.Name = "lblid"
        Me.lblid.Size = New System.Drawing.Size(268, 17)
        Me.lblid.TabIndex = 392
        Me.lblid.Text = "Cluster IDs (select or type variable name)"
        '
        'lblfpc
        '
        Me.lblfpc.AutoSize = True
        Me.lblfpc.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblfpc.Location = New System.Drawing.Point(338, 21)
        Me.lblfpc.Name = "lblfpc"
        Me.lblfpc.Size = New System.Drawing.Size(179, 17)
        Me.lblfpc.TabIndex = 394
        Me.lblfpc.Text = "Finite population correction"
        '
        'lblweight
        '
        Me.lblweight.AutoSize = True
        Me.lblweight.Location = New System.Drawing.Point(15, 170)
        Me.lblweight.Name = "lblweight"
        Me.lblweight.Size = New System.Drawing.Size(56, 17)
        Me.lblweight.TabIndex = 396
        Me.lblweight.Text = "Weight:"
        '
        'cbxweight
        '
        Me.cbxweight.AllowDrop = True
        Me.cbxweight.FormattingEnabled = True
        Me.cbxweight.Location = New System.Drawing.Point(15, 191)
        Me.cbxweight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxweight.Name = "cbxweight"
        Me.cbxweight.Size = New System.Drawing.Size(297, 24)
        Me.cbxweight.TabIndex = 395
        '
        'lblstrata
        '
        Me.lblstrata.AutoSize = True
        Me.lblstrata.Location = New System.Drawing.Point(15, 111)
        Me.lblstrata.Name = "lblstrata"
        Me.lblstrata.Size = New System.Drawing.Size(50, 17)
        Me.lblstrata.TabIndex = 398
        Me.lblstrata.Text = "Strata:"
        '
        'cbxstrata
        '
        Me.cbxstrata.AllowDrop = True
        Me.cbxstrata.FormattingEnabled = True
        Me.cbxstrata.Location = New System.Drawing.Point(15, 132)
        Me.cbxstrata.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxstrata.Name = "cbxstrata"
        Me.cbxstrata.Size = New System.Drawing.Size(297, 24)
        Me.cbxstrata.TabIndex = 397
        '
        'chknest
        '
        Me.chknest.AutoSize = True
        Me.chknest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chknest.Location = New System.Drawing.Point(341, 134)
        Me.chknest.Margin = New System.Windows.Forms.Padding(4)
        Me.chknest.Name = "chknest"
        Me.chknest.Size = New System.Drawing.Size(61, 22)
        Me.chknest.TabIndex = 524
        Me.chknest.Text = "Nest"
        Me.chknest.UseVisualStyleBackColor = True
        '
        'chkpps
        '
        Me.chkpps.AutoSize = True
        Me.chkpps.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkpps.Location = New System.Drawing.Point(15, 242)
        Me.chkpps.Margin = New System.Windows.Forms.Padding(4)
        Me.chkpps.Name = "chkpps"
        Me.chkpps.Size = New System.Drawing.Size(440, 22)
        Me.chkpps.TabIndex = 525
        Me.chkpps.Text = "Brewer's approximation for PPS sampling without replacement"
        Me.chkpps.UseVisualStyleBackColor = True
        '
        'cbxid
        '
        Me.cbxid.AllowDrop = True
        Me.cbxid.FormattingEnabled = True
        Me.cbxid.Location = New System.Drawing.Point(15, 42)
        Me.cbxid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxid.Name = "cbxid"
        Me.cbxid.Size = New System.Drawing.Size(297, 24)
        Me.cbxid.TabIndex = 526
        '
        'cbxfpc
        '
        Me.cbxfpc.AllowDrop = True
        Me.cbxfpc.FormattingEnabled = True
        Me.cbxfpc.Location = New System.Drawing.Point(341, 42)
        Me.cbxfpc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxfpc.Name = "cbxfpc"
        Me.cbxfpc.Size = New System.Drawing.Size(297, 24)
        Me.cbxfpc.TabIndex = 527
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Location = New System.Drawing.Point(15, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(243, 17)
        Me.Label1.TabIndex = 528
        Me.Label1.Text = "If multiple IDs (type as:  VAR1+VAR2)"
        '
        'svydesign
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(669, 306)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.cbxfpc)
        Me.Controls.Add(Me.cbxid)
        Me.Controls.Add(Me.chkpps)
        Me.Controls.Add(Me.chknest)
        Me.Controls.Add(Me.lblstrata)
        Me.Controls.Add(Me.cbxstrata)
        Me.Controls.Add(Me.lblweight)
        Me.Controls.Add(Me.cbxweight)
        Me.Controls.Add(Me.lblfpc)
        Me.Controls.Add(Me.lblid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "svydesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Survey design"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblid As System.Windows.Forms.Label
    Friend WithEvents lblfpc As System.Windows.Forms.Label
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents cbxweight As System.Windows.Forms.ComboBox
    Friend WithEvents lblstrata As System.Windows.Forms.Label
    Friend WithEvents cbxstrata As System.Windows.Forms.ComboBox
    Friend WithEvents chknest As System.Windows.Forms.CheckBox
    Friend WithEvents chkpps As System.Windows.Forms.CheckBox
    Friend WithEvents cbxid As System.Windows.Forms.ComboBox
    Friend WithEvents cbxfpc As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
