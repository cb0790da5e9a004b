' Handles the object list's filter buttons, column sorting and width tracking, and context menu,
' plus the key, mouse and focus events of the attribute list. The filter handlers set
' ldapFilterPure, derive ldapFilter from it, clear focusObj, lstOldDn and att, and then call
' show_new_lst to reload the list. Sorting reorders lstCache and recomputes lstKeyJumpStart, the
' first index after the leading block of container objects. kick_att raises a high-water counter,
' clears the target list and starts a background worker to fill it. Option Compare Text makes
' every string "=" and Select Case here case-insensitive, including the filter, column attribute
' and tree node comparisons.
Option Compare Text

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    '
    ' button jobs
    '

    Public Sub btn_lst_filter_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The filter file path comes from the clicked control's Tag, read late-bound through
        ' Object, and goes straight to OpenTextFileReader.
        Dim filterName As String = sender.Tag
        Dim ldapFilterFile As IO.StreamReader = Nothing

        Try
            ldapFilterFile = My.Computer.FileSystem.OpenTextFileReader(filterName)
            ' Only the first line of the file counts, trimmed; an empty file gives "" here.
            ldapFilterPure = If(ldapFilterFile.EndOfStream, "", ldapFilterFile.ReadLine.Trim)
            ' A blank first line falls back to the match-all filter, which also makes
            ' colorize_filter_button pick the plain icon.
            If ldapFilterPure = "" Then ldapFilterPure = "(objectClass=*)"
            ' The time syntax is applied before build_ldap_filter(Me) runs, so the form already
            ' holds the final ldapFilterPure when the full filter is built.
            ldapFilterPure = absolut_ldap_filter(ldapFilterPure, timeStringSyntax)
            ldapFilter = build_ldap_filter(Me)
            ' In search result mode the button is not recolored; the filter text goes into
            ' specialHeaderText after the Try block instead.
            If Not searchResultMode Then colorize_filter_button()
            ldapFilterFile.Close()
        Catch ioex As Exception
            ' The reader is closed in its own Try because it is still Nothing when opening failed,
            ' and that Close call would throw again.
            Try
                ldapFilterFile.Close()
            Catch
            End Try
            Dim msg As New dlg_msgbox("LDAP Filter Error", _
                                   "Could not read from filter file" & vbCrLf & vbCrLf & _
                                   "Error message was:", ioex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, _
                                   MsgBoxStyle.OkOnly, False, True, Me.ParentForm, 325, 175, 45)
            msg.ShowDialog()
            ' On error the sub returns before the list reset below, so the current list content
            ' stays on screen.
            Exit Sub
        End Try
        If searchResultMode Then
            specialHeaderText.Text = ldapFilterPure
        End If
        ' Clearing focusObj and lstOldDn and emptying att before show_new_lst makes the reload
        ' start with no remembered object or attribute view.
        focusObj = ""
        lstOldDn = ""
        att.Items.Clear()
        show_new_lst()
    End Sub

    Private Sub btn_lst_filter_empty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lst_filter_empty.Click

        ' Resets to the same match-all filter used as the fallback for an empty filter file.
        ' Unlike the file handler, it recolors the button in every mode.
        ldapFilterPure = "(objectClass=*)"
        ldapFilter = build_ldap_filter(Me)
        colorize_filter_button()
        focusObj = ""
        lstOldDn = ""
        att.Items.Clear()
        show_new_lst()
    End Sub

    Private Sub btn_lst_filter_options_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lst_filter_options.Click

        ' The options dialog is shown modeless with the object filter tab preselected.
        Dim options As New dlg_options(Me)
        options.tbc.SelectedIndex = C_optionsTab_objfilter
        options.Visible = True
    End Sub

    '
    ' listview events
    '

    Private Sub lst_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lst.ColumnClick
        Dim objCount As Integer
        Dim lstcount As Integer

        ' reset any colum's header
        lst.Columns(lstSortColumn).Text = lst.Columns(lstSortColumn).Tag
        ' set the sort order
        lst.Cursor = Cursors.WaitCursor
        ' The status text is shown only for more than 50 items. Update() repaints the form so the
        ' text appears before the sort blocks the UI thread.
        objCount = lst.Items.Count
        If objCount > 50 Then
            lbl_status2.Visible = True
            lbl_status2.Text = "Sorting objects..."
            Update()
        End If
        ' Clicking the current sort column flips the direction; any other column becomes the sort
        ' column in ascending order. Example: sorted by column 0, clicking column 2 sets column 2
        ' ascending, and a second click on column 2 makes it descending.
        If e.Column = lstSortColumn Then lstSortAsc = Not lstSortAsc Else lstSortColumn = e.Column : lstSortAsc = True

        ' soring means the contanierClasses occure everytime successively as a block on the top
        ' so we can use the sort position for Key Jump function.
        addSortArrow(Me)
        ' The selected indices are copied into an ArrayList first, because deselecting items
        ' changes SelectedIndices while it is being enumerated.
        For Each lstcount In New ArrayList(lst.SelectedIndices)
            lst.Items(lstcount).Selected = False
        Next

        lst.BeginUpdate()
        Try
            ' The whole cache is sorted through wrapper objects with a comparer built from the new
            ' column and direction; any exception from it is ignored and the method carries on.
            lstCache.Sort(0, lstCache.Count, New LstSortWrapper.SortComparer(lstSortAsc, lstSortColumn, Me))
        Catch : End Try

        ' Only an ascending sort on the first column puts container classes in a leading block.
        ' The loop stops at the first non-container entry. Example: 3 containers followed by users
        ' gives lstKeyJumpStart = 3. If every entry is a container, the loop runs out and leaves
        ' Count.
        If lstSortColumn = 0 AndAlso lstSortAsc Then
            For lstKeyJumpStart = 0 To lstCache.Count - 1
                If Not containerClasses.ContainsKey(DirectCast(lstCache(lstKeyJumpStart), LstSortWrapper).sortItem.ToolTipText) Then Exit For
            Next
        Else
            ' For any other sort the container block is not guaranteed, so key jumps start at
            ' index 0.
            lstKeyJumpStart = 0
        End If

        ' Only a non-virtual list holds its own items and must be cleared. A virtual list asks for
        ' items by index, so it reflects the re-sorted cache directly.
        If Not lst.VirtualMode Then lst.Items.Clear()
        If lst.SelectedIndices.Count = 1 Then lst.Items(lst.SelectedIndices(0)).EnsureVisible()
        lst.EndUpdate()
        lbl_status2.Text = ""
        lbl_status2.Visible = False
        Update()
        lst.Cursor = Cursors.Default
    End Sub

    Private Sub lst_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles lst.ColumnWidthChanged
        Dim i As Integer

        ' skip, when application is initiating via mod_loadsave.load_columns_for_objects() as the columns list does not exist yet
        If myColumnsLstChanging Then Exit Sub
        ' Widths go into the half-width array only when the attribute panel is exploded beside the
        ' list (not at the bottom); every other layout stores into the full-width array.
        If att_exploded And Not att_bottom Then
            For i = 0 To lst.Columns.Count - 1
                myColumnsLstHalf(i) = lst.Columns(i).Width
            Next
        Else
            For i = 0 To lst.Columns.Count - 1
                myColumnsLstFull(i) = lst.Columns(i).Width
            Next
        End If
        ' The sort arrow is drawn again because a width change affects the header.
        addSortArrow(Me)
    End Sub

    Private Sub ctx_lst_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_lst.Opening
        '
        ' there are three basic different context menues:
        ' 1: empty list area clicked
        ' 2: column header clicked
        ' 3: single or multiple items are selected
        '

        Dim c_attvis As Boolean = False
        Dim oneContainerOnly As Boolean
        Dim objectType_visible As Boolean = False
        Dim mTime_visible As Boolean = False
        Dim mName_visible As Boolean = False
        Dim cTime_visible As Boolean = False
        Dim cName_visible As Boolean = False
        Dim more_visible As Boolean = False
        Dim lstItem As ListViewItem
        Dim attrib As String

        ' While selecting or disconnected, the menu is cancelled and never shown.
        If selectMode Or disconnected Then
            e.Cancel = True
        Else
            ' Export and its separator are made visible again first, because earlier openings of
            ' the same shared items may have hidden them.
            ctx_lst_export.Visible = True
            ctx_lst_sep1.Visible = True
            ' lstEmptyClicked is set outside this handler. It is reset after use so the next
            ' opening runs header and item detection again.
            If lstEmptyClicked Then
                ' the listview context menue
                ctx_lst.ShowCheckMargin = False
                ' Each opening clears the menu and rebuilds it from the same item instances, so
                ' the three menus share the items and their visibility state.
                ctx_lst.Items.Clear()
                ' Read-only mode leaves out the create entry and its separator.
                If G_readonlyLEX Then
                    ctx_lst.Items.AddRange(New ToolStripItem() {ctx_lst_export, ctx_lst_sep1, _
                                                                ctx_lst_rootdse, ctx_lst_schema})
                Else
                    ctx_lst.Items.AddRange(New ToolStripItem() {ctx_lst_export, ctx_lst_sep1, _
                                                                ctx_lst_rootdse, ctx_lst_schema, _
                                                                ctx_lst_sep2, ctx_lst_create})
                End If
                ' With an empty list there is nothing to export, so export and its separator are
                ' hidden.
                ctx_lst_export.Visible = Not (lst.Items.Count = 0)
                ctx_lst_sep1.Visible = Not (lst.Items.Count = 0)
                lstEmptyClicked = False
            Else
                ' determine whether a column head or an empty area has been clicked
                If If(lst.Items.Count > 0, lst.PointToClient(MousePosition).Y < lstColumnHeight, _
                                            IsNothing(lst.GetItemAt(lst.PointToClient(MousePosition).X, _
                                                                  lst.PointToClient(MousePosition).Y))) Then
                    ' Header test: with items, a click whose client Y lies above lstColumnHeight
                    ' counts as the header; with no items, any point without an item counts.
                    ' Example: on an empty list GetItemAt returns Nothing, so the column menu
                    ' opens.
                    ctx_lst.ShowCheckMargin = True
                    ctx_lst.Items.Clear()
                    ctx_lst.Items.AddRange(New ToolStripItem() {ctx_lst_objecttype, ctx_lst_datemodified, _
                                                                ctx_lst_modifiersname, ctx_lst_datecreated, _
                                                                ctx_lst_creatorsname, ctx_lst_sep4, _
                                                                ctx_lst_more, ctx_lst_sep5, ctx_lst_clmload, ctx_lst_clmsave})

                    ' determine which column set is in use
                    For Each attrib In lstAttrColumns.Values
                        ' Each configured column attribute ticks its matching entry,
                        ' case-insensitively. Any attribute outside the five named ones ticks the
                        ' "more" entry instead.
                        Select Case attrib
                            Case "~~objectType~~" : objectType_visible = True
                            Case "modifyTimestamp" : mTime_visible = True
                            Case "modifiersName" : mName_visible = True
                            Case "createTimestamp" : cTime_visible = True
                            Case "creatorsName" : cName_visible = True
                            Case Else : more_visible = True
                        End Select
                    Next

                    ctx_lst_objecttype.Checked = objectType_visible
                    ctx_lst_datemodified.Checked = mTime_visible
                    ctx_lst_modifiersname.Checked = mName_visible
                    ctx_lst_datecreated.Checked = cTime_visible
                    ctx_lst_creatorsname.Checked = cName_visible

                    ctx_lst_more.Checked = more_visible
                    ctx_lst_more.Enabled = True
                    ' The column-set load entry gets its dropdown filled each time the header menu
                    ' opens.
                    show_column_set_pulldown(ctx_lst_clmload, Me)
                Else
                    ' an item has been clicked
                    ctx_lst.ShowCheckMargin = False
                    ' True only when exactly one item is selected and its ToolTipText, used here
                    ' as the object class, is a key of containerClasses.
                    oneContainerOnly = If(lst.SelectedIndices.Count = 1 AndAlso containerClasses.ContainsKey(lst.Items(lst.SelectedIndices(0)).ToolTipText), 1, 0) = 1
                    ctx_lst.Items.Clear()
                    If G_readonlyLEX Then
                        ctx_lst.Items.AddRange(New ToolStripItem() {ctx_lst_explore, ctx_lst_fav, ctx_lst_search, _
                                                                    ctx_lst_cmp_1, ctx_lst_cmp_2, ctx_lst_pipe, ctx_lst_sep1, _
                                                                    ctx_lst_export, ctx_lst_perm, ctx_lst_sep2, _
                                                                    ctx_lst_rootdse, ctx_lst_schema, ctx_lst_sep3, _
                                                                    ctx_lst_attribs})
                    Else
                        ctx_lst.Items.AddRange(New ToolStripItem() {ctx_lst_explore, ctx_lst_fav, ctx_lst_search, _
                                                                    ctx_lst_cmp_1, ctx_lst_cmp_2, ctx_lst_pipe, ctx_lst_sep1, _
                                                                    ctx_lst_export, ctx_lst_undelete, ctx_lst_password, _
                                                                    ctx_lst_perm, ctx_lst_sep2, _
                                                                    ctx_lst_rootdse, ctx_lst_schema, ctx_lst_sep3, _
                                                                    ctx_lst_delete, ctx_lst_move, ctx_lst_rename, _
                                                                    ctx_lst_attribs})
                    End If

                    ' Explore and favourites need exactly one selected object.
                    ctx_lst_explore.Visible = (lst.SelectedIndices.Count = 1)
                    ctx_lst_fav.Visible = (lst.SelectedIndices.Count = 1)
                    ' Search and both compare entries are hidden in search result mode and for
                    ' anything but a single selection. The second compare entry also needs
                    ' G_cmpObjDN to be non-empty, and its text comes from G_cmpLabel.
                    ctx_lst_search.Visible = If(searchResultMode OrElse lst.SelectedIndices.Count <> 1, 0, 1) = 1
                    ctx_lst_cmp_1.Visible = If(searchResultMode OrElse lst.SelectedIndices.Count <> 1, 0, 1) = 1
                    ctx_lst_cmp_2.Visible = If(searchResultMode OrElse lst.SelectedIndices.Count <> 1 OrElse G_cmpObjDN = "", 0, 1) = 1
                    ctx_lst_cmp_2.Text = G_cmpLabel
                    ' The pipe entry appears only when its submenu has entries.
                    ctx_lst_pipe.Visible = (ctx_lst_pipe.DropDownItems.Count > 0)

                    ' The separator shows only when all five entries above it are visible.
                    ' Example: a multiple selection hides explore, so the separator is hidden too.
                    ctx_lst_sep1.Visible = If(ctx_lst_explore.Visible AndAlso _
                                              ctx_lst_fav.Visible AndAlso _
                                              ctx_lst_search.Visible _
                                              AndAlso ctx_lst_cmp_1.Visible AndAlso ctx_lst_cmp_2.Visible, 1, 0) = 1
                    ' Undelete is offered only for dirType 2 while the tree's selected node reads
                    ' "deleted objects", compared in lower case.
                    ctx_lst_undelete.Visible = If(lst.SelectedIndices.Count > 0 AndAlso
                                                  dirType = 2 AndAlso Not IsNothing(trv.SelectedNode) AndAlso
                                                  trv.SelectedNode.Text.ToLower = "deleted objects", 1, 0) = 1

                    ' == determine to show the password manager
                    ctx_lst_password.Visible = Not disconnected AndAlso lst.Focused AndAlso lst.SelectedIndices.Count = 1 _
                            AndAlso (lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "user" _
                            OrElse lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "inetorgperson" _
                            OrElse lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "computer" _
                            OrElse lst.Items(lst.SelectedIndices(0)).ToolTipText.ToLower = "posixaccount")
                    ' == determine to show the permission tab
                    ctx_lst_perm.Visible = If(dirType = 2 AndAlso gotSchema AndAlso lst.SelectedIndices.Count = 1, 1, 0) = 1
                    ' Delete, move and the attribute entry accept any number of selected items,
                    ' while rename accepts exactly one.
                    ctx_lst_delete.Visible = lst.SelectedIndices.Count > 0
                    ctx_lst_move.Visible = lst.SelectedIndices.Count > 0
                    ctx_lst_rename.Visible = lst.SelectedIndices.Count = 1
                    ctx_lst_attribs.Visible = lst.SelectedIndices.Count > 0

                    lstEmptyClicked = False
                End If
            End If
        End If
    End Sub

    Private Sub ctx_lst_explore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctx_lst_explore.Click

        ' we need to clone .ouTree because otherwise on Win7 the .Viisible = True will
        ' reorder the tree, once an item is selected
        Dim newLEX As New lex(nextParent, False, False, Nothing, Nothing)
        ' The new window starts at the selected item's Tag and reuses nextParent's connection
        ' info, filter and linked-attribute handling. The menu shows explore only for a single
        ' selection, so SelectedIndices(0) exists here.
        newLEX.ldapFirstObj = lst.Items(lst.SelectedIndices(0)).Tag
        newLEX.ouTree = nextParent.ouTree.Clone
        newLEX.explore(nextParent.ldapConInfo, nextParent.ldapFilterPure, nextParent.ldapLinkedAttrHandling)
    End Sub

    ''' <summary>
    ''' ctx_lst_more is added to the menu only by the column header branch of ctx_lst_Opening, which
    ''' is what limits the F1 help to that menu.
    ''' </summary>
    Private Sub ctx_lst_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles ctx_lst.PreviewKeyDown
        ' F1 opens help while the column-header menu is showing.
        If e.KeyCode = Keys.F1 AndAlso ctx_lst_more.Visible Then mod_helper.online_help(Me, 101020205)
    End Sub

    Private Sub browse_to_subcontainer(ByVal containerName As String)

        Dim parts() As String
        Dim node, tmpnode As TreeNode
        Dim c As Integer
        Dim found As Boolean
        Dim msg As dlg_msgbox

        ' Deep tree mode walks from the root node. With raw DNs the name is first turned into the
        ' " / " path form by get_reverse_dn. parts(0) is skipped because the root node already
        ' stands for it. Example: "R / A / B" descends to child "A", then to its child "B".
        If outDeepTree Then
            If Not outFriendlyNames Then containerName = get_reverse_dn(containerName)
            parts = Split(containerName, " / ")
            tmpnode = trv.Nodes(0)
            For c = 1 To UBound(parts)
                found = False
                For Each node In tmpnode.Nodes
                    ' Node text is compared without regard to case because of Option Compare Text.
                    If node.Text = parts(c) Then tmpnode = node : found = True : Exit For
                Next
                ' A missing path step shows the error and returns without changing the selected
                ' node.
                If Not found Then
                    msg = New dlg_msgbox("Object Read Error", "Could not find container in the directory tree view:" & vbCrLf & _
                                                tailorString(ldapConInfo.ldapBase, 375) & vbCrLf & vbCrLf & _
                                                "Container not found. Maybe you should reload your Browser cache " & _
                                                "by pressing <F5> in the treeview panel.", "", MsgBoxStyle.Exclamation, _
                                                MsgBoxStyle.OkOnly, False, False, Me, 425, 140, 55)
                    msg.ShowDialog()
                    Exit Sub
                End If
            Next
            trv.SelectedNode = tmpnode
            trv.SelectedNode.EnsureVisible()
        Else
            ' Flat mode searches only the direct children of the currently selected tree node, so
            ' a node must be selected. With raw DNs the name is first reduced by get_rdn_pure.
            If Not outFriendlyNames Then containerName = get_rdn_pure(containerName)
            found = False
            For Each node In trv.SelectedNode.Nodes
                If node.Text = containerName Then
                    trv.SelectedNode = node
                    trv.SelectedNode.EnsureVisible()
                    found = True
                    Exit For
                End If
            Next
            If Not found Then
                msg = New dlg_msgbox("Object Read Error", "Could not find container in the directory tree view:" & vbCrLf & _
                                            tailorString(containerName, 375) & vbCrLf & vbCrLf & _
                                            "Container not found. Maybe you should reload your Browser cache " & _
                                            "by pressing <F5> in the treeview panel.", "", MsgBoxStyle.Exclamation, _
                                            MsgBoxStyle.OkOnly, False, False, Me, 425, 140, 55)
                msg.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Because string comparison is case-insensitive here, any casing of the match-all filter still
    ''' gets the plain icon.
    ''' </summary>
    Public Sub colorize_filter_button()
        ' mark the filter button's expert mode to let the user see easily if he is working with a complex filter
        If ldapFilterPure = "(objectClass=*)" Then
            btn_lst_filter.Image = My.Resources.Cmd_Filter
        Else
            btn_lst_filter.Image = My.Resources.Cmd_FilterBold
        End If
    End Sub

    Public Sub kick_att(ByVal parentAtt As lexatt, ByVal parentList As ListView, ByVal objDN As String, ByVal objClass As String, ByVal scrollToOldOffset As Boolean)
        Dim ThreadWorker As get_att_worker
        Dim oldTopItemIndex As Integer

        ' The counter raised is the form's own when no parentAtt is given, otherwise parentAtt's.
        ' It rises by one on every call, before any worker is created.
        If parentAtt Is Nothing Then attHighWater += 1 Else parentAtt.attHighWater += 1
        If IsNothing(parentAtt) Then
            ' The top item index is read before parentList is cleared below, since clearing loses
            ' the scroll position. It stays 0 when no restore is asked for or the list is empty.
            ' The worker is told whether objDN matches the object already shown in attObj.
            oldTopItemIndex = If(scrollToOldOffset AndAlso att.Items.Count > 0, att.TopItem.Index, 0)
            ThreadWorker = New get_att_worker(Me, parentAtt, objDN, objClass, _
                                              attObj = objDN, False, False, oldTopItemIndex, False)
        Else
            ThreadWorker = New get_att_worker(Me, parentAtt, objDN, objClass, _
                                              False, False, False, 0, False)

        End If
        ' The list is emptied before the worker starts, so it stays empty until the worker fills
        ' it.
        parentList.Items.Clear()
        If Not IsNothing(parentAtt) Then parentAtt.attWorking = True
        ThreadWorker.workerThread.RunWorkerAsync()
    End Sub

    '
    ' kicking listview types
    '

    Private Sub att_Key(ByVal sender As Object, ByVal e As KeyEventArgs) Handles att.KeyDown
        Dim ldapObjAsString As String = ""
        Dim item As ListViewItem
        Dim edt As dlg_editbox

        Select Case e.KeyCode
            Case Keys.A 'CtrlA
                If ModifierKeys = Keys.Control Then
                    For Each item In att.Items
                        item.Selected = True
                    Next
                End If
            Case Keys.C 'CtrlC
                If ModifierKeys = Keys.Control Then mnu_edit_copy_attvalue_Click(Nothing, Nothing)
            Case Keys.D 'CtrlD
                If ModifierKeys = Keys.Control Then mnu_edit_copy_attname_Click(Nothing, Nothing)
            Case Keys.J 'jump to object
                ' Ctrl+J jumps only for a single selected value whose Tag has none of the bits
                ' &H2D0 set and in which containsDN finds a DN.
                If ModifierKeys = Keys.Control AndAlso att.SelectedItems.Count = 1 _
                   AndAlso (att.SelectedItems(0).Tag And &H2D0) = 0 AndAlso containsDN(att.SelectedItems(0), Nothing, Nothing, _
                                                                                     gotSchema, schIdx, ldapObjAsString) _
                Then mnu_view_jump_Click(Nothing, Nothing)
            Case Keys.V 'CtrlV
                ' Pasting needs an object loaded in the attribute view, meaning attObj is not
                ' empty.
                If ModifierKeys = Keys.Control AndAlso attObj <> "" Then mnu_edit_paste_Click(Nothing, Nothing)
            Case Keys.F2 'quick edit
                If Not G_readonlyLEX AndAlso att.SelectedItems.Count = 1 Then mnu_edit_quick_Click(Nothing, Nothing)
            Case Keys.F5 'refresh
                ' F5 reloads the current object and asks kick_att to restore the previous scroll
                ' offset.
                If Not disconnected AndAlso attObj <> "" Then kick_att(Nothing, att, attObj, attObjClass, True)
            Case Keys.Space
                ctx_att_multi_Click(Nothing, Nothing)
            Case Keys.Enter
                If Not G_readonlyLEX AndAlso att.SelectedItems.Count = 1 Then edit_attribute(Me, Nothing, Nothing, att.SelectedItems(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
            Case Keys.Oemplus, Keys.Add
                ' Adding a value is offered without schema, or when the schema does not mark the
                ' selected attribute single-valued. Ctrl+plus is excluded, and keySuppress is set
                ' before the handler runs.
                If Not G_readonlyLEX AndAlso ModifierKeys <> Keys.Control AndAlso att.SelectedItems.Count = 1 AndAlso (Not gotSchema OrElse Not isSingle(schIdx, att.SelectedItems(0).Text)) Then keySuppress = True : mnu_edit_addmember_Click(Nothing, Nothing)
            Case Keys.Insert
                ' Insert opens a modeless edit box for the object currently shown in attObj.
                If Not G_readonlyLEX Then edt = New dlg_editbox(Me, Nothing, Nothing, attObj, Nothing, attObjClass, CLM_SIZE, False, True, True) : edt.Visible = True
            Case Keys.Delete
                If Not G_readonlyLEX AndAlso att.SelectedItems.Count > 0 Then keySuppress = True : mnu_edit_removeatt_Click(Nothing, Nothing)
            Case Keys.OemMinus, Keys.Subtract
                ' Minus removes only a single selected value whose Tag has bit &H8 set and bits
                ' &H30 clear.
                If Not G_readonlyLEX AndAlso att.SelectedItems.Count = 1 _
                    AndAlso (att.SelectedItems(0).Tag And &H8) <> 0 _
                    AndAlso (att.SelectedItems(0).Tag And &H30) = 0 _
                Then keySuppress = True : mnu_edit_removeatt_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Alt plus left click toggles the hex view of the first selected value when its Tag has bit
    ''' &amp;H2 set. Tag bit &amp;H4 passes the current display state to toggle_att_hex.
    ''' </summary>
    Private Sub att_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles att.MouseClick
        ' functional equal to line double click
        If att.SelectedItems.Count > 0 AndAlso ModifierKeys = Keys.Alt And e.Button = Windows.Forms.MouseButtons.Left _
                AndAlso (att.SelectedItems(0).Tag And &H2) <> 0 _
        Then toggle_att_hex(att.SelectedItems(0), (att.SelectedItems(0).Tag And &H4) <> 0, CLM_SIZE)
    End Sub

    Private Sub att_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles att.MouseDoubleClick
        If att.SelectedItems.Count = 1 Then edit_attribute(Me, Nothing, Nothing, att.SelectedItems(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    Private Sub att_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles att.Enter
        ' For a single selection, add is enabled only when the attribute may hold more values.
        ' Remove is enabled for any selection unless the form is read-only.
        If att.SelectedItems.Count = 1 Then
            btn_att_add_d.Enabled = Not G_readonlyLEX AndAlso (Not gotSchema OrElse Not isSingle(schIdx, att.SelectedItems(0).Text))
            btn_att_remove_d.Enabled = Not G_readonlyLEX
        Else
            btn_att_add_d.Enabled = False
            btn_att_remove_d.Enabled = Not G_readonlyLEX AndAlso att.SelectedItems.Count <> 0
        End If
        ' The _r buttons always copy the state of the _d buttons.
        btn_att_add_r.Enabled = btn_att_add_d.Enabled
        btn_att_remove_r.Enabled = btn_att_remove_d.Enabled
    End Sub

    Private Sub att_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles att.Leave
        ' Leaving the attribute list disables all four add and remove buttons. att_Enter enables
        ' them again when focus returns.
        btn_att_add_r.Enabled = False
        btn_att_add_d.Enabled = False
        btn_att_remove_r.Enabled = False
        btn_att_remove_d.Enabled = False
    End Sub

End Class
