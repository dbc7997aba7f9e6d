''' <summary>
''' A dialog for choosing between two rules for matching duplicate IDs across two files, each shown
''' with a worked example. Load builds both example texts and checks the first box, and the checkbox
''' handlers keep the boxes exclusive and swap the example shown.
''' </summary>
Public Class matchsetting

    Dim txt1 As String, txt2 As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub matchsetting_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Spaces align the columns only in a fixed-width font; txtdupid uses Courier New.
        Dim t1 As String = "Eg.  File I:  line   ID      File II:  line   ID" & vbNewLine
        t1 = t1 + "                1    ID01              11     ID01" & vbNewLine
        t1 = t1 + "                2    ID01              12     ID01" & vbNewLine
        t1 = t1 + "                                       13     ID01"

        txt1 = t1 + vbNewLine + "文件1的第一行与文件2的第11行匹配； 文件1的第2行与文件2的第12行匹配; 输出2行 ID01"

        txt2 = t1 + vbNewLine + "文件1的第一行与文件2的第11行匹配； 文件1的第2行再与文件2的第11行匹配; 输出2行 ID01"

        ' This must follow the assignments above, because it fires chkdup1_CheckedChanged, which
        ' copies txt1 into txtdupid.
        chkdup1.Checked = True
        chkdup2.Checked = False
    End Sub

    ''' <summary>
    ''' Checking either box clears the other, so at most one choice is set; unchecking does nothing.
    ''' </summary>
    Private Sub chkdup1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkdup1.CheckedChanged
        If chkdup1.Checked Then
            chkdup2.Checked = False
            txtdupid.Text = txt1
        End If
    End Sub

    Private Sub chkdup2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkdup2.CheckedChanged
        If chkdup2.Checked Then
            chkdup1.Checked = False
            txtdupid.Text = txt2
        End If

    End Sub

End Class
