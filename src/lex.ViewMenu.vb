' Handles the View menu, list context menu and toolbar commands of the lex form. These commands
' choose, load and save the object list's column sets, show or hide panes, and toggle how names,
' binary values, empty attributes and multi-valued attributes are shown. Column changes rebuild
' three shared pieces of state. These are lstAttrColumns (column attribute names under keys 1, 2,
' 3...), lstAttributes (a comma list that starts with objectClass) and a header array with
' clm_object in slot 0, which is then passed to paint_new_columns. Display toggles flip a form
' flag and copy it to every matching menu item and button. They then rewrite the cached rows in
' lstCache, resort them and restore the selection by Tag. Option Compare Text makes =, <>, Select
' Case and InStr case-insensitive in this file.
Option Compare Text

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Four items share this handler. The two column-load items take the outer Else and load a
    ''' saved set. The two "more" items either open the field chooser or, when the check area of a
    ''' checked item is clicked, drop every custom column.
    ''' </summary>
    Private Sub mnu_view_fieldchooser_more_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_lst_more.Click, mnu_view_field_more.Click, ctx_lst_clmload.Click, mnu_view_clmload.Click
        ' Keys are consecutive integers from j, so Values return the standard attributes in the
        ' order they had in lstAttrColumns.
        Dim l_schema As New Collections.SortedList
        Dim l_col_set() As String = {}
        ' Slot 0 always holds clm_object; every rebuild below fills slots from 1 upward.
        Dim l_col_clm_old() As Windows.Forms.ColumnHeader = {clm_object}
        Dim i, j As Integer
        Dim l_hdr, l_hdr_new As Windows.Forms.ColumnHeader
        Dim l_load() As String = Nothing
        Dim l_ldap_attr As String
        Dim l_existing_fields As String
        Dim l_load_column_set As Boolean
        Dim l_fc_more_std_y, l_fc_more_cur_y As Integer
        Dim l_checked As Boolean

        If Not sender.Equals(ctx_lst_clmload) AndAlso Not sender.Equals(mnu_view_clmload) Then
            If sender.Equals(ctx_lst_more) Then
                ' Despite the variable name, this is the pointer's horizontal offset inside the
                ' context menu. It is used to tell a click on the check margin from a click on the
                ' item text.
                l_fc_more_cur_y = ctx_lst.PointToClient(windows.forms.control.MousePosition).X
                ' Example: with an item height of 22, offsets 0 to 23 on a checked item take the
                ' revert branch, and anything further right opens the chooser. sender is Object,
                ' so Checked is read late-bound.
                l_checked = If(l_fc_more_cur_y < ctx_lst_more.Bounds.Height + 2 AndAlso CBool(sender.Checked), True, False)
            Else
                ' Subtracting the View menu's left edge and the field-chooser width gives the same
                ' offset, measured from the left of the submenu that holds the "more" item.
                l_fc_more_cur_y = mnu_top.PointToClient(windows.forms.control.MousePosition).X - mnu_view.Bounds.Location.X - mnu_view_fieldchooser.Bounds.Width
                l_checked = If(l_fc_more_cur_y < mnu_view_field_more.Bounds.Height + 2 AndAlso CBool(sender.Checked), True, False)
            End If

            l_existing_fields = ""
            j = 0

            ' objectClass plus the standard attributes below form the fixed head of lstAttributes;
            ' chosen attributes are appended after it.
            l_existing_fields = "objectClass"
            ' get schema attributes for addition to existing display attributes
            For Each l_ldap_attr In lstAttrColumns.Values
                ' The listed standard attributes stay as fixed columns. Every other current column
                ' goes into l_col_set, which is passed to the chooser dialog.
                Select Case l_ldap_attr
                    Case "~~objectType~~", "modifyTimestamp", "modifiersName", "createTimestamp", "creatorsName"
                        l_schema.Add(j, l_ldap_attr)
                        j += 1

                        ' LCase lowers the value while the literal keeps a capital T. They still
                        ' compare equal because Option Compare Text makes <> case-insensitive, so
                        ' ~~objectType~~ gets a column but stays out of lstAttributes.
                        If Lcase(l_ldap_attr) <> "~~objectType~~" Then
                            l_existing_fields &= "," & l_ldap_attr
                        End If

                    Case Else
                        ' l_col_set starts empty, so its first name lands at index 0.
                        ReDim Preserve l_col_set(ubound(l_col_set) + 1)
                        l_col_set(ubound(l_col_set)) = l_ldap_attr
                End Select
            Next

            ' Cancelling the dialog leaves all columns and lists untouched.
            If Not l_checked Then
                Dim l_select_dialog As select_list_schema_dialog

                If sender.Equals(ctx_lst_more) Then
                    ' Places the dialog at the context menu's left edge, level with the "more"
                    ' item.
                    l_select_dialog = New select_list_schema_dialog(l_col_set, Me.ctx_lst.Bounds.Location.X, Me.ctx_lst.Bounds.Location.Y + +Me.ctx_lst_more.Bounds.Location.Y, 49, Me)
                Else
                    ' Screen position from the form location plus menu offsets, so the dialog
                    ' opens beside the field-chooser submenu.
                    l_select_dialog = New select_list_schema_dialog(l_col_set, Me.Location.X + mnu_view.Bounds.Location.X + mnu_view_fieldchooser.Width, _
                                                                    Me.Location.Y + mnu_view.Bounds.Location.Y + mnu_view_fieldchooser.Bounds.Location.Y + mnu_view_field_more.Bounds.Location.Y, 49, Me)
                End If

                If l_select_dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    lstAttrColumns.Clear()
                    ' ReDim to j gives j+1 slots: clm_object at 0 and the standard columns at
                    ' 1..j.
                    ReDim Preserve l_col_clm_old(j)
                    j = 0
                    ' repage columns and add to list control
                    lstAttributes = l_existing_fields
                    For Each l_ldap_attr In l_schema.Values
                        l_hdr = New Windows.Forms.ColumnHeader()
                        l_hdr.Text = mod_columns.lst_header_name(l_ldap_attr)
                        l_hdr.Tag = l_hdr.Text
                        l_col_clm_old(j + 1) = l_hdr
                        ' After Clear, keys run 1, 2, 3... in insertion order, which is the order
                        ' the save handler reads back.
                        lstAttrColumns.Add(lstAttrColumns.Count + 1, l_ldap_attr)
                        j += 1
                    Next

                    ' j continues from the standard columns and is incremented before each ReDim,
                    ' so each chosen attribute takes the next slot. With three standard columns
                    ' and two chosen, they land in slots 4 and 5 of a six-slot array. Chosen names
                    ' become header text as they are, without lst_header_name.
                    For i = 0 To l_select_dialog.lst.Items.Count - 1
                        j += 1
                        lstAttributes &= "," & l_select_dialog.lst.Items(i)
                        l_hdr_new = New Windows.Forms.ColumnHeader()
                        l_hdr_new.Text = l_select_dialog.lst.Items(i)
                        l_hdr_new.Tag = l_hdr_new.Text
                        ReDim Preserve l_col_clm_old(j)
                        l_col_clm_old(j) = l_hdr_new
                        lstAttrColumns.Add(lstAttrColumns.Count + 1, l_select_dialog.lst.Items(i))
                    Next

                    ' Clears the column-set name, which the load handler sets and the save handler
                    ' passes to save_column_set.
                    lstAttrSet = ""

                    paint_new_columns(Me, l_col_clm_old, True)
                End If
            Else ' revert to original attribute set
                ' Same rebuild as after the dialog but without chosen attributes, so only
                ' objectClass and the standard columns remain.
                lstAttrColumns.Clear()
                ReDim Preserve l_col_clm_old(j)
                j = 0
                ' add additional schema attributes to list attributes and update column header array
                lstAttributes = l_existing_fields
                For Each l_ldap_attr In l_schema.Values
                    l_hdr = New Windows.Forms.ColumnHeader()
                    l_hdr.Text = mod_columns.lst_header_name(l_ldap_attr)
                    l_hdr.Tag = l_hdr.Text
                    l_col_clm_old(j + 1) = l_hdr
                    lstAttrColumns.Add(lstAttrColumns.Count + 1, l_ldap_attr)
                    j += 1
                Next
                lstAttrSet = ""
                ' add additional columns to list view overiding any existing columns
                paint_new_columns(Me, l_col_clm_old, True)
            End If
        Else
            ' The open menu is closed before load_column_set runs.
            If sender.Equals(ctx_lst_clmload) Then
                ctx_lst.Close()
            Else
                mnu_view_fieldchooser.HideDropDown()
                mnu_view.HideDropDown()
            End If

            ' l_load starts as Nothing, so a True result must come with l_load filled for the loop
            ' below.
            l_load_column_set = load_column_set(l_load, lstAttrSet, Me)

            If l_load_column_set Then
                lstAttributes = "objectClass"
                lstAttrColumns.Clear()
                ' l_load.Length + 1 slots: clm_object at 0, loaded columns at 1..n.
                ReDim Preserve l_col_clm_old(l_load.Length)
                For i = 0 To l_load.Length - 1
                    ' Both sides are lowered, so ~~objectType~~ is excluded from lstAttributes
                    ' under any compare mode while still getting a header.
                    If l_load(i).ToLower <> "~~objectType~~".ToLower Then
                        lstAttributes &= "," & l_load(i)
                    End If
                    ' repage columns and add to list control
                    l_hdr = New Windows.Forms.ColumnHeader()
                    l_hdr.Text = mod_columns.lst_header_name(l_load(i))
                    l_hdr.Tag = l_hdr.Text
                    l_col_clm_old(i + 1) = l_hdr
                    lstAttrColumns.Add(lstAttrColumns.Count + 1, l_load(i))
                Next

                mod_columns.paint_new_columns(Me, l_col_clm_old, True)
            End If
        End If
    End Sub

    Private Sub mnu_view_clmsave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_lst_clmsave.Click, mnu_view_clmsave.Click
        ' Sized from the column count; with no columns the upper bound is -1 and the array is
        ' empty.
        Dim l_colset(lstAttrColumns.Count - 1) As String, l_ldap_attr As String, i As Integer = 0
        For Each l_ldap_attr In lstAttrColumns.Values
            l_colset(i) = l_ldap_attr
            i += 1
        Next

        ' Names and widths are saved by separate calls; lstAttrSet supplies the current set name.
        mod_loadsave.save_column_set(l_colset, Me, lstAttrSet)

        mod_columns.save_column_widths(Me)
    End Sub

    Private Sub mnu_view_clmload_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctx_lst_clmload.DropDownItemClicked, mnu_view_clmload.DropDownItemClicked
        Dim l_sr As System.IO.StreamReader = Nothing
        ' One text file per set, named after the clicked item, under the store path's column-set
        ' subfolder.
        Dim l_xmlfile As String = G_storePath & C_clmsetSubDir & "\" & e.ClickedItem.Text & ".txt"
        Dim l_load() As String = Nothing
        Dim i As Integer
        Dim l_col_clm_old() As Windows.Forms.ColumnHeader = {clm_object}, l_hdr As Windows.Forms.ColumnHeader
        Dim l_dlg_msgbox As dlg_msgbox

        ' Set before the file check, so the name is kept even when the file is missing.
        lstAttrSet = e.ClickedItem.Text

        If My.Computer.FileSystem.FileExists(l_xmlfile) Then
            l_sr = My.Computer.FileSystem.OpenTextFileReader(l_xmlfile)
            ' Trim strips spaces, CR and LF at both ends before splitting on CRLF. Example: "cn"
            ' CRLF "mail" CRLF CRLF becomes {"cn","mail"}. An empty file yields one empty name.
            l_load = Split(l_sr.ReadToEnd.Trim(" ", vbCr, vbLf), vbCrLf)
            l_sr.Close()
            lstAttributes = "objectClass"
            lstAttrColumns.Clear()
            ' Same slot layout as the other loaders: clm_object at 0, file entries from 1.
            ReDim Preserve l_col_clm_old(l_load.Length)
            For i = 0 To l_load.Length - 1
                ' Matches only because Option Compare Text makes the lowered value equal to the
                ' mixed-case literal.
                If LCase(l_load(i)) <> "~~objectType~~" Then
                    lstAttributes &= "," & l_load(i)
                End If

                ' repage columns and add to list control
                l_hdr = New Windows.Forms.ColumnHeader()
                l_hdr.Text = mod_columns.lst_header_name(l_load(i))
                l_hdr.Tag = l_hdr.Text
                l_col_clm_old(i + 1) = l_hdr
                lstAttrColumns.Add(lstAttrColumns.Count + 1, l_load(i))
            Next

            mod_columns.paint_new_columns(Me, l_col_clm_old, True)
        Else
            l_dlg_msgbox = New dlg_msgbox("Column Set Error", "Could not load column set definitions" & vbCrLf & vbCrLf & "Error message was:", _
                                          "Could not read column set file " & l_xmlfile, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me.ParentForm, 325, 175, 45)

            l_dlg_msgbox.ShowDialog()
        End If
    End Sub

    Private Sub mnu_view_attfilterdisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_filterdisplay.Click, mnu_view_attfilterdisplay.Click
        Dim l_dlg_options As dlg_options
        Dim i As Integer
        Dim l_dlgres As DialogResult = System.Windows.Forms.DialogResult.OK

        ' With a filter active, a prompt comes first. Cancel aborts, Retry clears the pending
        ' list, and any other result keeps it so selected names are added. With no filter active,
        ' l_dlgres stays OK and nothing is cleared.
        If ldapConInfo.ldapAttrFilterMode <> lexc.attFilterDisplayMode.None Then
            Dim l_dlg_att As New dlg_msgbox_att_filter(Me, ldapConInfo.ldapAttrFilterList)

            l_dlgres = l_dlg_att.ShowDialog()

            If l_dlgres = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        l_dlg_options = New dlg_options(Me)

        l_dlg_options.tbc.SelectedIndex = C_optionsTab_attrfilter
        ' Shown modeless through Visible, so this handler keeps filling the dialog's list while it
        ' is open.
        l_dlg_options.Visible = True

        If l_dlgres = Windows.Forms.DialogResult.Retry Then
            l_dlg_options.temp_attrFilterList.Clear()
        End If

        ' update hide attribute list with current selected attributes
        For i = 0 To att.SelectedItems.Count - 1
            If Not l_dlg_options.temp_attrFilterList.ContainsKey(att.SelectedItems(i).Text) Then
                l_dlg_options.temp_attrFilterList.Add(att.SelectedItems(i).Text, 0)
            End If
        Next

        ' With no filter active, the pending mode is set to 2 before the list is refreshed.
        If ldapConInfo.ldapAttrFilterMode = lexc.attFilterDisplayMode.None Then
            l_dlg_options.temp_attrFilterMode = 2
        End If

        l_dlg_options.list_attr_set(False)
    End Sub

    Private Sub mnu_view_jump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_jump.Click, mnu_view_jump.Click
        Dim l_dn As String = ""

        ' Reads SelectedItems(0), so at least one attribute item must be selected. l_dn is passed
        ' to containsDN and then opened by show_object.
        mru_add(att.SelectedItems(0).Tag)

        containsDN(att.SelectedItems(0), Nothing, Nothing, gotSchema, schIdx, l_dn)

        show_object(l_dn)
    End Sub

    Private Sub mnu_view_bars_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_view_adr.Click, mnu_view_buttons.Click, mnu_view_status.Click
        ' All three flags are read from the menu checks whichever item was clicked, then redraw
        ' lays out the form once.
        adressBar = mnu_view_adr.Checked
        toolBar = mnu_view_buttons.Checked
        statusBar = mnu_view_status.Checked
        redraw()
    End Sub

    Private Sub mnu_view_trv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_view_trv.Click
        ' Focus follows the pane: the tree gets it when shown, the object list when the tree is
        ' hidden.
        If mnu_view_trv.Checked Then
            explode_trv()
            trv.Focus()
        Else
            collapse_trv()
            lst.Focus()
        End If
    End Sub

    Private Sub mnu_view_att_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_view_att.Click
        If mnu_view_att.Checked Then
            explode_att()
        Else
            collapse_att()
        End If
    End Sub

    Private Sub mnu_view_deeptree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_lst_deeptree.Click, mnu_view_lst_deeptree.Click
        ' toggle show "branch" deep tree display in object list
        outDeepTree = Not outDeepTree

        ' Menu item and button mirror the same flag.
        mnu_view_lst_deeptree.Checked = outDeepTree
        btn_lst_deeptree.Checked = outDeepTree

        ' Rebuilt after the flag flips so build_ldap_filter sees the new value; show_new_lst then
        ' reloads the list.
        ldapFilter = build_ldap_filter(Me)

        ' Unless the attribute pane follows the tree item, it is emptied and lstOldDn reset so no
        ' attributes of an earlier list object remain.
        If Not attShowTrvItem Then
            lstOldDn = ""
            att.Items.Clear()
        End If

        show_new_lst()
    End Sub
    Private Sub mnu_view_friendly_novdns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_lst_friendly.Click, btn_lst_novdns.Click, mnu_view_lst_friendly.Click, mnu_view_lst_shownovdns.Click
        Dim i As Integer, trv_index As Integer, l_dict As New Collections.Hashtable, l_dn_temp As String

        ' Only one of the two flags flips per click; the syncing and rewriting below run for both.
        If sender.Equals(mnu_view_lst_friendly) OrElse sender.Equals(btn_lst_friendly) Then
            ' toggle show friendly names
            outFriendlyNames = Not outFriendlyNames
        Else
            ' toggle show novdns
            outNovDNs = Not outNovDNs

            ' The address bar is rewritten only when the user has not edited it, and it is always
            ' derived from Tag, which holds the unconverted DN. adrOthersChanging is True only
            ' around the assignment, marking the change as made here.
            If Not adrChanged Then
                ' update address bar dn
                adrOthersChanging = True
                cmb_adr.Text = IIf(outNovDNs, get_novdn(CStr(cmb_adr.Tag)), cmb_adr.Tag)
                adrOthersChanging = False
            End If
        End If

        ' propagate changes to view menu and buttons
        mnu_view_lst_friendly.Checked = outFriendlyNames
        btn_lst_friendly.Checked = outFriendlyNames
        mnu_view_lst_shownovdns.Checked = outNovDNs
        btn_lst_novdns.Checked = outNovDNs

        ' Selected rows are remembered by Tag because the resort below can move them to other
        ' indices.
        For Each trv_index In lst.SelectedIndices
            l_dict.Add(lst.Items(trv_index).Tag, 0)
        Next

        lbl_status2.Text = "Toggle Names..."
        Me.Update()

        For i = 0 To lstCache.Count - 1

            With CType(lstCache(i), LstSortWrapper)
                ' update first column (not stored in subitems)
                If outFriendlyNames Then
                    If outDeepTree Then
                        l_dn_temp = get_reverse_dn(.sortItem.Tag)
                    Else
                        l_dn_temp = get_rdn_pure(.sortItem.Tag)
                    End If
                Else
                    l_dn_temp = IIf(outNovDNs, get_novdn(.sortItem.Tag), .sortItem.Tag)
                End If

                .sortItem.Text = l_dn_temp

                ' update subsequent columns (stored in subitems)
                For trv_index = 1 To .sortItem.SubItems.Count - 1
                    ' Only subitems with a stored value, an N in Name and no array placeholder are
                    ' rewritten; an S also makes them follow friendly names. InStr follows Option
                    ' Compare Text, so lowercase letters match too.
                    If .sortItem.SubItems(trv_index).Tag.Length > 0 AndAlso InStr(.sortItem.SubItems(trv_index).Name, "N") <> 0 AndAlso InStr(.sortItem.SubItems(trv_index).Text, "_______ [ARRAY] _______") = 0 Then
                        If outFriendlyNames AndAlso InStr(.sortItem.SubItems(trv_index).Name, "S") <> 0 Then
                            .sortItem.SubItems(trv_index).Text = get_rdn_pure(.sortItem.SubItems(trv_index).Tag(0))
                        Else
                            .sortItem.SubItems(trv_index).Text = IIf(outNovDNs, get_novdn(.sortItem.SubItems(trv_index).Tag(0)), .sortItem.SubItems(trv_index).Tag(0))
                        End If

                    End If
                Next
            End With
        Next

        ' The virtual list is emptied before sorting and resized afterwards, so rows are requested
        ' again from the resorted lstCache.
        lst.VirtualListSize = 0
        If lst.Items.Count > 0 Then lst.Items.Clear()

        lst.BeginUpdate()
        ' Resorted by lstSortColumn because changed text can change the order.
        lstCache.Sort(0, lstCache.Count, New LstSortWrapper.SortComparer(True, lstSortColumn, Me))
        lst.VirtualListSize = lstCache.Count
        lst.EndUpdate()

        lbl_status2.Text = ""
        lst.Invalidate()
        Me.Update()

        ' A row's index in lstCache is its index in the virtual list, so matching Tags restores
        ' the old selection.
        For trv_index = 0 To lstCache.Count - 1
            If l_dict.ContainsKey(CType(lstCache(trv_index), LstSortWrapper).sortItem.Tag) Then
                lst.Items(trv_index).Selected = True
            End If
        Next
        Dim l_att_item As ListViewItem

        att.BeginUpdate()

        For Each l_att_item In att.Items
            ' The attribute pane gets both current flags, whichever one changed.
            toggle_att_dns(l_att_item, outNovDNs, outFriendlyNames, CLM_SIZE)
        Next

        att.EndUpdate()
    End Sub
    Private Sub mnu_view_hex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_lst_hex.Click, mnu_view_lst_hexout.Click, mnu_view_att_hexout.Click
        Dim trv_index As Integer, l_dict As New Collections.Hashtable, sid_str As String = Nothing
        Dim bin_ctr As Integer
        Dim l_att_item As ListViewItem

        ' toggle hex/ascii
        outHex = Not outHex

        ' propagate toggle to menu and button
        mnu_view_lst_hexout.Checked = outHex
        mnu_view_att_hexout.Checked = outHex
        btn_lst_hex.Checked = outHex

        ' only do this if there is at least one hex column
        If hexColumnThere Then
            ' Selection is remembered by Tag, as in the names toggle.
            For Each trv_index In lst.SelectedIndices
                l_dict.Add(lst.Items(trv_index).Tag, 0)
            Next

            lbl_status2.Text = "Toggle Names..."
            Me.Update()

            For trv_index = 0 To lstCache.Count - 1
                With CType(lstCache(trv_index), LstSortWrapper)
                    For bin_ctr = 1 To .sortItem.SubItems.Count - 1
                        ' Rows marked by the trial carry no values to convert.
                        If .sortItem.Tag <> "TRIAL" AndAlso .sortItem.SubItems(bin_ctr).Tag.Length > 0 Then
                            ' H columns switch Tag(0) between hex and ASCII. A columns show the
                            ' SID string only outside hex mode and only when decoding succeeds,
                            ' otherwise hex. A Name holding both letters takes the H branch.
                            If InStr(.sortItem.SubItems(bin_ctr).Name, "H") <> 0 AndAlso InStr(.sortItem.SubItems(bin_ctr).Text, "_______ [ARRAY] _______") = 0 Then
                                .sortItem.SubItems(bin_ctr).Text = IIf(outHex, octet_to_hexstr_blank_max(.sortItem.SubItems(bin_ctr).Tag(0)), octet_to_ascii_max(.sortItem.SubItems(bin_ctr).Tag(0)))
                            ElseIf InStr(.sortItem.SubItems(bin_ctr).Name, "A") <> 0 AndAlso InStr(.sortItem.SubItems(bin_ctr).Text, "_______ [ARRAY] _______") = 0 Then
                                If Not outHex AndAlso sidoctet_to_sidstring(.sortItem.SubItems(bin_ctr).Tag(0), sid_str) Then
                                    .sortItem.SubItems(bin_ctr).Text = sid_str
                                Else
                                    .sortItem.SubItems(bin_ctr).Text = octet_to_hexstr_blank_max(.sortItem.SubItems(bin_ctr).Tag(0))
                                End If
                            End If
                        End If
                    Next
                End With
            Next

            ' Same empty, resort and resize sequence as the names toggle.
            lst.VirtualListSize = 0
            If lst.Items.Count > 0 Then lst.Items.Clear()

            lst.BeginUpdate()
            lstCache.Sort(0, lstCache.Count, New LstSortWrapper.SortComparer(True, lstSortColumn, Me))
            lst.VirtualListSize = lstCache.Count
            lst.EndUpdate()

            lbl_status2.Text = ""
            lst.Invalidate()
            Me.Update()

            For trv_index = 0 To lstCache.Count - 1
                If l_dict.ContainsKey(CType(lstCache(trv_index), LstSortWrapper).sortItem.Tag) Then
                    lst.Items(trv_index).Selected = True
                End If
            Next
        End If

        ' The attribute pane is toggled even when the list has no hex column.
        att.BeginUpdate()

        For Each l_att_item In att.Items
            toggle_att_hex(l_att_item, outHex, CLM_SIZE)
        Next

        att.EndUpdate()
    End Sub
    Private Sub mnu_view_filled_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_att_filled_d.Click, btn_att_filled_r.Click, ctx_att_filled.Click, mnu_view_att_filled.Click
        outFilled = Not outFilled

        ' All four controls mirror the one flag.
        ctx_att_filled.Checked = outFilled
        btn_att_filled_d.Checked = outFilled
        btn_att_filled_r.Checked = outFilled
        mnu_view_att_filled.Checked = outFilled


        ' Attributes are redisplayed for the single selected row using its Tag and ToolTipText.
        ' With none or several selected, attObj and attObjClass are used instead, and nothing is
        ' redrawn when attObj is empty.
        If lst.SelectedIndices.Count = 1 Then
            kick_att(Nothing, att, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText, False)
        Else
            If attObj <> "" Then
                kick_att(Nothing, att, attObj, attObjClass, False)
            End If
        End If
    End Sub
    Private Sub mnu_view_multi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_att_multi_r.Click, btn_att_multi_d.Click, mnu_view_att_multi.Click
        Dim l_att_item As ListViewItem
        Dim l_rc As Boolean

        outMulti = Not outMulti

        btn_att_multi_r.Checked = outMulti
        btn_att_multi_d.Checked = outMulti
        mnu_view_att_multi.Checked = outMulti
        att.BeginUpdate()

        Dim l_done As Boolean = False
        ' Each True return abandons the For Each and starts a new pass from the first item. The
        ' loop ends only after a pass where every call returned False, so toggle_att_multi must
        ' eventually return False for each item.
        While Not l_done
            l_rc = False
            For Each l_att_item In att.Items
                If toggle_att_multi(l_att_item, l_att_item.Text, outMulti, outHex, attUseSchema, attSortColumn, False, outNovDNs, outFriendlyNames, Me, CLM_SIZE) Then
                    l_rc = True
                    Exit For
                End If
            Next
            l_done = (l_rc = False)
        End While
        att.EndUpdate()
    End Sub
End Class
