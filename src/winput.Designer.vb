<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winput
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

    Friend WithEvents lblstop As System.Windows.Forms.Label
    Friend WithEvents cbxstop As System.Windows.Forms.ComboBox
    Friend WithEvents lblstart As System.Windows.Forms.Label
    Friend WithEvents cbxstart As System.Windows.Forms.ComboBox
    Friend WithEvents lbltimevar As System.Windows.Forms.Label
    Friend WithEvents cbxtimevar As System.Windows.Forms.ComboBox
    Friend WithEvents chkcox As System.Windows.Forms.CheckBox
    Friend WithEvents lbltable As System.Windows.Forms.Label
    Friend WithEvents btnaboutme As System.Windows.Forms.Button
    Friend WithEvents lblbyvar As System.Windows.Forms.Label
    Friend WithEvents cbxpar2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblpar2 As System.Windows.Forms.Label
    Friend WithEvents lstcovf As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblcovf As System.Windows.Forms.Label
    Friend WithEvents lstxvar As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstyvar As System.Windows.Forms.ListView
    Friend WithEvents varid As System.Windows.Forms.ColumnHeader
    Friend WithEvents varname As System.Windows.Forms.ColumnHeader
    Friend WithEvents Variable As System.Windows.Forms.ColumnHeader
    Friend WithEvents type As System.Windows.Forms.ColumnHeader
    Friend WithEvents dist As System.Windows.Forms.ColumnHeader
    Friend WithEvents Link As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblyvar As System.Windows.Forms.Label
    Friend WithEvents lblxvar As System.Windows.Forms.Label
    Friend WithEvents txttitle As System.Windows.Forms.TextBox
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents cbxpopslt As System.Windows.Forms.ComboBox
    Friend WithEvents lblpopslt As System.Windows.Forms.Label
    Friend WithEvents lblgee As System.Windows.Forms.Label
    Friend WithEvents cbxgeetype As System.Windows.Forms.ComboBox
    Friend WithEvents cbxgeesubj As System.Windows.Forms.ComboBox
    Friend WithEvents lblgeesubj As System.Windows.Forms.Label
    Friend WithEvents cbxdec As System.Windows.Forms.ComboBox
    Friend WithEvents lbldec As System.Windows.Forms.Label
    Friend WithEvents cbxbyvar As System.Windows.Forms.ComboBox
    Friend WithEvents cbxcolprn As System.Windows.Forms.ComboBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
    Friend WithEvents btnrun As System.Windows.Forms.Button
    Friend WithEvents lblcolprn As System.Windows.Forms.Label
    Friend WithEvents cbxpar1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblpar1 As System.Windows.Forms.Label
    Friend WithEvents chkpar1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbxcolvar As System.Windows.Forms.ComboBox
    Friend WithEvents lblcolvar As System.Windows.Forms.Label
    Friend WithEvents cbxpar3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblpar3 As System.Windows.Forms.Label
    Friend WithEvents lstsvar As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblsvar As System.Windows.Forms.Label
    Friend WithEvents lblnotes As System.Windows.Forms.Label
    Friend WithEvents chksvydesign As System.Windows.Forms.CheckBox
    Friend WithEvents lblped As System.Windows.Forms.Label
    Friend WithEvents txtped As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents lblgeetype As System.Windows.Forms.ComboBox
    Friend WithEvents optcbxlist As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblcbxlist As System.Windows.Forms.Label
    Friend WithEvents lblweight As System.Windows.Forms.Label
    Friend WithEvents cbxweight As System.Windows.Forms.ComboBox
    Friend WithEvents lblnote2 As System.Windows.Forms.Label

End Class
