' Handles drag-and-drop and focus events for the form's variable fields, plus its save and refresh
' toolbar buttons. A drop reads the MainFrame.varvw row indexed by MainFrame.dragVarToTable,
' taking the name, label and type from sub-items 2, 3 and 4. It then writes the name, with the
' label appended when it adds something, into the target combo box. Drop and focus handlers share
' one visual cue: unboldlabel is called and then the field's own label is set bold, while
' MainFrame.curLstObj records the field or, for some fields, its label. Text changes in the GEE
' subject field also reset the GEE type field and call chkgeesubj.
Partial Public Class winput
    Inherits System.Windows.Forms.Form

#Region "dragAndDropEvents"

    Private Sub lstcovf_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstcovf.DragDrop
        If lstcovf.Visible Then
            ' curLstObj is set before dragDropTableListView runs, not after.
            MainFrame.curLstObj = lstcovf
            ' The drop point arrives in screen coordinates, so it is converted to client
            ' coordinates for GetItemAt to find the row under the pointer. When no row is there,
            ' GetItemAt yields Nothing, and that is what dragDropTableListView receives.
            dragDropTableListView(lstcovf, lstcovf.GetItemAt(lstcovf.PointToClient(New Point(e.X, e.Y)).X, lstcovf.PointToClient(New Point(e.X, e.Y)).Y))
            ' The label is only re-bolded when it is not bold already, so repeated drops onto the
            ' same list skip unboldlabel.
            If Not lblcovf.Font.Bold Then
                unboldlabel()
                lblcovf.Font = New Font(lblcovf.Font, FontStyle.Bold)
            End If
        End If
    End Sub

    Private Sub lstcovf_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstcovf.GotFocus
        ' Focus gives the same emphasis as a drop, but bolds without first checking the font.
        If lstcovf.Visible Then
            unboldlabel()
            lblcovf.Font = New Font(lblcovf.Font, FontStyle.Bold)
            MainFrame.curLstObj = lstcovf
        End If
    End Sub

    Private Sub cbxcolvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxcolvar.DragEnter
        ' Unlike the other combo boxes here, this one accepts a drag whether or not it is visible,
        ' and its DragDrop handler has no Visible check either.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxcolvar_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxcolvar.DragDrop
        ' dragVarToTable is used as a row index into MainFrame.varvw; a negative value makes the
        ' drop do nothing.
        If MainFrame.dragVarToTable >= 0 Then
            Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
            Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
            Dim varType As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim
            'dont allow dragging of factor variable into a list that only takes continuous
            If varType <> "" And varType <> "0" Then 'only allow drag and drop is varType is known
                ' varLabel > "" is true for any non-empty label. For example, name "age" with
                ' label "Age at entry" becomes "age: Age at entry". Label "AGE" matches "age"
                ' under CompareMethod.Text, so only "age" is written.
                If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                    varName &= ": " & varLabel
                End If
                cbxcolvar.Text = varName
                If Not lblcolvar.Font.Bold Then
                    unboldlabel()
                    lblcolvar.Font = New Font(lblcolvar.Font, FontStyle.Bold)
                    ' curLstObj changes only inside this branch, so if lblcolvar was already bold
                    ' it keeps whatever it held before the drop.
                    MainFrame.curLstObj = cbxcolvar
                End If
            End If
        End If
    End Sub

    Private Sub cbxcolvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxcolvar.GotFocus
        ' There is no Visible check here, unlike most other focus handlers in this class.
        unboldlabel()
        lblcolvar.Font = New Font(lblcolvar.Font, FontStyle.Bold)
        MainFrame.curLstObj = cbxcolvar
    End Sub

    Private Sub cbxtimevar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxtimevar.DragEnter
        If cbxtimevar.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxtimevar_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxtimevar.DragDrop
        If cbxtimevar.Visible Then
            If MainFrame.dragVarToTable >= 0 Then
                Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
                Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
                ' Only an empty type string blocks this drop. Type "0" is accepted here, while
                ' cbxcolvar and cbxbyvar reject it.
                If MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim <> "" Then
                    If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                        varName &= ": " & varLabel
                    End If
                    cbxtimevar.Text = varName
                    If Not lbltimevar.Font.Bold Then
                        unboldlabel()
                        lbltimevar.Font = New Font(lbltimevar.Font, FontStyle.Bold)
                        ' As with cbxcolvar, curLstObj is only updated when the label was not
                        ' already bold.
                        MainFrame.curLstObj = cbxtimevar
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cbxtimevar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxtimevar.GotFocus
        If cbxtimevar.Visible Then
            unboldlabel()
            lbltimevar.Font = New Font(lbltimevar.Font, FontStyle.Bold)
            MainFrame.curLstObj = cbxtimevar
        End If
    End Sub

    Private Sub cbxstart_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxstart.DragEnter
        If cbxstart.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxstart_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxstart.DragDrop
        If cbxstart.Visible Then
            If MainFrame.dragVarToTable >= 0 Then
                Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
                Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
                If MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim <> "" Then
                    If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                        varName &= ": " & varLabel
                    End If
                    ' This drop writes the text and sets curLstObj but never touches label fonts;
                    ' lblstart is bolded only when the box gains focus.
                    cbxstart.Text = varName
                    MainFrame.curLstObj = cbxstart
                End If
            End If
        End If
    End Sub

    Private Sub cbxstart_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxstart.GotFocus
        If cbxstart.Visible Then
            unboldlabel()
            MainFrame.curLstObj = cbxstart
            lblstart.Font = New Font(lblstart.Font, FontStyle.Bold)
        End If
    End Sub

    Private Sub cbxstop_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxstop.DragEnter
        If cbxstop.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxstop_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxstop.DragDrop
        If cbxstop.Visible Then
            If MainFrame.dragVarToTable >= 0 Then
                Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
                Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
                If MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim <> "" Then
                    If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                        varName &= ": " & varLabel
                    End If
                    ' Like cbxstart, this drop changes no label font and sets curLstObj
                    ' unconditionally once the type is non-empty.
                    cbxstop.Text = varName
                    MainFrame.curLstObj = cbxstop
                End If
            End If
        End If
    End Sub

    Private Sub cbxstop_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxstop.GotFocus
        If cbxstop.Visible Then
            unboldlabel()
            MainFrame.curLstObj = cbxstop
            lblstop.Font = New Font(lblstop.Font, FontStyle.Bold)
        End If
    End Sub

    Private Sub cbxbyvar_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxbyvar.DragEnter
        If cbxbyvar.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxbyvar_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxbyvar.DragDrop
        If cbxbyvar.Visible Then
            If MainFrame.dragVarToTable >= 0 Then
                Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
                Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
                Dim varType As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(4).Text.Trim
                ' This uses the same type filter as cbxcolvar: an empty type or "0" leaves the box
                ' unchanged.
                If varType <> "" And varType <> "0" Then
                    If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                        varName &= ": " & varLabel
                    End If
                    cbxbyvar.Text = varName
                    If Not lblbyvar.Font.Bold Then
                        unboldlabel()
                        lblbyvar.Font = New Font(lblbyvar.Font, FontStyle.Bold)
                        ' curLstObj is only set when lblbyvar was not yet bold.
                        MainFrame.curLstObj = cbxbyvar
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cbxbyvar_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxbyvar.GotFocus
        If cbxbyvar.Visible Then
            unboldlabel()
            lblbyvar.Font = New Font(lblbyvar.Font, FontStyle.Bold)
            MainFrame.curLstObj = cbxbyvar
        End If
    End Sub

    Private Sub cbxcolprn_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxcolprn.GotFocus
        unboldlabel()
        lblcolprn.Font = New Font(lblcolprn.Font, FontStyle.Bold)
        MainFrame.curLstObj = cbxcolprn
    End Sub

    Private Sub cbxdec_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxdec.GotFocus
        unboldlabel()
        lbldec.Font = New Font(lbldec.Font, FontStyle.Bold)
        ' curLstObj is given the label lbldec rather than the combo box.
        MainFrame.curLstObj = lbldec
    End Sub

    Private Sub cbxgeesubj_dragenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxgeesubj.DragEnter
        If cbxgeesubj.Visible Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub cbxgeesubj_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cbxgeesubj.DragDrop
        If cbxgeesubj.Visible Then
            If MainFrame.dragVarToTable >= 0 Then
                Dim varName As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(2).Text.Trim
                Dim varLabel As String = MainFrame.varvw.Items(MainFrame.dragVarToTable).SubItems(3).Text.Trim
                ' This field has no type check, so any dragged row is written, even one whose type
                ' sub-item is empty.
                If varLabel > "" And StrComp(varName, varLabel, CompareMethod.Text) <> 0 Then
                    varName &= ": " & varLabel
                End If
                ' Setting Text here also fires cbxgeesubj_textchanged below, which resets
                ' cbxgeetype.
                cbxgeesubj.Text = varName
                If Not lblgeesubj.Font.Bold Then
                    unboldlabel()
                    lblgeesubj.Font = New Font(lblgeesubj.Font, FontStyle.Bold)
                    MainFrame.curLstObj = cbxgeesubj
                End If
            End If
        End If
    End Sub

    Private Sub cbxgeesubj_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxgeesubj.GotFocus
        If cbxgeesubj.Visible Then
            unboldlabel()
            lblgeesubj.Font = New Font(lblgeesubj.Font, FontStyle.Bold)
            ' curLstObj holds the label lblgeesubj here, while the drop handler stores the combo
            ' box itself.
            MainFrame.curLstObj = lblgeesubj
            ' addVar2Cbx is called with 2 and True on every focus, after the label is bolded.
            addVar2Cbx(cbxgeesubj, 2, True)
        End If
    End Sub

    ''' <summary>
    ''' This runs on every text change, including those made by the drop handler. Non-blank text
    ''' overwrites cbxgeetype with the text of its first item, discarding any earlier choice. Blank
    ''' or whitespace-only text clears cbxgeetype.
    ''' </summary>
    Private Sub cbxgeesubj_textchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxgeesubj.TextChanged
        If cbxgeesubj.Visible Then
            If cbxgeesubj.Text.Trim > "" Then
                cbxgeetype.Text = cbxgeetype.Items(0).ToString
            Else
                cbxgeetype.Text = ""
            End If
            ' chkgeesubj runs in both branches, with the Cox checkbox, the subject box and
            ' lstyvar.
            chkgeesubj(chkcox, cbxgeesubj, lstyvar)
        End If
    End Sub

    Private Sub cbxgeetype_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxgeetype.GotFocus
        If cbxgeetype.Visible Then
            unboldlabel()
            lblgeetype.Font = New Font(lblgeetype.Font, FontStyle.Bold)
            ' As with cbxgeesubj, the label rather than the combo box is stored in curLstObj.
            MainFrame.curLstObj = lblgeetype
        End If
    End Sub

#End Region

#Region "toolbarEvents"

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' getStrTbVset is called first, then saveTable with the trimmed title text and
        ' thisTableRversion.
        getStrTbVset()
        saveTable(txttitle.Text.Trim, thisTableRversion)
    End Sub

    Private Sub btnrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrefresh.Click
        ' refreshForm receives this form instance itself.
        refreshForm(Me)
    End Sub

#End Region

End Class
