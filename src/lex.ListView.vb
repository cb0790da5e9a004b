' Drives the object list of the explorer window and the tree's context menu. Context-menu choices
' act on the selected tree node and open further windows, recording them in lastForm and
' lastFormByCtx. The list runs in virtual mode: show_new_lst empties lstCache and starts a
' get_lst_worker on a background thread, and lst_RetrieveVirtualItem serves each row straight from
' lstCache by index. Keyboard, mouse and selection events all pass through
' lst_SelectedIndexChanged, which keeps the address box and the attribute panel on the single
' selected object, while three one-shot timers handle type-ahead reset, delayed focus work and
' reselection after a right-click on empty space. Option Compare Text makes the "=" string
' comparisons in this file case-insensitive.
Option Compare Text

Imports System.Security.Cryptography
Imports System.DirectoryServices.Protocols
Imports System.Resources
Imports System.ComponentModel
Imports System.IO


Partial Public Class lex
    Inherits System.Windows.Forms.Form


#Region "event handlers"
    ''' <summary>
    ''' Dispatches on the clicked context-menu item. Most branches read trv.SelectedNode's Tag, used
    ''' throughout as the object's DN, and its ToolTipText, used as the object class, so they expect
    ''' a selected node; only expand and collapse use ctxNode and check it for Nothing.
    ''' </summary>
    Private Sub ctx_trv_ItemClicked(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                                    Handles ctx_trv.ItemClicked

        If e.ClickedItem.Equals(ctx_trv_explore) Then
            ' Opens a second explorer on the same connection, filter and linked-attribute setting
            ' as nextParent; ldapFirstObj and ouTree are set before explore so the new window
            ' starts at the clicked object.
            Dim newLex As New lex(nextParent, False, False, Nothing, Nothing)
            lastFormByCtx = True
            lastForm = newLex
            newLex.ldapFirstObj = trv.SelectedNode.Tag
            ' TreeNode.Clone copies the node together with its children, so the new window gets
            ' its own tree rather than sharing nodes with the parent.
            newLex.ouTree = CType(nextParent.ouTree.Clone, TreeNode)
            newLex.explore(nextParent.ldapConInfo, _
                           nextParent.ldapFilterPure, _
                           nextParent.ldapLinkedAttrHandling)

        ElseIf e.ClickedItem.Equals(ctx_trv_fav) Then
            Dim fav As New fav_create_dialog(Me, _
                                             trv.SelectedNode.Tag, _
                                             trv.SelectedNode.ImageIndex)
            fav.Visible = True

        ElseIf e.ClickedItem.Equals(ctx_trv_expand) Then
            If Not ctxNode Is Nothing Then ctxNode.ExpandAll()

        ElseIf e.ClickedItem.Equals(ctx_trv_collapse) Then
            If Not ctxNode Is Nothing Then ctxNode.Collapse()

        ElseIf e.ClickedItem.Equals(ctx_trv_search) Then
            Dim searchDialogC As New dlg_search(Me, _
                                               trv.SelectedNode.Tag, _
                                               trv.SelectedNode.ToolTipText, _
                                               trv.SelectedNode.Equals(trv.Nodes(0)))
            searchDialogC.Visible = True ' implicit NonModal
            lastFormByCtx = True
            lastForm = searchDialogC

        ElseIf e.ClickedItem.Equals(ctx_trv_perm) Then
            ' pure_edit_single may return Nothing, and then nothing is shown. When a box is
            ' returned, ctxNewContainer makes the next pass of lst_SelectedIndexChanged skip its
            ' address and attribute update and reset the flag.
            Dim editBox As dlg_editbox = pure_edit_single(Me, _
                                              trv.SelectedNode.Tag, _
                                              trv.SelectedNode.ToolTipText, _
                                              "nTSecurityDescriptor", _
                                              CLM_SIZE, _
                                              False)
            If Not IsNothing(editBox) Then
                editBox.Visible = True ' implicit NonModal
                lastFormByCtx = True
                lastForm = editBox
                ctxNewContainer = True
            End If

        ElseIf e.ClickedItem.Equals(ctx_trv_cmp_1) Then
            ' First half of a compare: the object, its class, a copy of the connection info and
            ' this window are kept in globals so that a later "compare 2" from any window can use
            ' them.
            G_cmpObjDN = trv.SelectedNode.Tag
            G_cmpObjClass = trv.SelectedNode.ToolTipText
            G_cmpConInfo = New LdapConnectionInfo(ldapConInfo)
            G_cmpLex = Me
            Dim displayName As String = get_rdn_pure(G_cmpObjDN)

            ' Long names are cut for the menu label. For example, "Administrators" (14 characters)
            ' becomes "Administra..." (10 characters plus the dots), while names up to 12
            ' characters stay whole.
            If Len(displayName) > 12 Then displayName = Strings.Left(displayName, 10) & "..."
            G_cmpLabel = "Compare With """ & displayName & """"

        ElseIf e.ClickedItem.Equals(ctx_trv_cmp_2) Then
            ' Second half of a compare: cmp_window receives the node now selected and pairs it
            ' with the object stored by the first half.
            cmp_window(trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText)
            lastFormByCtx = True

        ElseIf e.ClickedItem.Equals(ctx_trv_attribs) Then
            att_window(ldapConInfo, trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText)

        ElseIf e.ClickedItem.Equals(ctx_trv_create) Then
            ' Opens the create dialog with the selected node as the place for the new object and
            ' createObjClass as its class.
            Dim createBox As New dlg_attributes(Me, _
                                                False, _
                                                False, _
                                                Nothing, _
                                                trv.SelectedNode.Tag, _
                                                createObjClass, _
                                                Nothing) ' implicit NonModal
            createBox.Visible = True
            lastFormByCtx = True
            lastForm = createBox

        ElseIf e.ClickedItem.Equals(ctx_trv_rename) Then
            Dim rnBox As New dlg_rename(Me, True, trv.SelectedNode.Tag)
            rnBox.Visible = True
        End If

    End Sub

#End Region
#Region "list methods"
    ''' <summary>
    ''' Resets the list and leaves the directory read to get_lst_worker, so the UI thread does not
    ''' wait. VirtualListSize is set to 0 before lstCache is cleared, so the virtual list never asks
    ''' lst_RetrieveVirtualItem for an index the emptied cache no longer holds.
    ''' </summary>
    Public Sub show_new_lst()

        ' With no tree node selected there is nothing to list, and the status label stays as it
        ' was.
        If IsNothing(trv.SelectedNode) Then Exit Sub
        lbl_status2.Text = "Waiting for directory..."
        lbl_status2.Visible = True
        lbl_lst.Text = "Objects"
        lst.VirtualListSize = 0
        lstCache.Clear()
        If lst.Items.Count > 0 Then lst.Items.Clear()
        Dim requestWorker As New get_lst_worker(Me, CStr(trv.SelectedNode.Tag))
        requestWorker.workerThread.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Copies every selected row and hands the copies to dlg_attributes in multi-object mode. A
    ''' read-only session does nothing. The progress bar appears only for more than 50 selected
    ''' rows; for example, 120 rows give Maximum 119, and Value runs from 0 to 119.
    ''' </summary>
    Public Sub start_multi_edit()

        If G_readonlyLEX Then Exit Sub
        Dim i As Integer
        Dim multiBox As dlg_attributes
        Dim innerCount As Integer
        Dim showProgress As Boolean = lst.SelectedIndices.Count > 50

        Me.Cursor = Cursors.WaitCursor
        lst.Cursor = Cursors.WaitCursor

        lbl_status2.Text = "Preparing multi-object edit"
        lbl_status2.Visible = True

        If showProgress Then
            pgb_status2.Value = 0
            pgb_status2.Maximum = lst.SelectedIndices.Count - 1
            pgb_status2.Visible = True
        Else
            lbl_status2.Text &= "..."
        End If

        ' Repaints the status label now, because the copy loop below holds the UI thread until it
        ' finishes.
        Me.Update()

        Dim multiTag(-1) As ListViewItem
        ' The array has one slot per selected row. i fills it in order, while innerCount is the
        ' row's list index.
        ReDim multiTag(lst.SelectedIndices.Count - 1)

        i = 0

        For Each innerCount In lst.SelectedIndices
            ' Each row is cloned, so the dialog holds its own ListViewItem copies rather than the
            ' objects kept in lstCache.
            multiTag(i) = CType(lst.Items(innerCount).Clone, ListViewItem)

            If showProgress Then
                pgb_status2.Value = i
            End If

            i += 1
        Next

        multiBox = New dlg_attributes(Me, _
                                        True, _
                                        False, _
                                        Me, _
                                        "", _
                                        "", _
                                        multiTag) ' implicit NonModal

        lbl_status2.Visible = False
        lbl_status2.Text = ""

        If showProgress Then
            pgb_status2.Visible = False
            pgb_status2.Maximum = 0
            pgb_status2.Value = 0
        End If

        Me.Update()

        Me.Cursor = Cursors.Default
        lst.Cursor = Cursors.Default

        multiBox.Visible = True
    End Sub

    ''' <summary>
    ''' Row index maps directly to a position in lstCache, so the cache order is the display order,
    ''' and VirtualListSize must never exceed lstCache.Count.
    ''' </summary>
    Private Sub lst_RetrieveVirtualItem(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) _
                                        Handles lst.RetrieveVirtualItem
        e.Item = (CType(lstCache(e.ItemIndex), LstSortWrapper)).sortItem
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the list. Ctrl combinations compare ModifierKeys for equality, so
    ''' they fire only when Ctrl is the sole modifier held.
    ''' </summary>
    Private Sub lst_Key(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                        Handles lst.KeyDown

        Dim c As Integer

        Select Case e.KeyCode
            Case Keys.A
                If Control.ModifierKeys = Keys.Control Then
                    Me.Cursor = Cursors.WaitCursor
                    lst.Cursor = Cursors.WaitCursor
                    ' Ctrl+A selects every row one at a time. The selection handler is switched
                    ' off so that ItemSelectionChanged does not rerun lst_SelectedIndexChanged
                    ' once per row, and it is then called once at the end.
                    lstSelectionHandlerActive = False

                    For c = 0 To lstCache.Count - 1
                        lst.Items(c).Selected = True
                    Next

                    lstSelectionHandlerActive = True
                    lst_SelectedIndexChanged()
                    Me.Cursor = Cursors.Default
                    lst.Cursor = Cursors.Default
                End If

            Case Keys.E
                If Control.ModifierKeys = Keys.Control AndAlso lst.SelectedIndices.Count = 1 Then
                    ' Ctrl+E works like the context-menu explore, but on the single selected list
                    ' row, and it does not record the new window in lastForm.
                    Dim curLex As New lex(nextParent, False, False, Nothing, Nothing)
                    curLex.ldapFirstObj = lst.Items(lst.SelectedIndices.Item(0)).Tag
                    curLex.ouTree = CType(nextParent.ouTree.Clone, TreeNode)
                    curLex.explore(nextParent.ldapConInfo, _
                                   nextParent.ldapFilterPure, _
                                   nextParent.ldapLinkedAttrHandling)
                End If

            Case Keys.F
                ' Ctrl+F opens a search only for one selected container-class row, and not while
                ' the list shows search results.
                If Control.ModifierKeys = Keys.Control AndAlso _
                    lst.SelectedIndices.Count = 1 AndAlso _
                    containerClasses.ContainsKey(lst.Items(lst.SelectedIndices.Item(0)).ToolTipText) AndAlso _
                    Not searchResultMode Then
                    mnu_edit_search_Click(Nothing, Nothing)
                End If

            Case Keys.V
                If Control.ModifierKeys = Keys.Control Then
                    If lst.SelectedIndices.Count > 0 Then
                        mnu_edit_paste_Click(Nothing, Nothing)
                    End If
                End If

            ' F2 renames in place only when friendly names are shown and deep-tree mode is off;
            ' otherwise it opens dlg_rename modally for the selected row.
            Case Keys.F2
                If Not G_readonlyLEX Then
                    If lst.SelectedIndices.Count = 1 Then
                        If Not outDeepTree AndAlso outFriendlyNames Then
                            lst.LabelEdit = True
                            lst.Items(lst.SelectedIndices.Item(0)).BeginEdit()
                        ElseIf lst.SelectedIndices.Count = 1 Then
                            Dim objInfoForm As New dlg_rename(Me, _
                                                      False, _
                                                      lst.Items(lst.SelectedIndices.Item(0)).Tag)
                            objInfoForm.ShowDialog()
                        End If
                    End If
                End If

            ' F5 reloads only while the list has focus. A single selected DN is kept in focusObj
            ' before the reload, and the attribute panel is cleared unless it is showing the tree
            ' item.
            Case Keys.F5
                If lst.Focused Then
                    If lst.SelectedIndices.Count = 1 Then
                        focusObj = lst.Items(lst.SelectedIndices.Item(0)).Tag
                    End If

                    If Not attShowTrvItem Then
                        lstOldDn = ""
                        att.Items.Clear()
                    End If

                    Call show_new_lst()
                End If

            ' Enter chooses, in order: multi-edit for several rows, browsing into a single
            ' container unless only Alt is held, returning the row as the dialog result in
            ' selectMode, or opening its attribute window. Unlike a double-click, Enter also
            ' browses containers in search-result mode.
            Case Keys.Enter
                If lst.SelectedIndices.Count = 0 Then
                    Exit Sub
                End If

                If lst.SelectedIndices.Count > 1 Then
                    start_multi_edit()

                ElseIf Not Control.ModifierKeys = Keys.Alt And _
                containerClasses.Contains(lst.Items(lst.SelectedIndices.Item(0)).ToolTipText) Then
                    browse_to_subcontainer(lst.Items(lst.SelectedIndices.Item(0)).Text)
                    Exit Sub

                ElseIf selectMode Then
                    selectedObjectDN = New String() {lst.Items(lst.SelectedIndices.Item(0)).Tag}
                    selectedObjectClass = New String() {lst.Items(lst.SelectedIndices.Item(0)).ToolTipText}
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    att_window(ldapConInfo, lst.Items(lst.SelectedIndices.Item(0)).Tag, lst.Items(lst.SelectedIndices.Item(0)).ToolTipText)
                End If

            Case Keys.Insert
                If Not G_readonlyLEX Then mnu_edit_create_Click(Nothing, Nothing)

            Case Keys.Delete
                If Not G_readonlyLEX Then mnu_edit_delete_Click(Nothing, Nothing)

            ' Backspace goes up one tree level, the same as the toolbar Up button.
            Case Keys.Back
                btn_lst_up_Click(Nothing, Nothing)

            Case Else
                Exit Select

        End Select

    End Sub

    ''' <summary>
    ''' Type-ahead: each printable key is added to lstKeyJump, and the first row from
    ''' lstKeyJumpStart whose sort column starts with that prefix is selected, ignoring case. For
    ''' example, typing "j" then "o" quickly searches for "jo". Stopping and restarting the timer
    ''' lets each key restart the interval after which the buffer is cleared.
    ''' </summary>
    Private Sub lst_KeyPress(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                             Handles lst.KeyPress

        ' Control characters such as Enter and Backspace are left to lst_Key.
        If Char.IsControl(e.KeyChar) Then Exit Sub
        Dim keyFound As Boolean = False
        Dim c As Integer
        timer_lst_keyjump.Stop()
        timer_lst_keyjump.Enabled = False
        lstKeyJump &= e.KeyChar

        ' When nothing matches, keyFound stays False and the loop's final value of c is never
        ' used.
        For c = lstKeyJumpStart To lstCache.Count - 1
            If (CType(lstCache(c), LstSortWrapper).sortItem).SubItems(lstSortColumn).Text.ToLower.StartsWith(lstKeyJump.ToLower) Then
                keyFound = True
                Exit For
            End If
        Next

        If keyFound Then
            lst.SelectedIndices.Clear()
            lst.Items(c).Selected = True
            lst.Items(c).Focused = True
            lst.Items(c).EnsureVisible()
        End If

        timer_lst_keyjump.Enabled = True
        timer_lst_keyjump.Start()
    End Sub

    ''' <summary>
    ''' Tracks right-clicks on empty list space. lstEmptyClicked makes lst_SelectedIndexChanged skip
    ''' its update, and if rows were selected, the first one is remembered for
    ''' timer_lst_empty_click_Tick to reselect.
    ''' </summary>
    Private Sub lst_Mouse(ByVal sender As Object, _
                          ByVal e As System.Windows.Forms.MouseEventArgs) _
                          Handles lst.MouseDown
        Dim ht As ListViewItem
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            lstEmptyClicked = False
            Exit Sub
        End If

        If lst.Items.Count = 0 Then
            lstEmptyClicked = True
            Exit Sub
        End If

        ' The hit test uses the current cursor position converted to list coordinates, not the
        ' event's own X and Y.
        ht = lst.GetItemAt(lst.PointToClient(Control.MousePosition).X, _
                           lst.PointToClient(Control.MousePosition).Y)

        If IsNothing(ht) Then
            lstEmptyClicked = True
            If lst.SelectedIndices.Count > 0 Then
                lstEmptyOldItem = lst.Items(lst.SelectedIndices.Item(0))
                timer_lst_empty_click.Enabled = True
                timer_lst_empty_click.Start()
            End If
        Else
            lstEmptyClicked = False
        End If

    End Sub

    ''' <summary>
    ''' The delete button is usable only in a writable session with at least one row selected.
    ''' lst_Leave turns it off again, and lst_Focus also handles this same Enter event.
    ''' </summary>
    Private Sub lst_Enter(ByVal sender As Object, _
                          ByVal e As System.EventArgs) _
                          Handles lst.Enter
        btn_lst_delete.Enabled = Not G_readonlyLEX AndAlso lst.SelectedIndices.Count > 0
    End Sub

    Private Sub lst_Leave(ByVal sender As Object, _
                          ByVal e As EventArgs) _
                          Handles lst.Leave

        btn_lst_delete.Enabled = False
    End Sub

    ''' <summary>
    ''' Double-click differs from Enter: containers are not browsed in search-result mode, and a
    ''' single search hit is shown in parentLex instead. With several rows selected, selectMode or
    ''' the attribute window acts on the first selected row.
    ''' </summary>
    Private Sub lst_Doubleclick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles lst.DoubleClick

        If lst.SelectedIndices.Count > 0 Then

            If Not Control.ModifierKeys = Keys.Alt AndAlso _
            lst.SelectedIndices.Count = 1 AndAlso _
            Not searchResultMode AndAlso _
            containerClasses.Contains(lst.Items(lst.SelectedIndices.Item(0)).ToolTipText) Then

                browse_to_subcontainer(lst.Items(lst.SelectedIndices.Item(0)).Text)

            ElseIf selectMode Then
                selectedObjectDN = New String() {lst.Items(lst.SelectedIndices.Item(0)).Tag}
                selectedObjectClass = New String() {lst.Items(lst.SelectedIndices.Item(0)).ToolTipText}
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            ElseIf searchResultMode AndAlso Not Control.ModifierKeys = Keys.Alt AndAlso lst.SelectedIndices.Count = 1 Then
                parentLex.show_object(lst.Items(lst.SelectedIndices.Item(0)).Tag)

            Else
                att_window(ldapConInfo, lst.Items(lst.SelectedIndices.Item(0)).Tag, lst.Items(lst.SelectedIndices.Item(0)).ToolTipText)

            End If
        End If
    End Sub

    ''' <summary>
    ''' On entering the list, if the attribute panel is still showing the tree item and exactly one
    ''' row is selected, the address box and the attributes switch to that row.
    ''' </summary>
    Private Sub lst_Focus(ByVal sender As Object, _
                          ByVal e As System.EventArgs) _
                          Handles lst.Enter

        lst.HideSelection = False

        If lst.SelectedIndices.Count <> 1 Or Not attShowTrvItem Then Exit Sub
        Dim keyDn As String = CStr(lst.Items(lst.SelectedIndices.Item(0)).Tag)
        If keyDn = lstOldDn And Not attShowTrvItem Then Exit Sub

        ' adrChanged is cleared both before and after setting the text, so this change made by the
        ' code is not left marked as a user edit.
        adrChanged = False
        ' outNovDNs only changes what the box displays; its Tag always keeps the plain DN.
        cmb_adr.Text = IIf(outNovDNs, get_novdn(keyDn), keyDn)
        cmb_adr.Tag = keyDn
        adrChanged = False
        lstOldDn = keyDn
        attShowTrvItem = False
        If att_exploded Then kick_att(Nothing, att, keyDn, lst.Items(lst.SelectedIndices.Item(0)).ToolTipText, False)

        ' The deferred move_add for this row runs on the next tick of timer_lst_focus.
        timer_lst_focus.Enabled = True
        timer_lst_focus.Start()
    End Sub

    ''' <summary>
    ''' One-shot timer: it reselects the remembered row only if the last right-click was still on
    ''' empty space.
    ''' </summary>
    Private Sub timer_lst_empty_click_Tick(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles timer_lst_empty_click.Tick

        timer_lst_empty_click.Stop()
        timer_lst_empty_click.Enabled = False
        If lstEmptyClicked Then lstEmptyOldItem.Selected = True
    End Sub

    ''' <summary>
    ''' Ends the type-ahead word, so the next key starts a new prefix.
    ''' </summary>
    Private Sub timer_lst_keyjump_Tick(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles timer_lst_keyjump.Tick

        timer_lst_keyjump.Stop()
        timer_lst_keyjump.Enabled = False
        lstKeyJump = ""
    End Sub

    ''' <summary>
    ''' One-shot timer: move_add runs only if exactly one row is still selected when it fires.
    ''' </summary>
    Private Sub timer_lst_focus_Tick(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles timer_lst_focus.Tick
        timer_lst_focus.Stop()
        timer_lst_focus.Enabled = False

        If lst.SelectedIndices.Count <> 1 Then Exit Sub

        move_add(CStr(lst.Items(lst.SelectedIndices.Item(0)).Tag))

    End Sub

    ''' <summary>
    ''' Both selection events lead into lst_SelectedIndexChanged, and both are muted while
    ''' lstSelectionHandlerActive is False; range changes cover shift-selection in virtual mode.
    ''' </summary>
    Private Sub lst_ItemSelectionChanged(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
                                         Handles lst.ItemSelectionChanged
        If lstSelectionHandlerActive Then lst_SelectedIndexChanged()
    End Sub

    Private Sub lst_VirtualItemsSelectionRangeChanged(ByVal sender As Object, _
                                                      ByVal e As System.Windows.Forms.ListViewVirtualItemsSelectionRangeChangedEventArgs) _
                                                      Handles lst.VirtualItemsSelectionRangeChanged
        If lstSelectionHandlerActive Then lst_SelectedIndexChanged()
    End Sub

    ''' <summary>
    ''' The central selection routine. It drops rows tagged "TRIAL", updates the selection count and
    ''' the delete button, then either follows a single selected object (address box, move_add,
    ''' attributes) or clears the follow-up for several rows.
    ''' </summary>
    Private Sub lst_SelectedIndexChanged()

        Dim i As Integer
        Dim strOldDn As String
        Dim hasTrialItem As Boolean = False

        lstSelectionHandlerActive = False

        ' The indices are copied into an ArrayList first, because deselecting a row changes
        ' SelectedIndices during the loop; the handler is off so these deselections do not reenter
        ' this routine.
        For Each i In New ArrayList(lst.SelectedIndices)
            If lst.Items(i).Tag = "TRIAL" Then
                lst.Items(i).Selected = False
                hasTrialItem = True
            End If
        Next

        lstSelectionHandlerActive = True

        ' The count label is shown only for two or more selected rows.
        If lst.SelectedIndices.Count < 2 Then
            lbl_status3.Text = ""
            lbl_status3.Visible = False

        Else
            lbl_status3.Visible = True
            lbl_status3.Text = CStr(lst.SelectedIndices.Count) & " objects selected"
        End If

        If lst.Focused Then btn_lst_delete.Enabled = Not G_readonlyLEX AndAlso _
                                                lst.Focused AndAlso _
                                                lst.SelectedIndices.Count > 0

        If disconnected Then Exit Sub

        ' Following the selection is skipped when nothing is selected, the tree has focus, the
        ' last right-click hit empty space, or a context-menu dialog just set ctxNewContainer.
        If Not (lst.SelectedIndices.Count = 0 OrElse _
        trv.Focused OrElse _
        lstEmptyClicked OrElse _
        ctxNewContainer) Then
            ' A pending focus timer is stopped, because this path calls move_add itself.
            timer_lst_focus.Stop()
            timer_lst_focus.Enabled = False

            If lst.SelectedIndices.Count > 1 Then
                If att_exploded Then collapse_att()
                cmb_adr.Text = ""
                cmb_adr.Tag = ""
                btn_lst_explode.Enabled = False

            Else
                btn_lst_explode.Enabled = True

                strOldDn = CStr(lst.Items(lst.SelectedIndices.Item(0)).Tag)

                ' Reselecting the same DN does nothing unless the panel was showing the tree item.
                If strOldDn = lstOldDn And Not attShowTrvItem Then Exit Sub

                lstOldDn = strOldDn
                attShowTrvItem = False
                move_add(strOldDn)

                adrChanged = False
                cmb_adr.Text = IIf(outNovDNs, get_novdn(strOldDn), strOldDn)
                cmb_adr.Tag = strOldDn

                adrChanged = False

                If att_exploded Then kick_att(Nothing, att, strOldDn, lst.Items(lst.SelectedIndices.Item(0)).ToolTipText, False)

            End If

        Else
            ' Clearing ctxNewContainer means it suppresses only one pass. If a TRIAL row was
            ' dropped, lstOldDn is cleared so the next real selection is always followed, and the
            ' attribute panel is emptied.
            ctxNewContainer = False

            If hasTrialItem Then
                lstOldDn = ""

                If att_exploded Then
                    attHighWater += 1
                    lbl_att.Text = "Attributes"
                    att.Items.Clear()
                End If
            End If
        End If

    End Sub

    Private Sub lst_BeforeLabelEdit(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.LabelEditEventArgs) _
                                   Handles lst.BeforeLabelEdit

        ' The old text is kept for lst_AfterLabelEdit, which compares it with the new label and
        ' uses it to find the matching tree node.
        oldLabelText = lst.Items(e.Item).Text

    End Sub

    Private Sub lst_AfterLabelEdit(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.LabelEditEventArgs) _
                                   Handles lst.AfterLabelEdit

        Dim neudn As String = ""
        Dim node As TreeNode
        Dim pdn As String = CStr(lst.Items(e.Item).Tag)
        Dim rdnPure As String = get_rdn_pure(lst.Items(e.Item).Tag)
        Dim vdr As DialogResult
        ' Label editing is switched off again, so it is only possible through F2. e.Label is
        ' Nothing when the edit is cancelled, and VB treats Nothing as equal to "", so both cases
        ' leave here.
        lst.LabelEdit = False
        If e.Label = "" Then Exit Sub

        ' The comparison is binary, so a rename that only changes letter case is sent too. A
        ' nonzero result (the texts differ) converts to True.
        If StrComp(oldLabelText, e.Label, CompareMethod.Binary) Then
            Me.Cursor = Cursors.AppStarting
            lbl_status2.Visible = True
            lbl_status2.Text = "Renaming object..."
            Me.Update()

            ' On success, neudn holds the object's new DN, which replaces the row's Tag.
            If rename_obj(ldapCon, _
                          lst.Items(e.Item).Tag, _
                          e.Label, _
                          False, _
                          neudn, _
                          ldapConInfo.ldapPageSize, _
                          Me, _
                          False, _
                          vdr, _
                          pgb_status2) Then

                lst.Items(e.Item).Tag = neudn

                ' For a container, the first child of the selected tree node whose text matches
                ' the old label (ignoring case here) is renamed, emptied, has its DNs patched to
                ' neudn and is reloaded; GoTo leaves the loop after that one match.
                If containerClasses.Contains(lst.Items(e.Item).ToolTipText) AndAlso Not IsNothing(trv.SelectedNode) Then
                    lbl_status1.Visible = True
                    lbl_status1.Text = "Adjusting tree..."
                    Me.Update()

                    If outDeepTree Then show_new_lst()

                    For Each node In trv.SelectedNode.Nodes
                        If node.Text = oldLabelText Then
                            node.Text = e.Label
                            node.Nodes.Clear()
                            patch_node_dn(node, node.Tag, neudn)
                            reload_subtree(Me, node, False, False)
                            GoTo jump1
                        End If
                    Next

jump1:
                End If

                If outDeepTree Then show_new_lst()

                ' The address box follows the renamed object's new DN.
                cmb_adr.Tag = neudn
                cmb_adr.Text = IIf(outNovDNs, get_novdn(neudn), neudn)

            Else ' rename failed
                ' On failure, the parent node and any child matching either the new or the old
                ' name are reloaded, the list is reread, and CancelEdit keeps the rejected text
                ' out of the row.
                If containerClasses.Contains(lst.Items(e.Item).ToolTipText) AndAlso Not IsNothing(trv.SelectedNode) Then
                    lbl_status1.Visible = True
                    lbl_status1.Text = "Adjusting tree..."
                    reload_node(Me, trv.SelectedNode, True, True, False)

                    For Each node In trv.SelectedNode.Nodes
                        If node.Text = e.Label OrElse node.Text = oldLabelText Then
                            reload_subtree(Me, node, False, False)
                        End If
                    Next

                End If

                show_new_lst()
                e.CancelEdit = True
            End If
            Me.Cursor = Cursors.Default
            lbl_status1.Text = ""
            lbl_status1.Visible = False
            lbl_status2.Text = ""
            lbl_status2.Visible = False
            Me.Update()
        End If
    End Sub

#End Region
#Region "controls"
    ''' <summary>
    ''' Does the same as F5, but without needing the list to have focus.
    ''' </summary>
    Private Sub btn_lst_reload_Click(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) _
                                     Handles btn_lst_reload.Click
        If lst.SelectedIndices.Count > 0 Then
            focusObj = lst.Items(lst.SelectedIndices.Item(0)).Tag
        End If

        If Not attShowTrvItem Then
            lstOldDn = ""
            att.Items.Clear()
        End If

        show_new_lst()
    End Sub

    ''' <summary>
    ''' Does nothing at the tree root. Otherwise it leaves deep-tree mode, collapses the current
    ''' node and selects its parent.
    ''' </summary>
    Private Sub btn_lst_up_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles btn_lst_up.Click
        If IsNothing(trv.SelectedNode) OrElse _
           IsNothing(trv.SelectedNode.Parent) Then Exit Sub
        outDeepTree = False
        btn_lst_up.Checked = False
        trv.SelectedNode.Collapse()
        trv.SelectedNode = trv.SelectedNode.Parent
        trv.SelectedNode.EnsureVisible()
    End Sub

    ''' <summary>
    ''' The menu is rebuilt each time it opens: the three fixed entries first, then entries built
    ''' from the filter files in the filter folder, which is created if it is missing.
    ''' </summary>
    Private Sub btn_lst_filter_DropDownOpening(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles btn_lst_filter.DropDownOpening

        Dim newMenuItem(-1) As ToolStripMenuItem
        Dim filterDirCtrl As DirectoryInfo

        btn_lst_filter.DropDownItems.Clear()
        btn_lst_filter.DropDownItems.AddRange(New ToolStripItem() {btn_lst_filter_empty, _
                                                                   btn_lst_filter_options, _
                                                                   sep_lst_filter})
        Try
            filterDirCtrl = New DirectoryInfo(G_storePath & C_filterSubDir)

            Try
                If Not filterDirCtrl.Exists Then filterDirCtrl.Create()

            Catch ex As Exception
                Dim errorMsg As New dlg_msgbox("LDAP Filter Error", _
                    "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", _
                    "Could not create filter directory." & vbCrLf & _
                    ex.Message, _
                    MsgBoxStyle.Critical, _
                    MsgBoxStyle.OkOnly, _
                    False, True, Me, _
                    325, 175, 45)
                errorMsg.ShowDialog()
                Exit Sub
            End Try

            ' build_ldap_filter_submenu fills newMenuItem; a nonzero Length converts to True, so
            ' an empty result adds nothing.
            build_ldap_filter_submenu("", 5, Me, newMenuItem)

            If newMenuItem.Length Then btn_lst_filter.DropDownItems.AddRange(newMenuItem)
        Catch ex As Exception
            Dim errorMsg As New dlg_msgbox("LDAP Filter Error", _
                "Could not load filter definitions" & vbCrLf & vbCrLf & "Error message was:", _
                "Could not read filter files." & vbCrLf & tidyError(ex), _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, True, Me, _
                325, 175, 45)
            errorMsg.ShowDialog()
            Exit Sub
        End Try
    End Sub

#End Region

End Class
