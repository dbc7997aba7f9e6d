''' <summary>
''' A browser window that keeps an address box in step with the embedded browser, showing each
''' page's address with any query string cut off. The box is refreshed on load, after back and
''' forward, and when a document finishes loading. A right click on the box opens a one-item menu
''' that copies the box's text to the clipboard.
''' </summary>
Public Class webshow

    Private Sub webshow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MainFrame.Text

        Me.Width = 900
        Me.Height = CInt(Screen.PrimaryScreen.WorkingArea.Height * 0.8)
        ' Height is first 80% of the working area, then raised to 750 only when the screen can
        ' hold 750; a working height of 900 gives 720, then 750.
        If Me.Height < 750 And Screen.PrimaryScreen.WorkingArea.Height >= 750 Then
            Me.Height = 750
        End If
        If WebBrowser1.Url IsNot Nothing Then
            ' Split keeps the text before the first "?", and a URL without one is kept whole.
            txtAddress.Text = Split(WebBrowser1.Url.ToString(), "?")(0)
        End If
        ' The window's right and bottom edges sit at 80% of the working area, but it is never
        ' placed closer than 10 pixels to the top-left corner; a width of 1600 gives 1280 - 900 =
        ' 380.
        Dim local_x As Double = Math.Max(Screen.PrimaryScreen.WorkingArea.Width * 0.8 - Me.Width, 10)
        Dim local_y As Double = Math.Max(Screen.PrimaryScreen.WorkingArea.Height * 0.8 - Me.Height, 10)
        Me.SetDesktopLocation(CInt(local_x), CInt(local_y))
    End Sub

    Private Sub menuBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuBack.Click
        WebBrowser1.GoBack()
        If WebBrowser1.Url IsNot Nothing Then
            txtAddress.Text = Split(WebBrowser1.Url.ToString(), "?")(0)
        End If
    End Sub

    Private Sub menuForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuForward.Click
        WebBrowser1.GoForward()
        If WebBrowser1.Url IsNot Nothing Then
            txtAddress.Text = Split(WebBrowser1.Url.ToString(), "?")(0)
        End If
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If WebBrowser1.Url IsNot Nothing Then
            txtAddress.Text = Split(WebBrowser1.Url.ToString(), "?")(0)
        End If
    End Sub

    Private lastAddrMenu As ContextMenuStrip

    Private Sub txtAddress_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Only the latest menu is kept, so each right click disposes the one before it.
            If lastAddrMenu IsNot Nothing Then lastAddrMenu.Dispose()
            Dim Mnel As New ContextMenuStrip
            lastAddrMenu = Mnel
            With Mnel.Items
                .Add("Copy", Nothing, Sub() copyaddr())
            End With
            Mnel.Show(Cursor.Position, ToolStripDropDownDirection.Right)
        End If
    End Sub
    Private Sub copyaddr()
        Clipboard.SetText(txtAddress.Text)
    End Sub
End Class
