<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class databook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(databook))
        Me.txtproj = New System.Windows.Forms.ComboBox
        Me.btnRun = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtid = New System.Windows.Forms.TextBox
        Me.lblid = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtdesp = New System.Windows.Forms.TextBox
        Me.btnbrowse = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtdtpath = New System.Windows.Forms.TextBox
        Me.lstdata = New System.Windows.Forms.ListView
        Me.dtname = New System.Windows.Forms.ColumnHeader
        Me.format = New System.Windows.Forms.ColumnHeader
        Me.variables = New System.Windows.Forms.ColumnHeader
        Me.Document = New System.Windows.Forms.ColumnHeader
        Me.desp = New System.Windows.Forms.ColumnHeader
        Me.btnaboutme = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtproj
        '
        Me.txtproj.FormattingEnabled = True
        Me.txtproj.Location = New System.Drawing.Point(26, 107)
        Me.txtproj.Margin = New System.Windows.Forms.Padding(4)
        Me.txtproj.Name = "txtproj"
        Me.txtproj.Size = New System.Drawing.Size(158, 24)
        Me.txtproj.TabIndex = 393
        '
        'btnRun
        '
        Me.btnRun.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRun.Location = New System.Drawing.Point(892, 46)
        Me.btnRun.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(116, 85)
        Me.btnRun.TabIndex = 400
        Me.btnRun.Text = "Create DataBook"
        Me.btnRun.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 88)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 17)
        Me.Label2.TabIndex = 404
        Me.Label2.Text = "Project name:"
        '
        'txtid
        '
        Me.txtid.Location = New System.Drawing.Point(650, 109)
        Me.txtid.Margin = New System.Windows.Forms.Padding(4)
        Me.txtid.Name = "txtid"
        Me.txtid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtid.Size = New System.Drawing.Size(175, 22)
        Me.txtid.TabIndex = 395
        Me.txtid.WordWrap = False
        '
        'lblid
        '
        Me.lblid.AutoSize = True
        Me.lblid.Location = New System.Drawing.Point(647, 88)
        Me.lblid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblid.Name = "lblid"
        Me.lblid.Size = New System.Drawing.Size(143, 17)
        Me.lblid.TabIndex = 403
        Me.lblid.Text = "ID variable (optional):"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(201, 87)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 17)
        Me.Label1.TabIndex = 402
        Me.Label1.Text = "Project title (optional):"
        '
        'txtdesp
        '
        Me.txtdesp.Location = New System.Drawing.Point(204, 108)
        Me.txtdesp.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdesp.Name = "txtdesp"
        Me.txtdesp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdesp.Size = New System.Drawing.Size(438, 22)
        Me.txtdesp.TabIndex = 394
        Me.txtdesp.WordWrap = False
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(650, 46)
        Me.btnbrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(175, 28)
        Me.btnbrowse.TabIndex = 397
        Me.btnbrowse.Text = "Browse"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 29)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(597, 17)
        Me.Label3.TabIndex = 401
        Me.Label3.Text = "Data directory (save all data as TAB delimited text files in one folder and enter" & _
            " the path here):"
        '
        'txtdtpath
        '
        Me.txtdtpath.Location = New System.Drawing.Point(26, 49)
        Me.txtdtpath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdtpath.Name = "txtdtpath"
        Me.txtdtpath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtpath.Size = New System.Drawing.Size(616, 22)
        Me.txtdtpath.TabIndex = 396
        Me.txtdtpath.WordWrap = False
        '
        'lstdata
        '
        Me.lstdata.AllowDrop = True
        Me.lstdata.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.dtname, Me.format, Me.variables, Me.Document, Me.desp})
        Me.lstdata.FullRowSelect = True
        Me.lstdata.GridLines = True
        Me.lstdata.Location = New System.Drawing.Point(26, 155)
        Me.lstdata.Margin = New System.Windows.Forms.Padding(4)
        Me.lstdata.Name = "lstdata"
        Me.lstdata.Size = New System.Drawing.Size(983, 409)
        Me.lstdata.TabIndex = 405
        Me.lstdata.UseCompatibleStateImageBehavior = False
        Me.lstdata.View = System.Windows.Forms.View.Details
        '
        'dtname
        '
        Me.dtname.Text = "Dataset name"
        Me.dtname.Width = 150
        '
        'format
        '
        Me.format.Text = "Format"
        '
        'variables
        '
        Me.variables.Text = "_variables.xls"
        Me.variables.Width = 150
        '
        'Document
        '
        Me.Document.Text = "Document"
        Me.Document.Width = 150
        '
        'desp
        '
        Me.desp.Text = "Description"
        Me.desp.Width = 250
        '
        'btnaboutme
        '
        Me.btnaboutme.BackColor = System.Drawing.Color.Yellow
        Me.btnaboutme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaboutme.Location = New System.Drawing.Point(969, 10)
        Me.btnaboutme.Margin = New System.Windows.Forms.Padding(4)
        Me.btnaboutme.Name = "btnaboutme"
        Me.btnaboutme.Size = New System.Drawing.Size(39, 28)
        Me.btnaboutme.TabIndex = 485
        Me.btnaboutme.Text = "?"
        Me.btnaboutme.UseVisualStyleBackColor = False
        '
        'databook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1033, 588)
        Me.Controls.Add(Me.btnaboutme)
        Me.Controls.Add(Me.lstdata)
        Me.Controls.Add(Me.txtproj)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtid)
        Me.Controls.Add(Me.lblid)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtdesp)
        Me.Controls.Add(Me.btnbrowse)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtdtpath)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "databook"
        Me.Text = "创建项目数据网页 (databook)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtproj As System.Windows.Forms.ComboBox
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtid As System.Windows.Forms.TextBox
    Friend WithEvents lblid As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtdesp As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtdtpath As System.Windows.Forms.TextBox
    Friend WithEvents lstdata As System.Windows.Forms.ListView
    Friend WithEvents dtname As System.Windows.Forms.ColumnHeader
    Friend WithEvents format As System.Windows.Forms.ColumnHeader
    Friend WithEvents desp As System.Windows.Forms.ColumnHeader
    Friend WithEvents variables As System.Windows.Forms.ColumnHeader
    Friend WithEvents Document As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
End Class
