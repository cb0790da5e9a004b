' Implements the form's Edit menu, plus the matching context-menu and button handlers, for a
' directory browser that talks LDAP through System.DirectoryServices.Protocols. Target entries
' come from whichever control has focus: the tree's selected node or the selected list items,
' whose Tag holds the DN. Paste builds a table of values from the form's own clipboard or from
' plain text and writes it to each DN. Delete collects DNs, asks for confirmation, then removes
' each entry's children before the entry itself. The other handlers check the selection and open a
' dialog with the chosen DN; warning and merge choices persist in global flags.
Option Compare Text
Imports System.DirectoryServices.Protocols

Partial Public Class lex
    Inherits System.Windows.Forms.Form


#Region "Menu Edit"

    ''' <summary>
    ''' Pastes clipboard values into one attribute on every target DN. The variable result carries
    ''' the write mode. OK means merge with existing values, Retry means no target has the attribute
    ''' yet, and Cancel stops. Only result = OK is passed to the writer as the merge flag.
    ''' </summary>
    Private Sub mnu_edit_paste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_paste.Click
        Dim c As Integer
        Dim attName As String
        Dim dlg As dlg_msgbox_multiedit
        Dim result As DialogResult
        Dim i As Integer
        Dim srchReq As SearchRequest
        Dim srchResp As SearchResponse
        Dim dns(-1) As String

        ' The clipboard's attribute name is the default; when the attribute pane has focus, the
        ' selected row's name replaces it below.
        attName = G_clipboardAttName
        dlg = New dlg_msgbox_multiedit(Me)
        srchReq = Nothing
        srchResp = Nothing

        Dim writeResult As DialogResult
        Dim rawValue As Object
        Dim attExists As Boolean = False
        rawValue = Nothing
        Dim byteValues()() As Byte
        Dim strValues(-1) As String
        byteValues = New Byte(-1)() {}

        ' Values from the form's own clipboard are pasted from any focused control. Plain
        ' system-clipboard text is accepted only while the attribute pane has focus.
        If clipBoardisLexed() Then
            If G_clipboardRaw.Length = 0 Then Exit Sub
        Else
            If Not att.Focused Then Exit Sub
            If My.Computer.Clipboard.GetText().Length = 0 Then Exit Sub
        End If

        ' With the tree focused, the attribute name is always the clipboard's; the tree supplies
        ' just one DN.
        If trv.Focused Then
            If IsNothing(trv.SelectedNode) Then Exit Sub
            ReDim dns(0)
            dns(0) = trv.SelectedNode.Tag
        Else
            If att.Focused Then
                If att.SelectedItems.Count <> 1 Then Exit Sub
                attName = att.SelectedItems(0).Text
            End If

            ' Even when pasting from the attribute pane, the targets are the selected list
            ' entries, so at least one must be selected.
            If lst.SelectedIndices.Count = 0 Then Exit Sub

            ReDim dns(lst.SelectedIndices.Count - 1)
            c = 0
            For Each i In lst.SelectedIndices
                dns(c) = lst.Items(i).Tag
                c += 1
            Next i
        End If

        Dim values As Hashtable

        ' Runs a base-scope, types-only search per DN and stops at the first DN that already has
        ' the attribute. For example, with three DNs where the second has a value, the third is
        ' never queried and the merge dialog appears once for all of them.
        For i = 0 To dns.Length - 1
            srchReq = New SearchRequest(dns(i), "(objectClass=*)", SearchScope.Base, New String() {attName})
            srchReq.TypesOnly = True
            srchResp = ldapCon.SendRequest(srchReq)
            If srchResp.Entries.Count > 0 AndAlso srchResp.Entries(0).Attributes.Count > 0 Then
                attExists = True
                Exit For
            End If
        Next i

        If attExists Then
            ' Skips the dialog when the attribute pane is focused and the schema table at index 6
            ' has an entry for attName whose element 1 is true; the write then merges.
            If att.Focused AndAlso G_schema(schIdx)(6).Contains(attName) AndAlso G_schema(schIdx)(6)(attName)(1) Then
                result = DialogResult.OK
            Else
                dlg.lbl.Text = "The attribute you want to paste already contains a value. For single valued attributes, the old values will be overwritten by the new ones. " & vbCrLf & vbCrLf & _
                "Please configure the write behaviour for multivalued attributes:"
                dlg.rdb_merge.Checked = G_clipboardMerge
                dlg.rdb_replace.Checked = Not G_clipboardMerge
                result = dlg.ShowDialog()
                ' OK is remembered as the merge default for the next paste. Any other result,
                ' including Cancel, stores replace.
                G_clipboardMerge = (result = DialogResult.OK)
            End If
        Else
            ' Retry marks "attribute absent everywhere", so the write below runs with the merge
            ' flag False and without asking.
            result = DialogResult.Retry
        End If

        If result = DialogResult.Cancel Then Exit Sub

        lst.Cursor = Cursors.AppStarting
        trv.Cursor = Cursors.AppStarting
        Me.Cursor = Cursors.AppStarting
        lbl_status2.Text = "Paste attribute values"
        lbl_status2.Visible = True
        Me.Update()

        values = New Hashtable(ciComparer)

        If clipBoardisLexed() Then
            ' The type of the first clipboard element decides whether every element is copied as a
            ' string or as a byte array. If the first element has length zero, no key is added and
            ' the writer gets an empty table.
            rawValue = G_clipboardRaw(0)
            If rawValue.Length > 0 Then
                If TypeOf rawValue Is String Then
                    ReDim strValues(UBound(G_clipboardRaw))
                    For i = 0 To UBound(G_clipboardRaw)
                        strValues(i) = G_clipboardRaw(i)
                    Next i
                    values.Add(attName, strValues)
                Else
                    ReDim byteValues(UBound(G_clipboardRaw))
                    For i = 0 To UBound(G_clipboardRaw)
                        byteValues(i) = G_clipboardRaw(i)
                    Next i
                    values.Add(attName, byteValues)
                End If
            End If
        Else
            ' Plain text goes in as a single value, even when it spans several lines.
            ReDim strValues(0)
            strValues(0) = My.Computer.Clipboard.GetText()
            values.Add(attName, strValues)
        End If

        ' write_multivalue_array reports through writeResult. Retry repeats the same DN, and Abort
        ' leaves the outer For so later DNs are skipped. Any other result moves on to the next DN.
        For i = 0 To dns.Length - 1
            writeResult = DialogResult.Retry
            While writeResult = DialogResult.Retry
                write_multivalue_array(ldapCon, schIdx, dns(i), values, ldapConInfo.ldapControls, dirType, ldapLinkedAttrHandling, True, Me, (result = DialogResult.OK), (dns.Length > 1), writeResult)
                If writeResult = DialogResult.Abort Then Exit For
            End While
        Next i

        lbl_status2.Visible = False
        lbl_status2.Text = ""
        lst.Cursor = Cursors.Default
        trv.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default
        Me.Update()

        ' If the pasted attribute is shown as a list column, the list is rebuilt and a single
        ' selected entry keeps focus. Otherwise an exploded attribute pane is reloaded.
        If lstAttrColumns.ContainsValue(attName) AndAlso Not attShowTrvItem AndAlso outFriendlyNames Then
            If lst.SelectedIndices.Count = 1 Then focusObj = lst.Items(lst.SelectedIndices(0)).Tag
            lstOldDn = ""
            att.Items.Clear()
            show_new_lst()
        ElseIf att_exploded Then
            kick_att(Nothing, att, attObj, attObjClass, True)
        End If
    End Sub

    ''' <summary>
    ''' Starts a search from the focused tree node or from the first selected list item. bRoot is
    ''' true only when that node is the tree's first top-level node.
    ''' </summary>
    Private Sub mnu_edit_search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_search.Click, ctx_lst_search.Click
        Dim statusDlg As dlg_search
        Dim strDn, strAD As String
        Dim bRoot As Boolean = False

        If trv.Focused Then
            If IsNothing(trv.SelectedNode) Then Exit Sub
            strDn = trv.SelectedNode.Tag
            strAD = trv.SelectedNode.ToolTipText
            bRoot = trv.SelectedNode.Equals(trv.Nodes(0))
        ElseIf lst.Focused AndAlso lst.SelectedIndices.Count > 0 Then
            strDn = lst.Items(lst.SelectedIndices(0)).Tag
            strAD = lst.Items(lst.SelectedIndices(0)).ToolTipText
        Else
            Exit Sub
        End If

        statusDlg = New dlg_search(Me, strDn, strAD, bRoot)
        ' The dialog is shown modeless, so this handler returns at once.
        statusDlg.Visible = True
    End Sub

    ''' <summary>
    ''' Needs list focus and at least one selection; the dialog is given only the form.
    ''' </summary>
    Private Sub mnu_edit_undelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_undelete.Click, ctx_lst_undelete.Click
        Dim statusDlg As dlg_undelete_prepare

        If lst.Focused Then
            If lst.SelectedIndices.Count = 0 Then Exit Sub

            statusDlg = New dlg_undelete_prepare(Me)
            statusDlg.Visible = True
        End If
    End Sub

    Private Sub mnu_edit_password_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_password.Click, ctx_lst_password.Click
        Dim passDlg As dlg_pass_set

        ' Password setting works on exactly one selected list entry.
        If lst.SelectedIndices.Count <> 1 Then Exit Sub

        passDlg = New dlg_pass_set(Me, lst.Items(lst.SelectedIndices(0)).Tag)
        passDlg.Visible = True
    End Sub

    Private Sub mnu_edit_perm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_perm.Click, ctx_lst_perm.Click
        If lst.SelectedIndices.Count <> 1 Then Exit Sub

        Dim dlg As dlg_editbox

        ' Permissions are edited as the nTSecurityDescriptor attribute of the selected entry. A
        ' Nothing return means there is no dialog to show.
        dlg = pure_edit_single(Me, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText, "nTSecurityDescriptor", CLM_SIZE, False)
        If IsNothing(dlg) Then Exit Sub
        dlg.Visible = True
    End Sub

    Private Sub mnu_edit_quick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_quick.Click, ctx_att_quick.Click
        If Not att.Focused Then Exit Sub
        If att.SelectedItems.Count <> 1 Then Exit Sub

        ' Quick and full edit share edit_attribute and differ only in the fifth argument, True
        ' here and False in the next handler.
        edit_attribute(Me, Nothing, Nothing, att.SelectedItems(0), True, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    Private Sub mnu_edit_edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_edit.Click, ctx_att_edit.Click
        If Not att.Focused Then Exit Sub
        If att.SelectedItems.Count <> 1 Then Exit Sub

        edit_attribute(Me, Nothing, Nothing, att.SelectedItems(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    Private Sub mnu_edit_create_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_create.Click, btn_lst_create.Click, ctx_lst_create.Click
        If IsNothing(trv.SelectedNode) Then Exit Sub

        If disconnected Then
            Exit Sub
        End If

        ' A new object is created under the tree's selected node, with createObjClass passed as
        ' the class.
        Dim dlg As New dlg_attributes(Me, False, False, Nothing, trv.SelectedNode.Tag, createObjClass, Nothing)
        dlg.Visible = True
    End Sub

    ''' <summary>
    ''' Deletes the selected entries or the right-clicked tree node. When the subtree warning is on,
    ''' each entry is checked for children first and the user may delete, skip, apply to all, or
    ''' abort. Children are sorted and deleted one by one before their parent.
    ''' </summary>
    Private Sub mnu_edit_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_delete.Click, btn_lst_delete.Click, ctx_lst_delete.Click, ctx_trv_delete.Click
        If disconnected Then
            Exit Sub
        End If

        If Not trv.Focused AndAlso Not lst.Focused Then
            Exit Sub
        End If

        If lst.Focused AndAlso lst.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        If trv.Focused AndAlso trv.Nodes.Count = 0 Then
            Exit Sub
        End If

        Dim i As Integer
        Dim dlg As dlg_msgbox_del
        Dim dlg1 As dlg_msgbox
        Dim dlg2 As dlg_msgbox_delstatus = Nothing
        Dim hasNoSubTree As Boolean
        Dim ctxObject As TreeNode
        Dim result As DialogResult
        Dim atLeastOneDel, deleteWholeSubtree, abortOperation, ignoreSubtree As Boolean
        Dim c As Integer
        ' Maps each DN to "has children". Keys come out in sorted order, so deletion follows DN
        ' sort order, not selection order.
        Dim objects As New SortedList
        Dim childs(-1) As String
        Dim objects_num As String = "an object "

        hasNoSubTree = False
        atLeastOneDel = False
        ctxObject = Nothing
        ignoreSubtree = False

        Me.Cursor = Cursors.WaitCursor
        lst.Cursor = Cursors.WaitCursor
        lbl_status2.Visible = True
        lbl_status2.Text = "Check for child objects ..."
        Application.DoEvents()

        If G_objDeleteSubtreeWarn Then
            ' The tree context menu acts on ctxNode rather than the selection and keeps it in
            ' ctxObject, so that node alone can be removed afterwards instead of reloading.
            If Not IsNothing(sender) AndAlso sender.Equals(ctx_trv_delete) Then
                get_childs(ldapCon, ctxNode.Tag, False, ldapConInfo.ldapPageSize, childs)
                hasNoSubTree = childs.Length = 0
                objects.Add(ctxNode.Tag, Not CBool(childs.Length = 0))
                ctxObject = ctxNode
            ElseIf trv.Focused Then
                get_childs(ldapCon, trv.SelectedNode.Tag, False, ldapConInfo.ldapPageSize, childs)
                hasNoSubTree = childs.Length = 0
                objects.Add(trv.SelectedNode.Tag, Not CBool(childs.Length = 0))
            Else
                For Each i In lst.SelectedIndices
                    get_childs(ldapCon, lst.Items(i).Tag, False, ldapConInfo.ldapPageSize, childs)
                    ' Equivalent to hasNoSubTree Or childs.Length = 0, so once any entry lacks
                    ' children it stays True. Example: A has children and B has none; after A it
                    ' is False, after B it is True, and the general warning is shown.
                    hasNoSubTree = Not (Not hasNoSubTree AndAlso childs.Length <> 0)
                    objects.Add(lst.Items(i).Tag, Not CBool(childs.Length = 0))
                Next i
            End If
        Else
            If Not IsNothing(sender) AndAlso sender.Equals(ctx_trv_delete) Then
                ' With the subtree warning off, every entry is marked as having no children and no
                ' child lookup is made.
                objects.Add(ctxNode.Tag, 0)
            ElseIf trv.Focused Then
                objects.Add(trv.SelectedNode.Tag, 0)
            Else
                For Each i In lst.SelectedIndices
                    objects.Add(lst.Items(i).Tag, 0)
                Next i
            End If
            hasNoSubTree = True
        End If

        Me.Cursor = Cursors.Default
        lst.Cursor = Cursors.Default
        lbl_status2.Text = ""
        lbl_status2.Visible = False

        ' The general confirmation runs only if no per-entry subtree prompt will cover every
        ' entry. Ticking its checkbox turns it off for later deletes.
        If hasNoSubTree OrElse Not G_objDeleteSubtreeWarn Then
            If G_objDeleteWarn Then
                If lst.Focused AndAlso lst.SelectedIndices.Count > 1 Then objects_num = "objects "

                dlg1 = New dlg_msgbox("Object Deletion Warning", _
                "You are about to delete " & objects_num & "from the directory." + vbCrLf + vbCrLf + _
                "LEX cannot undo this step!" + vbCrLf + vbCrLf + _
                "Do you want to proceed?", "", _
                MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, True, False, Me, 365, 145, 0)
                dlg1.ShowDialog()
                G_objDeleteWarn = Not dlg1.chk_warning.Checked
                If dlg1.DialogResult <> DialogResult.Yes Then Exit Sub
            End If
        End If

        ' The main bar's maximum is the DN count. Before each entry its value is set to c - 1, so
        ' it shows completed entries.
        dlg2 = New dlg_msgbox_delstatus(Me)
        dlg2.pgb_full.Maximum = objects.Count
        dlg2.pgb_full.Value = 0

        dlg2.Visible = True
        lbl_status2.Visible = True
        lbl_status2.Text = "Deleting objects ..."
        Me.Cursor = Cursors.AppStarting
        lst.Cursor = Cursors.AppStarting
        Application.DoEvents()

        c = 0
        abortOperation = False
        For Each k As String In objects.Keys

            c += 1
            deleteWholeSubtree = True
            dlg2.lbl_full.Text = "Deleting object (" & c & "/" & objects.Count & ") : " & k
            dlg2.pgb_full.Value = c - 1
            Application.DoEvents()

            ' Prompts only for entries found to have children, while the warning is still on and
            ' "Ignore" has not been chosen. A single entry gets a Yes/No box. For several entries,
            ' Yes deletes, Ignore deletes and suppresses later prompts, No skips this entry, and
            ' Abort ends everything.
            If objects(k) AndAlso G_objDeleteSubtreeWarn AndAlso Not ignoreSubtree Then
                Me.Cursor = Cursors.Default
                lst.Cursor = Cursors.Default
                If objects.Count = 1 Then
                    dlg1 = New dlg_msgbox("Subtree Deletion Warning", _
                    "You are about to delete an object with child objects:" + vbCrLf + _
                    tailorString(k, 315) + vbCrLf + vbCrLf + _
                    "LEX cannot undo this step!" + vbCrLf + vbCrLf + _
                    "Do you want to proceed and delete this object?", "", _
                    MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, True, False, Me, 365, 145, 0)

                    dlg1.ShowDialog()
                    G_objDeleteSubtreeWarn = Not dlg1.chk_warning.Checked
                    deleteWholeSubtree = dlg1.DialogResult = DialogResult.Yes
                Else
                    dlg = New dlg_msgbox_del(tailorString(k, 450), Me)

                    dlg.ShowDialog()
                    G_objDeleteSubtreeWarn = Not dlg.chk_warning.Checked
                    Select Case dlg.DialogResult
                        Case DialogResult.Yes
                            deleteWholeSubtree = True
                        Case DialogResult.Ignore
                            deleteWholeSubtree = True
                            ignoreSubtree = True
                        Case DialogResult.No
                            deleteWholeSubtree = False
                        Case DialogResult.Abort
                            deleteWholeSubtree = False
                            abortOperation = True
                    End Select
                End If

                Me.Cursor = Cursors.AppStarting
                lst.Cursor = Cursors.AppStarting
            End If

            If abortOperation Then Exit For
            If deleteWholeSubtree Then
                ' Children are fetched again with the flag set to True and sorted with
                ' deepTreeSort before deletion. LDAP refuses to delete an entry that still has
                ' children, so the parent comes last.
                get_childs(ldapCon, k, True, ldapConInfo.ldapPageSize, childs)
                Array.Sort(childs, New deepTreeSort)

                If childs.Length = 0 Then
                    dlg2.Size = New System.Drawing.Size(dlg2.Width, dlg2.shortheight)
                    dlg2.lbl_sub.Text = ""
                    dlg2.pgb_sub.Visible = False
                Else
                    dlg2.Size = New System.Drawing.Size(dlg2.Width, dlg2.normheight)
                    dlg2.pgb_sub.Maximum = childs.Length
                    dlg2.pgb_sub.Value = 0
                    dlg2.pgb_sub.Visible = True
                End If
                Application.DoEvents()

                ' For each child, Retry repeats the delete. A failure with any other result ends
                ' the child loop. Only Abort also stops the whole run; otherwise the parent delete
                ' is still attempted.
                abortOperation = False
                For i = 0 To childs.Length - 1
                    dlg2.lbl_sub.Text = "Deleting child object (" & (i + 1) & "/" & childs.Length & ") : " & childs(i)
                    dlg2.pgb_sub.Value = i + 1
                    Application.DoEvents()

                    result = DialogResult.Retry
                    While result = DialogResult.Retry
                        If Not delete_obj(ldapCon, childs(i), False, Me, True, result) AndAlso result <> DialogResult.Retry Then
                            abortOperation = (result = DialogResult.Abort)
                            Exit For
                        End If
                    End While
                Next i

                If abortOperation Then Exit For
            End If

            If deleteWholeSubtree Then
                ' Hiding or closing the status dialog makes Visible False, which stops the run
                ' before the next parent delete.
                If abortOperation OrElse Not dlg2.Visible Then
                    Exit For
                End If

                result = DialogResult.Retry
                While result = DialogResult.Retry
                    ' A success marks that something changed. Abort leaves the outer loop, and any
                    ' other failure moves on to the next DN.
                    If delete_obj(ldapCon, k, False, Me, (objects.Count > 1), result) Then
                        atLeastOneDel = True
                    ElseIf result = DialogResult.Abort Then
                        Exit For
                    End If
                End While
            End If
        Next k

        If dlg2 IsNot Nothing Then
            dlg2.closeIt = True
            dlg2.Close()
        End If

        If Me.Cursor.Equals(Cursors.AppStarting) Then
            Me.Cursor = Cursors.Default
            lst.Cursor = Cursors.Default
        End If

        lbl_status2.Text = ""
        lbl_status2.Visible = True
        Application.DoEvents()

        ' After an abort the cache is reloaded. After a context-tree delete only that node is
        ' removed. Otherwise the cache is reloaded if anything was deleted.
        If abortOperation Then
            fill_cache(True, False)
        ElseIf atLeastOneDel Then
            If Not IsNothing(sender) AndAlso sender.Equals(ctx_trv_delete) Then
                If Not IsNothing(ctxObject) Then ctxObject.Remove()
            Else
                fill_cache(True, False)
            End If
        End If
    End Sub
#End Region
End Class
