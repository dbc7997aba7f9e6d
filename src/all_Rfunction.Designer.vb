<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class all_Rfunction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(all_Rfunction))
        Me.wbChksession = New System.Windows.Forms.WebBrowser()
        Me.lblauthorize = New System.Windows.Forms.Label()
        Me.stat = New System.Windows.Forms.TextBox()
        Me.glmpred = New System.Windows.Forms.TextBox()
        Me.gampred = New System.Windows.Forms.TextBox()
        Me.recodevar = New System.Windows.Forms.TextBox()
        Me.zscorevar1 = New System.Windows.Forms.TextBox()
        Me.zscorebygroup1 = New System.Windows.Forms.TextBox()
        Me.zscorevar = New System.Windows.Forms.TextBox()
        Me.zscorebygroup = New System.Windows.Forms.TextBox()
        Me.groupvarbypctl = New System.Windows.Forms.TextBox()
        Me.groupvar = New System.Windows.Forms.TextBox()
        Me.rankbygroup = New System.Windows.Forms.TextBox()
        Me.rankvar = New System.Windows.Forms.TextBox()
        Me.datadst = New System.Windows.Forms.TextBox()
        Me.zscorevname = New System.Windows.Forms.TextBox()
        Me.datadsthtm = New System.Windows.Forms.TextBox()
        Me.mltid = New System.Windows.Forms.TextBox()
        Me.printTxt = New System.Windows.Forms.TextBox()
        Me.writeMatrix2Html = New System.Windows.Forms.TextBox()
        Me.cmb2catgvar = New System.Windows.Forms.TextBox()
        Me.countRepeats = New System.Windows.Forms.TextBox()
        Me.matchStr = New System.Windows.Forms.TextBox()
        Me.bcTransform = New System.Windows.Forms.TextBox()
        Me.projMENU = New System.Windows.Forms.WebBrowser()
        Me.projHTML = New System.Windows.Forms.WebBrowser()
        Me.createDST = New System.Windows.Forms.TextBox()
        Me.readEPD = New System.Windows.Forms.TextBox()
        Me.strMultiReplace = New System.Windows.Forms.TextBox()
        Me.allOthers = New System.Windows.Forms.TextBox()
        Me.htmldatabook = New System.Windows.Forms.TextBox()
        Me.date2ymdhns = New System.Windows.Forms.TextBox()
        Me.countTotal = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'wbChksession
        '
        Me.wbChksession.Location = New System.Drawing.Point(660, 18)
        Me.wbChksession.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.wbChksession.MinimumSize = New System.Drawing.Size(37, 38)
        Me.wbChksession.Name = "wbChksession"
        Me.wbChksession.ScrollBarsEnabled = False
        Me.wbChksession.Size = New System.Drawing.Size(99, 38)
        Me.wbChksession.TabIndex = 46
        Me.wbChksession.Visible = False
        '
        'lblauthorize
        '
        Me.lblauthorize.AutoSize = True
        Me.lblauthorize.Location = New System.Drawing.Point(610, 32)
        Me.lblauthorize.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblauthorize.Name = "lblauthorize"
        Me.lblauthorize.Size = New System.Drawing.Size(23, 25)
        Me.lblauthorize.TabIndex = 48
        Me.lblauthorize.Text = "0"
        '
        'stat
        '
        Me.stat.Location = New System.Drawing.Point(659, 122)
        Me.stat.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.stat.Multiline = True
        Me.stat.Name = "stat"
        Me.stat.Size = New System.Drawing.Size(249, 34)
        Me.stat.TabIndex = 174
        '
        'glmpred
        '
        Me.glmpred.Location = New System.Drawing.Point(304, 214)
        Me.glmpred.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.glmpred.Multiline = True
        Me.glmpred.Name = "glmpred"
        Me.glmpred.Size = New System.Drawing.Size(249, 34)
        Me.glmpred.TabIndex = 171
        '
        'gampred
        '
        Me.gampred.Location = New System.Drawing.Point(304, 170)
        Me.gampred.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.gampred.Multiline = True
        Me.gampred.Name = "gampred"
        Me.gampred.Size = New System.Drawing.Size(249, 34)
        Me.gampred.TabIndex = 170
        '
        'recodevar
        '
        Me.recodevar.Location = New System.Drawing.Point(304, 124)
        Me.recodevar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.recodevar.Multiline = True
        Me.recodevar.Name = "recodevar"
        Me.recodevar.Size = New System.Drawing.Size(249, 34)
        Me.recodevar.TabIndex = 169
        '
        'zscorevar1
        '
        Me.zscorevar1.Location = New System.Drawing.Point(304, 76)
        Me.zscorevar1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.zscorevar1.Multiline = True
        Me.zscorevar1.Name = "zscorevar1"
        Me.zscorevar1.Size = New System.Drawing.Size(249, 34)
        Me.zscorevar1.TabIndex = 168
        '
        'zscorebygroup1
        '
        Me.zscorebygroup1.Location = New System.Drawing.Point(45, 396)
        Me.zscorebygroup1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.zscorebygroup1.Multiline = True
        Me.zscorebygroup1.Name = "zscorebygroup1"
        Me.zscorebygroup1.Size = New System.Drawing.Size(249, 34)
        Me.zscorebygroup1.TabIndex = 167
        '
        'zscorevar
        '
        Me.zscorevar.Location = New System.Drawing.Point(45, 351)
        Me.zscorevar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.zscorevar.Multiline = True
        Me.zscorevar.Name = "zscorevar"
        Me.zscorevar.Size = New System.Drawing.Size(249, 34)
        Me.zscorevar.TabIndex = 166
        '
        'zscorebygroup
        '
        Me.zscorebygroup.Location = New System.Drawing.Point(44, 306)
        Me.zscorebygroup.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.zscorebygroup.Multiline = True
        Me.zscorebygroup.Name = "zscorebygroup"
        Me.zscorebygroup.Size = New System.Drawing.Size(249, 34)
        Me.zscorebygroup.TabIndex = 165
        '
        'groupvarbypctl
        '
        Me.groupvarbypctl.Location = New System.Drawing.Point(45, 260)
        Me.groupvarbypctl.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.groupvarbypctl.Multiline = True
        Me.groupvarbypctl.Name = "groupvarbypctl"
        Me.groupvarbypctl.Size = New System.Drawing.Size(249, 34)
        Me.groupvarbypctl.TabIndex = 164
        '
        'groupvar
        '
        Me.groupvar.Location = New System.Drawing.Point(45, 214)
        Me.groupvar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.groupvar.Multiline = True
        Me.groupvar.Name = "groupvar"
        Me.groupvar.Size = New System.Drawing.Size(249, 34)
        Me.groupvar.TabIndex = 163
        '
        'rankbygroup
        '
        Me.rankbygroup.Location = New System.Drawing.Point(44, 170)
        Me.rankbygroup.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rankbygroup.Multiline = True
        Me.rankbygroup.Name = "rankbygroup"
        Me.rankbygroup.Size = New System.Drawing.Size(249, 34)
        Me.rankbygroup.TabIndex = 162
        '
        'rankvar
        '
        Me.rankvar.Location = New System.Drawing.Point(44, 124)
        Me.rankvar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rankvar.Multiline = True
        Me.rankvar.Name = "rankvar"
        Me.rankvar.Size = New System.Drawing.Size(249, 34)
        Me.rankvar.TabIndex = 161
        '
        'datadst
        '
        Me.datadst.Location = New System.Drawing.Point(44, 76)
        Me.datadst.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.datadst.Multiline = True
        Me.datadst.Name = "datadst"
        Me.datadst.Size = New System.Drawing.Size(249, 36)
        Me.datadst.TabIndex = 179
        '
        'zscorevname
        '
        Me.zscorevname.Location = New System.Drawing.Point(660, 76)
        Me.zscorevname.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.zscorevname.Multiline = True
        Me.zscorevname.Name = "zscorevname"
        Me.zscorevname.Size = New System.Drawing.Size(249, 34)
        Me.zscorevname.TabIndex = 200
        '
        'datadsthtm
        '
        Me.datadsthtm.Location = New System.Drawing.Point(305, 351)
        Me.datadsthtm.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.datadsthtm.Multiline = True
        Me.datadsthtm.Name = "datadsthtm"
        Me.datadsthtm.Size = New System.Drawing.Size(249, 34)
        Me.datadsthtm.TabIndex = 197
        '
        'mltid
        '
        Me.mltid.Location = New System.Drawing.Point(305, 396)
        Me.mltid.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.mltid.Multiline = True
        Me.mltid.Name = "mltid"
        Me.mltid.Size = New System.Drawing.Size(249, 34)
        Me.mltid.TabIndex = 195
        '
        'printTxt
        '
        Me.printTxt.Location = New System.Drawing.Point(305, 260)
        Me.printTxt.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.printTxt.Multiline = True
        Me.printTxt.Name = "printTxt"
        Me.printTxt.Size = New System.Drawing.Size(249, 34)
        Me.printTxt.TabIndex = 193
        '
        'writeMatrix2Html
        '
        Me.writeMatrix2Html.Location = New System.Drawing.Point(305, 306)
        Me.writeMatrix2Html.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.writeMatrix2Html.Multiline = True
        Me.writeMatrix2Html.Name = "writeMatrix2Html"
        Me.writeMatrix2Html.Size = New System.Drawing.Size(252, 34)
        Me.writeMatrix2Html.TabIndex = 180
        '
        'cmb2catgvar
        '
        Me.cmb2catgvar.Location = New System.Drawing.Point(659, 166)
        Me.cmb2catgvar.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cmb2catgvar.Multiline = True
        Me.cmb2catgvar.Name = "cmb2catgvar"
        Me.cmb2catgvar.Size = New System.Drawing.Size(249, 34)
        Me.cmb2catgvar.TabIndex = 236
        '
        'countRepeats
        '
        Me.countRepeats.Location = New System.Drawing.Point(659, 212)
        Me.countRepeats.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.countRepeats.Multiline = True
        Me.countRepeats.Name = "countRepeats"
        Me.countRepeats.Size = New System.Drawing.Size(249, 34)
        Me.countRepeats.TabIndex = 238
        '
        'matchStr
        '
        Me.matchStr.Location = New System.Drawing.Point(659, 258)
        Me.matchStr.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.matchStr.Multiline = True
        Me.matchStr.Name = "matchStr"
        Me.matchStr.Size = New System.Drawing.Size(249, 34)
        Me.matchStr.TabIndex = 239
        '
        'bcTransform
        '
        Me.bcTransform.Location = New System.Drawing.Point(659, 303)
        Me.bcTransform.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.bcTransform.Multiline = True
        Me.bcTransform.Name = "bcTransform"
        Me.bcTransform.Size = New System.Drawing.Size(249, 34)
        Me.bcTransform.TabIndex = 240
        '
        'projMENU
        '
        Me.projMENU.Location = New System.Drawing.Point(659, 396)
        Me.projMENU.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.projMENU.MinimumSize = New System.Drawing.Size(25, 24)
        Me.projMENU.Name = "projMENU"
        Me.projMENU.Size = New System.Drawing.Size(249, 48)
        Me.projMENU.TabIndex = 241
        Me.projMENU.Visible = False
        '
        'projHTML
        '
        Me.projHTML.Location = New System.Drawing.Point(661, 464)
        Me.projHTML.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.projHTML.MinimumSize = New System.Drawing.Size(25, 24)
        Me.projHTML.Name = "projHTML"
        Me.projHTML.Size = New System.Drawing.Size(249, 48)
        Me.projHTML.TabIndex = 242
        Me.projHTML.Visible = False
        '
        'createDST
        '
        Me.createDST.Location = New System.Drawing.Point(44, 32)
        Me.createDST.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.createDST.Multiline = True
        Me.createDST.Name = "createDST"
        Me.createDST.Size = New System.Drawing.Size(249, 34)
        Me.createDST.TabIndex = 243
        '
        'readEPD
        '
        Me.readEPD.Location = New System.Drawing.Point(304, 32)
        Me.readEPD.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.readEPD.Multiline = True
        Me.readEPD.Name = "readEPD"
        Me.readEPD.Size = New System.Drawing.Size(249, 34)
        Me.readEPD.TabIndex = 244
        '
        'strMultiReplace
        '
        Me.strMultiReplace.Location = New System.Drawing.Point(45, 464)
        Me.strMultiReplace.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.strMultiReplace.Multiline = True
        Me.strMultiReplace.Name = "strMultiReplace"
        Me.strMultiReplace.Size = New System.Drawing.Size(249, 34)
        Me.strMultiReplace.TabIndex = 245
        '
        'allOthers
        '
        Me.allOthers.Location = New System.Drawing.Point(308, 464)
        Me.allOthers.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.allOthers.Multiline = True
        Me.allOthers.Name = "allOthers"
        Me.allOthers.Size = New System.Drawing.Size(249, 34)
        Me.allOthers.TabIndex = 246
        '
        'htmldatabook
        '
        Me.htmldatabook.Location = New System.Drawing.Point(659, 351)
        Me.htmldatabook.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.htmldatabook.Multiline = True
        Me.htmldatabook.Name = "htmldatabook"
        Me.htmldatabook.Size = New System.Drawing.Size(249, 34)
        Me.htmldatabook.TabIndex = 247
        '
        'date2ymdhns
        '
        Me.date2ymdhns.Location = New System.Drawing.Point(45, 512)
        Me.date2ymdhns.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.date2ymdhns.Multiline = True
        Me.date2ymdhns.Name = "date2ymdhns"
        Me.date2ymdhns.Size = New System.Drawing.Size(249, 34)
        Me.date2ymdhns.TabIndex = 248
        '
        'countTotal
        '
        Me.countTotal.Location = New System.Drawing.Point(308, 512)
        Me.countTotal.Margin = New System.Windows.Forms.Padding(6)
        Me.countTotal.Multiline = True
        Me.countTotal.Name = "countTotal"
        Me.countTotal.Size = New System.Drawing.Size(249, 34)
        Me.countTotal.TabIndex = 249
        '
        'all_Rfunction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(997, 633)
        Me.Controls.Add(Me.countTotal)
        Me.Controls.Add(Me.date2ymdhns)
        Me.Controls.Add(Me.htmldatabook)
        Me.Controls.Add(Me.allOthers)
        Me.Controls.Add(Me.strMultiReplace)
        Me.Controls.Add(Me.readEPD)
        Me.Controls.Add(Me.createDST)
        Me.Controls.Add(Me.projHTML)
        Me.Controls.Add(Me.projMENU)
        Me.Controls.Add(Me.bcTransform)
        Me.Controls.Add(Me.matchStr)
        Me.Controls.Add(Me.countRepeats)
        Me.Controls.Add(Me.cmb2catgvar)
        Me.Controls.Add(Me.zscorevname)
        Me.Controls.Add(Me.datadsthtm)
        Me.Controls.Add(Me.mltid)
        Me.Controls.Add(Me.printTxt)
        Me.Controls.Add(Me.writeMatrix2Html)
        Me.Controls.Add(Me.datadst)
        Me.Controls.Add(Me.stat)
        Me.Controls.Add(Me.glmpred)
        Me.Controls.Add(Me.gampred)
        Me.Controls.Add(Me.recodevar)
        Me.Controls.Add(Me.zscorevar1)
        Me.Controls.Add(Me.zscorebygroup1)
        Me.Controls.Add(Me.zscorevar)
        Me.Controls.Add(Me.zscorebygroup)
        Me.Controls.Add(Me.groupvarbypctl)
        Me.Controls.Add(Me.groupvar)
        Me.Controls.Add(Me.rankbygroup)
        Me.Controls.Add(Me.rankvar)
        Me.Controls.Add(Me.lblauthorize)
        Me.Controls.Add(Me.wbChksession)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "all_Rfunction"
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents wbChksession As System.Windows.Forms.WebBrowser
    Friend WithEvents lblauthorize As System.Windows.Forms.Label
    Friend WithEvents stat As System.Windows.Forms.TextBox
    Friend WithEvents glmpred As System.Windows.Forms.TextBox
    Friend WithEvents gampred As System.Windows.Forms.TextBox
    Friend WithEvents recodevar As System.Windows.Forms.TextBox
    Friend WithEvents zscorevar1 As System.Windows.Forms.TextBox
    Friend WithEvents zscorebygroup1 As System.Windows.Forms.TextBox
    Friend WithEvents zscorevar As System.Windows.Forms.TextBox
    Friend WithEvents zscorebygroup As System.Windows.Forms.TextBox
    Friend WithEvents groupvarbypctl As System.Windows.Forms.TextBox
    Friend WithEvents groupvar As System.Windows.Forms.TextBox
    Friend WithEvents rankbygroup As System.Windows.Forms.TextBox
    Friend WithEvents rankvar As System.Windows.Forms.TextBox
    Friend WithEvents datadst As System.Windows.Forms.TextBox
    Friend WithEvents zscorevname As System.Windows.Forms.TextBox
    Friend WithEvents datadsthtm As System.Windows.Forms.TextBox
    Friend WithEvents mltid As System.Windows.Forms.TextBox
    Friend WithEvents printTxt As System.Windows.Forms.TextBox
    Friend WithEvents writeMatrix2Html As System.Windows.Forms.TextBox
    Friend WithEvents cmb2catgvar As System.Windows.Forms.TextBox
    Friend WithEvents countRepeats As System.Windows.Forms.TextBox
    Friend WithEvents matchStr As System.Windows.Forms.TextBox
    Friend WithEvents bcTransform As System.Windows.Forms.TextBox
    Friend WithEvents projMENU As System.Windows.Forms.WebBrowser
    Friend WithEvents projHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents createDST As System.Windows.Forms.TextBox
    Friend WithEvents readEPD As System.Windows.Forms.TextBox
    Friend WithEvents strMultiReplace As System.Windows.Forms.TextBox
    Friend WithEvents allOthers As System.Windows.Forms.TextBox
    Friend WithEvents htmldatabook As System.Windows.Forms.TextBox
    Friend WithEvents date2ymdhns As System.Windows.Forms.TextBox
    Friend WithEvents countTotal As System.Windows.Forms.TextBox
End Class
