''' <summary>
''' Shows a value distribution for each variable as a grouped list. Every variable gets a light-blue
''' header row whose hidden first column holds its index followed by "-", and then body rows whose
''' hidden column holds the bare index and whose visible column holds value labels, frequency text
''' or wrapped recode text. Indices up to a0.nv take labels from a0.vt between a0.bgn and a0.edn;
''' higher indices read the null-separated fields of a0.vtxt, using fields 0 and 4 for the header
''' and field 3 for the body. showAllVarDist rebuilds everything in MainFrame.varvw order, and the
''' other methods locate a group by its "index-" header and treat the following rows with the same
''' bare index as its body. Double-click collapses or expands a group, right-click on a derived
''' variable's header offers a refresh, and a column click rebuilds the list.
''' </summary>
Public Class viewdatadist
    Inherits System.Windows.Forms.ListView
    Public Sub New()
        MyBase.New()
        Me.View = System.Windows.Forms.View.Details
        Me.FullRowSelect = True
        Me.GridLines = False
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MultiSelect = True
        Me.HoverSelection = True 'select when hover 

        'allow draging
        Me.AllowDrop = True
        ' insert a column for full label
        Dim wc As Integer = MainFrame.SplitContainer1.Panel2.Width
        ' The "#" column has width 0, so it stays hidden, yet all group logic reads it through
        ' SubItems(0); the label column takes the panel width once, at construction.
        With MyBase.Columns
            .Add("#", 0, HorizontalAlignment.Right)
            .Add("数据分布 (刷新)", wc, HorizontalAlignment.Left)
        End With

        '   set font
        Me.Font = New System.Drawing.Font("Courier New", 9.75, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    End Sub
    Public Sub insertVarDist(ByVal varItemIdx As Integer)
        Dim varid As String
        Dim varidx As Integer
        Dim lvi As ListViewItem
        Dim cod As String()
        Dim k As Integer
        Dim vti As Integer

        ' get variable ID for the column
        varid = Me.Items(varItemIdx).SubItems(0).Text.Trim
        ' The row at varItemIdx must be a header: stripping the trailing "-" turns "12-" into 12.
        varidx = CInt(Mid(varid, 1, Len(varid) - 1))

        lvi = New ListViewItem
        ' A blank spacer row goes directly under the header, and every later row is placed below
        ' it.
        lvi = New ListViewItem(varidx.ToString.Trim)
        lvi.SubItems.Add(" ")
        Me.Items.Insert(varItemIdx + 1, lvi)

        If varidx <= a0.nv Then
            vti = a0.edn(varidx)
            ' Walks backwards and inserts each label at the same position, so earlier labels push
            ' later ones down and the result is ascending; with bgn=3 and edn=6 it inserts vt(6),
            ' vt(5), vt(4) and shows vt(4), vt(5), vt(6). vt(bgn) is the header text, so it is
            ' excluded.
            For k = vti To a0.bgn(varidx) + 1 Step -1
                lvi = New ListViewItem(varidx.ToString.Trim)
                lvi.SubItems.Add(a0.vt(k))
                Me.Items.Insert(varItemIdx + 2, lvi)
            Next
        Else
            If a0.vtxt(varidx) > "" Then
                ' the frequencies from FREQUENCY METADATA
                k = varItemIdx + 1
                ' Field 3 holds ";"-separated frequency entries; k advances with each insert, so
                ' the entries keep their order.
                cod = Split(Split(a0.vtxt(varidx), vbNullChar)(3), ";")
                For vti = 0 To UBound(cod)
                    lvi = New ListViewItem(varidx.ToString.Trim)
                    lvi.SubItems.Add(cod(vti))
                    k += 1
                    Me.Items.Insert(k, lvi)
                Next
                ' the <EOL> label
                lvi = New ListViewItem(varidx.ToString.Trim)
                ' A blank row separates the frequency rows from any dictionary labels that follow.
                lvi.SubItems.Add(" ")
                k += 1
                Me.Items.Insert(k, lvi)

                ' A bgn of 0 means the variable has no labels in a0.vt.
                If a0.bgn(varidx) > 0 Then
                    ' the new labels added from the Dictionary
                    For vti = a0.bgn(varidx) + 1 To a0.edn(varidx)
                        lvi = New ListViewItem(varidx.ToString.Trim)
                        lvi.SubItems.Add(a0.vt(vti))
                        k += 1
                        Me.Items.Insert(k, lvi)
                    Next
                Else
                    ' no new labels for this variable
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Because lvi is ByRef, the caller's variable refers to the last row added once this returns.
    ''' </summary>
    Public Sub addNewVarRCode(ByRef lvi As ListViewItem, ByVal ss As String, ByVal v As Integer)
        Dim maxLen As Integer = 70
        Dim lis As String()
        Dim nw As String
        Dim k As Integer
        ' divide the string into many small ones less than 70 characters
        If Len(ss) < maxLen Then
            lvi = New ListViewItem(v.ToString.Trim)
            lvi.SubItems.Add("  " & ss)            '   new var label
            Me.Items.Add(lvi)
        Else
            ' Appending a backtick after each ; , + - * / and splitting on backticks breaks the
            ' text just after every operator and keeps the operator, e.g. "a+b*c" gives "a+",
            ' "b*", "c".
            lis = Split(ss.Replace(";", ";`").Replace(",", ",`").Replace("+", "+`").Replace("-", "-`").Replace("*", "*`").Replace("/", "/`"), "`", -1)
            nw = ""
            For k = 0 To UBound(lis)
                nw += lis(k)
                ' A row is emitted as soon as the accumulated text passes 70 characters or the
                ' last piece is reached, so a row can overrun by one piece: 65 accumulated
                ' characters plus a 10-character piece give a 75-character row.
                If (Len(nw) > maxLen) Or (k = UBound(lis)) Then
                    lvi = New ListViewItem(v.ToString.Trim)
                    lvi.SubItems.Add("  " & nw)            '   new var label
                    Me.Items.Add(lvi)
                    nw = ""
                End If
            Next k
        End If

    End Sub
    Public Sub showAllVarDist()

        Dim lvi As ListViewItem
        Dim cod As String()
        Dim vti As Integer
        Dim varid As String
        Dim k As Integer
        Dim n As Integer

        ' The list is rebuilt from scratch, with blocks appended in the row order of
        ' MainFrame.varvw.
        Me.Items.Clear()
        lvi = New ListViewItem()
        For k = 1 To MainFrame.varvw.Items.Count
            ' varvw keeps the variable index in its second column, and blank rows there are
            ' skipped.
            varid = MainFrame.varvw.Items.Item(k - 1).SubItems(1).Text.Trim
            If varid > "" Then
                vti = CInt(varid)
                ' Derived variables whose vtxt is empty produce no rows at all.
                If vti > a0.nv Then
                    If a0.vtxt(vti) > "" Then
                        ' variable label
                        cod = Split(a0.vtxt(vti), vbNullChar)
                        lvi = New ListViewItem(vti.ToString.Trim & "-")
                        ' Here fields 0 and 4 are joined by a fixed four spaces, whereas
                        ' addNewVarDist pads field 0 to column 20.
                        lvi.SubItems.Add(cod(0) & "    " & cod(4))
                        Me.Items.Add(lvi)
                        lvi.BackColor = System.Drawing.Color.LightBlue
                        ' new var label
                        lvi = New ListViewItem(vti.ToString.Trim)
                        lvi.SubItems.Add(" ")
                        Me.Items.Add(lvi)
                        ' The recode text from field 3 is wrapped into rows under the blank row.
                        addNewVarRCode(lvi, cod(3), vti)
                        ' EOL
                        lvi = New ListViewItem(vti.ToString.Trim)
                        lvi.SubItems.Add(" ")
                        Me.Items.Add(lvi)
                        If (a0.bgn(vti) > 0) Then
                            For n = a0.bgn(vti) + 1 To a0.edn(vti)
                                lvi = New ListViewItem(vti.ToString.Trim)
                                lvi.SubItems.Add(a0.vt(n))
                                Me.Items.Add(lvi)
                            Next
                        End If
                    End If
                Else
                    ' For an original variable, the header shows vt(bgn) and the body shows
                    ' vt(bgn+1) through vt(edn).
                    lvi = New ListViewItem(vti.ToString.Trim & "-")
                    lvi.SubItems.Add(a0.vt(a0.bgn(vti)))
                    Me.Items.Add(lvi)
                    lvi.BackColor = System.Drawing.Color.LightBlue
                    lvi = New ListViewItem(vti.ToString.Trim)
                    lvi.SubItems.Add(" ")
                    Me.Items.Add(lvi)
                    For n = a0.bgn(vti) + 1 To a0.edn(vti)
                        lvi = New ListViewItem(vti.ToString.Trim)
                        lvi.SubItems.Add(a0.vt(n))
                        Me.Items.Add(lvi)
                    Next n
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Produces the same layout as the original-variable branch of showAllVarDist, appended at the
    ''' end of the list.
    ''' </summary>
    Public Sub addOrgVarDist(ByVal v As Integer)
        Dim lvi As ListViewItem
        Dim k As Integer
        '   variable label
        lvi = New ListViewItem(v.ToString.Trim & "-")
        lvi.SubItems.Add(a0.vt(a0.bgn(v)))
        Me.Items.Add(lvi)
        lvi.BackColor = System.Drawing.Color.LightBlue
        '   new var label
        lvi = New ListViewItem(v.ToString.Trim)
        lvi.SubItems.Add(" ")
        Me.Items.Add(lvi)

        '   existed value labels
        For k = a0.bgn(v) + 1 To a0.edn(v)
            lvi = New ListViewItem(v.ToString.Trim)
            lvi.SubItems.Add(a0.vt(k))
            Me.Items.Add(lvi)
        Next k


    End Sub
    Public Sub addNewVarDist(ByVal v As Integer)
        Dim lvi As ListViewItem
        Dim k As Integer
        Dim cod As String()
        Dim vid As String
        '   variable label
        If a0.vtxt(v).Trim <> "" Then
            vid = v.ToString.Trim
            cod = Split(a0.vtxt(v), vbNullChar)
            lvi = New ListViewItem(vid & "-")
            ' Pads field 0 toward column 20 with at least four spaces: a 6-character name gets 14
            ' spaces and an 18-character name gets 4.
            lvi.SubItems.Add(cod(0) & Space(Math.Max(20 - Len(cod(0)), 4)) & cod(4))
            Me.Items.Add(lvi)
            lvi.BackColor = System.Drawing.Color.LightBlue
            '   new var label
            lvi = New ListViewItem(vid)
            lvi.SubItems.Add(" ")
            Me.Items.Add(lvi)
            addNewVarRCode(lvi, cod(3), vid)

            ' EOL
            lvi = New ListViewItem(vid)
            lvi.SubItems.Add(" ")
            Me.Items.Add(lvi)

            If (a0.bgn(v) > 0) Then
                For k = a0.bgn(v) + 1 To a0.edn(v)
                    lvi = New ListViewItem(v.ToString.Trim)
                    lvi.SubItems.Add(a0.vt(k))
                    Me.Items.Add(lvi)
                Next
            End If
        End If
    End Sub
    Public Sub showSltVarDist(ByVal varid As String)
        Dim varItem As ListViewItem
        Dim k As Integer

        ' Searching for "id-" hits only header rows, because FindItemWithText matches the item
        ' text by prefix and body rows hold the bare index; "1-" matches neither "12-" nor "1".
        varItem = Me.FindItemWithText(varid & "-", False, 0)

        If varItem IsNot Nothing Then

            ' make the searched row of values be shown on the top 
            k = varItem.Index
            Me.TopItem = Me.Items(k)

            ' set the previous selected row to the oldBackColor
            For Each oldItem As ListViewItem In Me.Items
                ' Keeps at most one pink header, returning the previously selected one to the
                ' normal header colour.
                If oldItem.BackColor = System.Drawing.Color.LightPink Then oldItem.BackColor = System.Drawing.Color.LightBlue
            Next

            ' highlight the first row of variable specified
            Me.Items.Item(k).BackColor = System.Drawing.Color.LightPink

        End If
    End Sub
    Public Sub dropSltVarDist(ByVal varid As String)
        Dim cv As String
        Dim varItemIdx As Integer
        Dim cdex As Integer
        Dim k As Integer

        ' Requires the header to exist.
        varItemIdx = Me.FindItemWithText(varid & "-", False, 0).Index
        ' delete all items for this variable
        cv = varid
        cdex = 0
        ' Counts the header plus its body rows. With the header at 5, rows 6–7 holding "3" and row
        ' 8 holding "4-", the loop ends with cdex=3; at the end of the list it stops with cdex
        ' covering every remaining row.
        While cv = varid
            cdex += 1
            If (varItemIdx + cdex) >= Me.Items.Count Then Exit While
            cv = Me.Items.Item(varItemIdx + cdex).SubItems(0).Text.Trim
        End While

        ' delete the selected items 
        For k = 1 To cdex
            ' Removing at the same index cdex times works because each removal shifts the next row
            ' up into that slot.
            Me.Items.RemoveAt(varItemIdx)
        Next k

    End Sub

    Public Sub moveItems(ByVal varid As String, ByVal toid As String)
        Dim cv As String
        Dim varItemIdx1 As Integer
        Dim k As Integer
        Dim cdex As Integer
        Dim lvi() As System.Windows.Forms.ListViewItem

        ' find out the range of the selected items and 
        ' copy them to a temp buffer 
        varItemIdx1 = Me.FindItemWithText(varid & "-", False, 0).Index
        cv = varid
        cdex = 0
        While cv = varid
            cdex += 1
            If (varItemIdx1 + cdex) >= Me.Items.Count Then Exit While
            cv = Me.Items.Item(varItemIdx1 + cdex).SubItems(0).Text.Trim
        End While

        ' The buffer is used from index 1 to cdex; slot 0 stays empty.
        ReDim lvi(cdex)
        ' delete the selected items 
        For k = 1 To cdex
            lvi(k) = Me.Items.Item(varItemIdx1 + k - 1)
        Next k
        ' The rows must leave the list before they are reinserted, since a ListViewItem already in
        ' a ListView cannot be added again.
        For k = 1 To cdex
            Me.Items.RemoveAt(varItemIdx1)
        Next k

        Dim varItemIdx2 As Integer 'insertion position
        ' find the row number of the draging item
        ' then insert the new item to that row
        varItemIdx2 = Me.FindItemWithText(toid & "-", False, 0).Index
        cv = toid
        Dim ng As Integer = 0
        While cv = toid
            ng += 1
            If (varItemIdx2 + ng) >= Me.Items.Count Then Exit While
            cv = Me.Items.Item(varItemIdx2 + ng).SubItems(0).Text.Trim
        End While
        varItemIdx2 += ng


        If varItemIdx2 < Me.Items.Count Then
            ' last index, insert to the left one row position
            For k = cdex To 1 Step -1
                Me.Items.Insert(varItemIdx2, lvi(k))
            Next k
        Else
            ' When the target block ends the list, the moved rows are appended instead.
            For k = 1 To cdex
                Me.Items.Add(lvi(k))
            Next k
        End If

    End Sub

    Private Sub dst_mouseDclick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

        Dim lvi As ListViewItem
        lvi = Me.GetItemAt(e.X, e.Y)

        Dim vd As String
        vd = lvi.SubItems(0).Text.Trim
        ' Only header rows react to a double-click.
        If Mid(vd, Len(vd)) = "-" Then
            ' variable title, shrink or expand
            Dim fg As Boolean = True
            Dim nxt As String = ""
            Dim nxtid As Integer = lvi.Index + 1

            ' If the next row is missing or is another header, the group is collapsed and will be
            ' expanded; otherwise its body is removed.
            If nxtid >= Me.Items.Count Then
                fg = False
            Else
                nxt = Me.Items(nxtid).SubItems(0).Text.Trim
                If Mid(nxt, Len(nxt)) = "-" Then fg = False
            End If

            If fg Then
                ' Body rows are deleted until the next header or the end of the list is reached.
                While Mid(nxt, Len(nxt)) <> "-"
                    Me.Items.RemoveAt(nxtid)
                    If nxtid >= Me.Items.Count Then Exit While
                    nxt = Me.Items(nxtid).SubItems(0).Text.Trim
                End While
            Else
                insertVarDist(lvi.Index)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Created on the first right-click of a derived header and reused afterwards.
    ''' </summary>
    Private cmsRefresh As ContextMenuStrip

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The menu is not held in a components container, so it is disposed here.
        If disposing AndAlso cmsRefresh IsNot Nothing Then cmsRefresh.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Recomputes the derived distributions, rebuilds the list and re-highlights the variable
    ''' stored in a0.vidx.
    ''' </summary>
    Private Sub refreshVasDist()
        a0.GetNewVarDist()
        Me.showAllVarDist()
        If a0.vidx > a0.nv Then
            Me.showSltVarDist(a0.vidx)
        End If
    End Sub

    Private Sub lstvar_mouseRclick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' I found an example at http://www.codeproject.com/KB/cpp/ListView_Popup_Menu.aspx
        Dim cms As ContextMenuStrip
        Dim varid As String
        If (e.Button = Windows.Forms.MouseButtons.Right) AndAlso Me.SelectedItems.Count() = 1 Then
            varid = Me.SelectedItems(0).SubItems(0).Text.ToString().Trim   '   get variable id
            If Mid(varid, Len(varid)) = "-" Then
                ' The chosen index is kept in a0.vidx so that refreshVasDist knows which variable
                ' to highlight again.
                a0.vidx = CInt(Mid(varid, 1, Len(varid) - 1))
                If a0.vidx > a0.nv Then
                    If cmsRefresh Is Nothing Then
                        cmsRefresh = New System.Windows.Forms.ContextMenuStrip
                        With cmsRefresh.Items
                            .Add("刷新", Nothing, AddressOf refreshVasDist)
                        End With
                    End If
                    cms = cmsRefresh
                    ' Shown at the cursor's screen position.
                    cms.Show(Cursor.Position, ToolStripDropDownDirection.Right)
                End If
            End If
        End If

    End Sub
    Private Sub lstvar_columnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ColumnClick
        ' Rebuilding restores every group to its full expanded form and drops the pink highlight.
        Me.showAllVarDist()
    End Sub

End Class
