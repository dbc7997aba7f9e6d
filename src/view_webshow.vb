' Displays graph images (GIF and PNG) in a WebBrowser control, either as a one-image page or as a
' generated thumbnail gallery, and lets the user step through and resize them. showPng and
' showOutputs fill the shared pngf list, with slot 0 the generated tmp.htm gallery and slots 1 to
' npngf the image paths, and set npngf and curidx. The back and forward buttons walk that list,
' and DocumentCompleted resyncs curidx when a thumbnail link is followed. The resize buttons
' rewrite the current document in place and read the present pixel size back out of the page
' through getCurHeight and getCurWidth, so repeated clicks compound.
Imports System.IO
Public Class view_webshow

#Region " The show Web Pages & Graphs  "
    ''' <summary>
    ''' Slot 0 is the gallery page and slots 1 upward hold image paths in gif-then-png order;
    ''' showOutputs stores paths only up to index 1000.
    ''' </summary>
    Dim pngf(3000) As String
    ''' <summary>
    ''' Number of images found by the last showOutputs; 0 makes the arrow buttons fall back to
    ''' browser history.
    ''' </summary>
    Dim npngf As Integer
    ''' <summary>
    ''' Index into pngf of the page being shown; 0 means the gallery, which the resize buttons treat
    ''' as the whole set.
    ''' </summary>
    Dim curidx As Integer
    ''' <summary>
    ''' Cleared by showPng and showOutputs; while False, DocumentCompleted tracks curidx and sets
    ''' the title.
    ''' </summary>
    Dim showhtm As Boolean

    Private Sub btnback_Click(sender As Object, e As EventArgs) Handles btnback.Click
        ' With no image list the browser's own history is used; otherwise the index steps toward
        ' slot 0, so going back from the first image lands on the gallery and stops there.
        If npngf < 1 Then
            WebBrowser1.GoBack()
        ElseIf curidx <> 0 Then
            curidx = curidx - 1
            WebBrowser1.Navigate(pngf(curidx))
        End If
    End Sub

    Private Sub btnforward_Click(sender As Object, e As EventArgs) Handles btnforward.Click
        If npngf < 1 Then
            WebBrowser1.GoForward()
        Else
            ' Past the last image the index wraps to 0, the gallery; with 3 images the cycle is 1,
            ' 2, 3, 0, 1.
            If curidx < npngf Then
                curidx = curidx + 1
            Else
                curidx = 0
            End If
            WebBrowser1.Navigate(pngf(curidx))
        End If
    End Sub

    Public Sub showPng(pngfname As String, Optional fpath As String = "", Optional fname As String = "")
        ' Kept so showOutputs still receives an empty path when none was given and derives the
        ' folder from the table name itself.
        Dim origfpath As String = fpath
        If fpath = "" Then
            If MainFrame.trvw.SelectedNode Is Nothing Then
                fpath = a0.wkpath
            Else
                ' A selected tree node names the table whose sub-folder of the work path holds its
                ' outputs; a caller-supplied fpath leaves fname as passed.
                fname = fname2name(MainFrame.trvw.SelectedNode.Text)
                fpath = a0.wkpath + "\" + fname
            End If
        End If
        showhtm = False
        btnback.Visible = True
        btnforward.Visible = True
        ' Without a selected table there is no image set, so a one-image page is written to
        ' tmp.htm and npngf and curidx keep their previous values.
        If MainFrame.trvw.SelectedNode Is Nothing Then
            Dim s As String = "<!DOCTYPE html><html><body>"
            s += vbNewLine + "<img src=""" & pngfname & """>"
            s += vbNewLine + "</body></html>"
            Dim fileWriter As StreamWriter = New StreamWriter(fpath + "\tmp.htm", False, System.Text.Encoding.GetEncoding(rencode))
            fileWriter.WriteLine(s)
            fileWriter.Close()
            WebBrowser1.Navigate(fpath + "\tmp.htm")
        Else
            showOutputs(fname, pngfname, origfpath)
        End If
    End Sub

    Public Sub showOutputs(ByVal tableName As String, ByVal pngfname As String, Optional fpath As String = "")
        If fpath = "" Then fpath = a0.wkpath + "\" + tableName

        showhtm = False
        btnback.Visible = True
        btnforward.Visible = True
        Dim s As String = "<!DOCTYPE html><html><body>"
        npngf = 0
        curidx = 0
        Dim finame As String
        ' GIFs are numbered before PNGs, so with t1a.gif and t1b.png a pngfname equal to the full
        ' t1b.png path, compared ignoring case, sets curidx to 2.
        For Each finame In System.IO.Directory.GetFiles(fpath, tableName & "*.gif")
            npngf = npngf + 1
            If npngf <= 1000 Then pngf(npngf) = finame
            If pngfname > "" Then
                If StrComp(pngfname, finame, CompareMethod.Text) = 0 Then curidx = npngf
            End If
            ' Thumbnails are sized by attributes rather than a style, so the size helpers find no
            ' "height:" or "width:" in this page and fall back to 180.
            s += vbNewLine + "<a href=""" & finame & """><img src=""" & finame & """ width=""180"" height=""180""></a>"
        Next finame
        For Each finame In System.IO.Directory.GetFiles(fpath, tableName & "*.png")
            npngf = npngf + 1
            If npngf <= 1000 Then pngf(npngf) = finame
            If pngfname > "" Then
                If StrComp(pngfname, finame, CompareMethod.Text) = 0 Then curidx = npngf
            End If
            s += vbNewLine + "<a href=""" & finame & """><img src=""" & finame & """ width=""180"" height=""180""></a>"
        Next finame
        s += vbNewLine + "</body></html>"
        If npngf > 0 Then
            Dim fileWriter As StreamWriter = New StreamWriter(fpath + "\tmp.htm", False, System.Text.Encoding.GetEncoding(rencode))
            fileWriter.WriteLine(s)
            fileWriter.Close()
            ' The gallery is loaded, then the selected image; with no match curidx stays 0 and
            ' both calls target the gallery.
            pngf(0) = fpath + "\tmp.htm"
            WebBrowser1.Navigate(pngf(0))
            WebBrowser1.Navigate(pngf(curidx))
        Else
            ' No matching image files means nothing to show, so the form closes.
            Me.Close()
        End If
    End Sub
    Private Sub view_webshow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = MainFrame.Text
        ' Places the top-left corner so the right and bottom edges sit near 80% of the working
        ' area, at least 10 pixels in; a 1920-wide area and an 800-wide form give x = 736.
        Dim w As Double = Math.Max(Screen.PrimaryScreen.WorkingArea.Width * 0.8 - Me.Width, 10)
        Dim h As Double = Math.Max(Screen.PrimaryScreen.WorkingArea.Height * 0.8 - Me.Height, 10)
        Me.SetDesktopLocation(CInt(w), CInt(h))
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If Not showhtm Then
            Dim url As String = WebBrowser1.Url.ToString
            ' Clicking a thumbnail link or moving with the buttons updates curidx here by matching
            ' the loaded local path against the list with slashes normalized and case ignored; an
            ' unlisted page leaves curidx unchanged.
            For i = 0 To npngf
                If StrComp(Replace(WebBrowser1.Url.LocalPath, "\", "/"), Replace(pngf(i), "\", "/"), CompareMethod.Text) = 0 Then
                    curidx = i : Exit For
                End If
            Next i
            Dim wksht As Object = fname2fname(url)
            ' The generated gallery gets a fixed title, help pages under a manuals folder another,
            ' and any other page the name fname2fname gives for its URL.
            If wksht = "tmp.htm" Then
                Text = "Graphs"
            ElseIf InStr(url, "/manuals/", CompareMethod.Text) > 0 Then
                Text = "EmpowerStats Help"
            Else
                Me.Text = wksht
            End If
        End If
    End Sub

    Public Sub showhtmfile(htmfname As String)
        ' Only navigates; the image list and curidx are left as they were.
        WebBrowser1.Navigate(htmfname)
    End Sub

    Private Sub btnLarge_Click(sender As Object, e As EventArgs) Handles btnLarge.Click
        Dim str As String
        ' With one image shown it is redrawn at 110% of its current size; on the gallery every
        ' listed image is redrawn at 110% of the first size found, and the rewritten page is what
        ' the next click reads back.
        If curidx > 0 Then
            str = "<!DOCTYPE html><html><body>" + _
                  "<a href=""" & pngf(curidx) & """>" + _
                  "<img src=""" & pngf(curidx) + """ style=""height: " & getCurHeight(0) * 1.1 & "px; width: " & getCurWidth(0) * 1.1 & "px""></a>" + _
                  "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        ElseIf npngf > 0 Then
            Dim pth As Object = fname2path(pngf(0))
            Dim ht As Object = getCurHeight(0) * 1.1
            Dim wd As Object = getCurWidth(0) * 1.1
            str = "<!DOCTYPE html><html><body>"
            For i = 1 To npngf
                str += vbNewLine + "<a href=""" & pngf(i) & """>" + _
                       "<img src=""" & pngf(i) + """ style=""height: " & ht & "px; width: " & wd & "px""></a>"
            Next i
            str += vbNewLine + "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        End If
    End Sub

    Private Sub btnSmall_Click(sender As Object, e As EventArgs) Handles btnSmall.Click
        Dim str As String
        ' Same as btnLarge at 90%; once the page carries a style size each click reads it back, so
        ' 400 pixels becomes 360, then 324.
        If curidx > 0 Then
            str = "<!DOCTYPE html><html><body>" + _
                  "<a href=""" & pngf(curidx) & """>" + _
                  "<img src=""" & pngf(curidx) + """ style=""height: " & getCurHeight(0) * 0.9 & "px; width: " & getCurWidth(0) * 0.9 & "px""></a>" + _
                  "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        ElseIf npngf > 0 Then
            Dim pth As Object = fname2path(pngf(0))
            Dim ht As Object = getCurHeight(0) * 0.9
            Dim wd As Object = getCurWidth(0) * 0.9
            str = "<!DOCTYPE html><html><body>"
            For i = 1 To npngf
                str += vbNewLine + "<a href=""" & pngf(i) & """>" + _
                      "<img src=""" & pngf(i) + """ style=""height: " & ht & "px; width: " & wd & "px""></a>"
            Next i
            str += vbNewLine + "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        End If
    End Sub
    Private Function getCurHeight(Optional curht As Integer = 0)
        ' Starts from the image's own pixel height when one image is current, else the 180-pixel
        ' thumbnail size, then prefers the first "height: Npx" in the page, skipping the 8
        ' characters of "height: ". A page holding "height: 217.8px" yields the string "217.8",
        ' which conversion to Integer rounds to 218.
        If curht = 0 And curidx > 0 Then
            Using bmp As Bitmap = New Bitmap(pngf(curidx))
                curht = bmp.Height
            End Using
        Else
            curht = 180
        End If
        Dim html As String = WebBrowser1.DocumentText.ToString
        Dim idx As Integer = InStr(html, "height:", CompareMethod.Text)
        If idx > 0 Then
            Dim idx2 As Integer = InStr(idx, html, "px", CompareMethod.Text)
            curht = Mid(html, idx + 8, idx2 - idx - 8)
        End If
        Return curht
    End Function
    Private Function getCurWidth(Optional curwd As Integer = 0)
        ' Same scheme as getCurHeight for width, skipping the 7 characters of "width: "; since
        ' only the first match is read, all gallery images share one size.
        If curwd = 0 And curidx > 0 Then
            Using bmp As Bitmap = New Bitmap(pngf(curidx))
                curwd = bmp.Width
            End Using
        Else
            curwd = 180
        End If
        Dim html As String = WebBrowser1.DocumentText.ToString
        Dim idx As Integer = InStr(html, "width:", CompareMethod.Text)
        If idx > 0 Then
            Dim idx2 As Integer = InStr(idx, html, "px", CompareMethod.Text)
            curwd = Mid(html, idx + 7, idx2 - idx - 7)
        End If
        Return curwd
    End Function
    Private Sub btnWide_Click(sender As Object, e As EventArgs) Handles btnWide.Click
        Dim str As String
        If curidx > 0 Then
            ' Only the width grows, so each click stretches the image sideways while the height
            ' read back stays fixed.
            Dim wd As Object = getCurWidth(0) * 1.1
            Dim ht As Object = getCurHeight(0)
            str = "<!DOCTYPE html><html><body>" + _
                  "<a href=""" & pngf(curidx) & """>" + _
                  "<img src=""" & pngf(curidx) & """ style=""height: " & ht & "px; width: " & wd & "px""></a>" + _
                  "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        ElseIf npngf > 0 Then
            Dim pth As Object = fname2path(pngf(0))
            Dim ht As Object = getCurHeight(0)
            Dim wd As Object = getCurWidth(0) * 1.1
            str = "<!DOCTYPE html><html><body>"
            For i = 1 To npngf
                str += vbNewLine + "<a href=""" & pngf(i) & """>" + _
                       "<img src=""" & pngf(i) + """ style=""height: " & ht & "px; width: " & wd & "px""></a>"
            Next i
            str += vbNewLine + "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        End If
    End Sub

    Private Sub btnNarrow_Click(sender As Object, e As EventArgs) Handles btnNarrow.Click
        Dim str As String
        If curidx > 0 Then
            ' Mirror of btnWide at 90% width; repeated clicks compound, 200 then 180 then 162
            ' pixels.
            Dim wd As Object = getCurWidth(0) * 0.9
            Dim ht As Object = getCurHeight(0)
            str = "<!DOCTYPE html><html><body>" + _
                  "<a href=""" & pngf(curidx) & """>" + _
                  "<img src=""" & pngf(curidx) & """ style=""height: " & ht & "px; width: " & wd & "px""></a>" + _
                  "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        ElseIf npngf > 0 Then
            Dim pth As Object = fname2path(pngf(0))
            Dim ht As Object = getCurHeight(0)
            Dim wd As Object = getCurWidth(0) * 0.9
            str = "<!DOCTYPE html><html><body>"
            For i = 1 To npngf
                str += vbNewLine + "<a href=""" & pngf(i) & """>" + _
                       "<img src=""" & pngf(i) + """ style=""height: " & ht & "px; width: " & wd & "px""></a>"
            Next i
            str += vbNewLine + "</body></html>"
            WebBrowser1.Document.OpenNew(True)
            WebBrowser1.Document.Write(str)
        End If
    End Sub
#End Region 'The Output Web Page and WebBrowser1

End Class
