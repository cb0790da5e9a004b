' Event handlers for the attribute window, which shows one directory object's attributes or, in
' compare mode, two objects side by side in attLi and attRe. Load copies display options from
' parentLex, then builds either the compare layout or the single-list/text layout. FormClosed
' writes some of those options back. The Enter handlers repoint the shared fields (att, ldapCon,
' objDN, schIdx and so on) at whichever list last got focus, and the key, selection and mouse
' handlers act through those fields. keySuppress links KeyDown to the next KeyPress,
' othersAreChanging guards selection mirroring, and oldPos together with paintComplete drive
' scroll synchronisation in the subclass hook handler. With Option Compare Text, every string
' comparison here, such as "---" or "rootDSE", ignores case.
Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.ComponentModel
Imports LEX.SubClassing
Imports System.DirectoryServices

Partial Public Class lexatt
    Inherits Form

    ''' <summary>
    ''' Builds the window in one of two layouts chosen by cmpMode, and sets paintComplete only as
    ''' its final step, so the hook handler does not synchronise scrolling before setup ends.
    ''' </summary>
    Private Sub lexatt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cnt As Integer

        ' Works on local copies of the parent's display options; only outText, widthOut and
        ' outOnlyValues are written back in FormClosed.
        outText = parentLex.outText
        outHex = parentLex.outHex
        outMulti = parentLex.outMulti
        widthOut = parentLex.widthOut
        outFilled = parentLex.outFilled
        outOnlyValues = parentLex.outOnlyValues
        outFriendlyNames = parentLex.outFriendlyNames
        outNovDNs = parentLex.outNovDNs
        attSortAsc = parentLex.attSortAsc
        attSortColumn = parentLex.attSortColumn
        CLM_SIZE = parentLex.CLM_SIZE
        ' Subclasses the left list so its messages reach lexatt_Handler; in compare mode the right
        ' list gets its own hook as well.
        att_hook = New Hook(attLi.Handle)
        att_hook.subClass = True
        '### dummy is used to paint textboxes in the same font
        txtDummy = New TextBox
        '################
        focusSearch = att

        If cmpMode Then
            '################
            'subclassing because we need to synchronise listview components
            cmp_hook = New Hook(attRe.Handle)
            cmp_hook.subClass = True
            ' Records the starting scroll position as the baseline that the hook handler compares
            ' each new position against.
            oldPos = mod_helper.GetScrollPos(attLi.Handle, 1)
            '################
            Me.Text = "Compare Objects"
            attLi.Columns.Remove(column_type)
            attLi.Columns.Remove(column_single)
            attLi.Columns.Remove(column_must)
            attLi.Columns.Remove(column_ro)
            attLi.Columns.Remove(column_op_idx)
            ' With the type, single, must, ro and op_idx columns removed, only two columns remain,
            ' so CLM_SIZE is forced to 2 to match.
            CLM_SIZE = 2
            txtatt = New RichTextBox
            autoWidth = False
            widthOut = 32
            outText = False
            attSortAsc = True
            attSortColumn = 0
            lbl_text.Visible = False
            attLi.HideSelection = False
            attRe.HideSelection = False
            btn_compare.Visible = False
            btn_only_values.Visible = False
            btn_width.Visible = False
            ' A filter button shows as checked whenever that side's filter mode is anything other
            ' than no_filter.
            btn_filter_r.Checked = If(ldapConInfoRe.ldapAttrFilterMode = LDAP_attr_filter_mode.no_filter, False, True)
            btn_filter_l.Checked = If(ldapConInfoLi.ldapAttrFilterMode = LDAP_attr_filter_mode.no_filter, False, True)
            timer_ro_buttons.Enabled = True
            timer_ro_buttons.Start()
            ' A non-zero startSize means a position and size were handed in, and they take
            ' priority over the stored global window size.
            If startSize.Width <> 0 Then
                Me.StartPosition = FormStartPosition.Manual
                Me.Location = startPos
                Me.Size = startSize
                Me.WindowState = startWindowState
            Else
                Me.Size = New Size(G_cmpWindowWidth, G_cmpWindowHeight)
                If G_cmpWindowMax Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                pnl_split.SplitterDistance = G_cmpWindowSplitter
            End If
            'need to set column width after window is set to actual size
            For cnt = 0 To attLi.Columns.Count - 1
                ' Widths are taken by column index, so the global arrays must hold at least as
                ' many entries as the columns left after the removals above.
                attLi.Columns(cnt).Width = G_cmpWindowColumnsLeft(cnt)
            Next
            For cnt = 0 To attRe.Columns.Count - 1
                attRe.Columns(cnt).Width = G_cmpWindowColumnsRight(cnt)
            Next
            btn_filled.Checked = outFilled
            ' The filled toggle is only offered when at least one of the two sides uses schema
            ' information.
            btn_filled.Visible = If(attUseSchemaLi OrElse attUseSchemaRe, True, False)
            btn_novdns.Checked = outNovDNs
            btn_friendly.Checked = outFriendlyNames
            btn_hex.Checked = outHex
            btn_multi.Checked = outMulti
            lbl_left.Text = objDNLi
            ' Each side's header icon is chosen from its object class, using that side's parent
            ' window.
            pic_left.Image = img_lst.Images(mod_helper_types.classIcon(objClassLi, parentLexLi))
            lbl_right.Text = objDNRe
            pic_right.Image = img_lst.Images(mod_helper_types.classIcon(objClassRe, parentLexRe))
        Else
            ' Collapsing the second split panel hides the right list, so only attLi or the text
            ' box is visible.
            pnl_split.Panel2Collapsed = True
            btn_choose_left.Visible = False
            lbl_left.Visible = False
            pnl_left_header.Visible = False
            pnl_left_buttons.Height = 30
            '##################### Set Text Attribute
            txtatt = New RichTextBox
            txtatt.ScrollBars = RichTextBoxScrollBars.Both
            txtatt.ReadOnly = False
            txtatt.MaxLength = 2000000
            txtatt.Multiline = True
            txtatt.WordWrap = False
            txtatt.AcceptsTab = True
            txtatt.Dock = DockStyle.Fill
            txtatt.AcceptsTab = True
            ' Sets a single tab stop at 90 pixels, so tab-separated name and value text lines up
            ' in a column.
            txtatt.SelectionTabs = New Integer(0) {90}
            standardFont = txtatt.Font
            '################################################
            txtDummy.Dock = DockStyle.Fill
            txtDummy.Multiline = True
            txtDummy.ReadOnly = False
            txtDummy.Font = C_font_courier
            If startSize.Width <> 0 Then
                Me.StartPosition = FormStartPosition.Manual
                Me.Location = startPos
                Me.Size = startSize
                Me.WindowState = startWindowState
            Else
                Me.Size = New Size(G_attWindowWidth, G_attWindowHeight)
                If G_attWindowMax Then
                    Me.WindowState = FormWindowState.Maximized
                End If
            End If
            If parentLex.dirType = lexDirTypes.ADS Then
                column_op_idx.Text = "Idx"
            End If
            ' IIf evaluates both branches, so get_rdn_pure runs on objDNLi even when the class is
            ' rootDSE and the title becomes just "rootDSE".
            Me.Text = IIf(objClassLi <> "rootDSE", get_rdn_pure(objDNLi), "rootDSE") & " - LEX"
            lbl.Text = objDNLi
            lbl_status.Text = ""
            '#############
            btn_filled.Checked = outFilled
            btn_filled.Visible = attUseSchemaLi
            btn_add_attribute_li.Visible = Not outText
            btn_add_member_li.Visible = Not outText
            btn_att_remove_li.Visible = Not outText
            btn_novdns.Visible = Not outText
            btn_novdns.Checked = outNovDNs
            btn_friendly.Visible = Not outText
            btn_friendly.Checked = outFriendlyNames
            btn_hex.Checked = outHex
            btn_hex.Visible = Not outText
            btn_multi.Checked = outMulti
            btn_multi.Visible = Not outText
            btn_filter_l.Visible = Not outText
            btn_filter_l.Checked = If(ldapConInfoLi.ldapAttrFilterMode = LDAP_attr_filter_mode.no_filter, False, True)
            btn_compare.Visible = Not outText
            btn_only_values.Checked = outOnlyValues
            btn_only_values.Visible = outText
            btn_width.Visible = outText
            '#############
            For cnt = 0 To attLi.Columns.Count - 1
                ' IIf evaluates both array lookups, so both the schema and the pure width arrays
                ' must have an entry for every column index.
                attLi.Columns(cnt).Width = IIf(attUseSchemaLi, G_attWindowColumnsSchema(cnt), G_attWindowColumnsPure(cnt))
            Next
            ' Widths are set before the schema-only columns are removed, so indexes line up with
            ' the full column layout.
            If attUseSchemaLi = False Then
                attLi.Columns.Remove(column_type)
                attLi.Columns.Remove(column_single)
                attLi.Columns.Remove(column_must)
                attLi.Columns.Remove(column_ro)
                attLi.Columns.Remove(column_op_idx)
                CLM_SIZE = 2
            End If
            ' A width of 0 means automatic width; any value not listed here leaves every width
            ' button unchecked.
            Select Case widthOut
                Case 0
                    autoWidth = True
                    auto_adjust_width()
                    btn_width_auto.Checked = True
                Case 8
                    btn_width_8.Checked = True
                Case 10
                    btn_width_10.Checked = True
                Case 16
                    btn_width_16.Checked = True
                Case 20
                    btn_width_20.Checked = True
                Case 32
                    btn_width_32.Checked = True
                Case 64
                    btn_width_64.Checked = True
            End Select
            ' In text mode the list is taken out of the panel and the text box is put in its place
            ' at column 0, row 2.
            If outText Then
                pnl_left.Controls.Remove(attLi)
                pnl_left.Controls.Add(txtatt, 0, 2)
                lbl_text.ForeColor = SystemColors.ControlText
            Else
                lbl_text.ForeColor = SystemColors.InactiveCaption
            End If
            ' The read-only button timer only runs when a list is shown; in text mode it is never
            ' started.
            If outText = False Then
                timer_ro_buttons.Enabled = True
                timer_ro_buttons.Start()
            End If
            '################################
        End If ' cmp/att
        'in dontsort mode we allow for longer names that can fit at once
        If G_attDontSort Then
            ' Lets the status label grow to fit longer text instead of keeping its fixed size.
            lbl_status.AutoSize = True
        End If
        ' Set only after all layout work is done; lexatt_Handler ignores paint messages until this
        ' is true.
        paintComplete = True

    End Sub

    ''' <summary>
    ''' F1 opens a different help topic for compare mode, text mode and list mode, and F5 reloads
    ''' the attributes.
    ''' </summary>
    Private Sub lexatt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        '#################### INTERCEPT KEYS ###########################
        Select Case e.KeyCode
            Case Keys.F1
                If cmpMode Then
                    online_help(Me, 111000000)
                ElseIf outText Then
                    online_help(Me, 101020705)
                Else
                    online_help(Me, 101020700)
                End If
            Case Keys.F5                'refresh attributes
                reload_att()
        End Select

    End Sub

    ''' <summary>
    ''' Compare mode never writes outText or widthOut back to the parent. Auto width is stored as 0,
    ''' which Load turns back into autoWidth. Compare-mode column widths go into the globals that
    ''' Load reads.
    ''' </summary>
    Private Sub lexatt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not cmpMode Then
            parentLex.outText = outText
            parentLex.widthOut = IIf(autoWidth, 0, widthOut)
        End If
        ' outOnlyValues is returned to the parent in both modes.
        parentLex.outOnlyValues = outOnlyValues
        If cmpMode Then
            Dim cnt As Integer
            For cnt = 0 To attLi.Columns.Count - 1
                G_cmpWindowColumnsLeft(cnt) = attLi.Columns(cnt).Width
            Next
            For cnt = 0 To attRe.Columns.Count - 1
                G_cmpWindowColumnsRight(cnt) = attRe.Columns(cnt).Width
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shared by both hooks, so m.HWnd decides which list is the source; DebuggerStepThrough keeps
    ''' the debugger from stepping into this frequently called routine.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub lexatt_Handler(ByRef m As System.Windows.Forms.Message) Handles att_hook.CallBackProc, cmp_hook.CallBackProc

        ' Any message 276 or 277 on a hooked list ends an open in-place edit first.
        If inPlaceEdit AndAlso (m.Msg = 276 Or m.Msg = 277) Then
            close_inplace_edit(Me, True)
        End If
        ' Scroll sync only runs in compare mode after Load has finished, and only for message 15.
        If cmpMode AndAlso paintComplete = True Then
            If m.Msg = 15 Then
                Dim scr_handle, scr_handle_other As IntPtr
                Dim pos As IntPtr
                Dim newPos As Integer
                Dim cnt As Integer

                ' Whichever list produced the message is the source; the other list is scrolled to
                ' follow it.
                If m.HWnd.ToInt32 = attLi.Handle.ToInt32 Then
                    scr_handle = attLi.Handle
                    scr_handle_other = attRe.Handle
                Else
                    scr_handle = attRe.Handle
                    scr_handle_other = attLi.Handle
                End If
                ' oldPos is shared by both lists, so it always holds the last position seen on
                ' whichever list was painted last.
                pos = GetScrollPos(scr_handle, 1)
                If (pos <> oldPos) Then
                    ' The difference gives the number of steps to copy; for example oldPos 3 and
                    ' pos 7 gives 4, so message 277 is sent four times with wParam 1, and a drop
                    ' from 7 to 5 sends it twice with wParam 0.
                    newPos = pos.ToInt32 - oldPos.ToInt32
                    ' Both hooks are switched off while the other list is being scrolled by
                    ' SendMessage.
                    att_hook.subClass = False
                    cmp_hook.subClass = False
                    If newPos < 0 Then
                        For cnt = 0 To -newPos - 1
                            SendMessage(scr_handle_other, 277, 0, 0)
                        Next
                    Else
                        For cnt = 0 To newPos - 1
                            SendMessage(scr_handle_other, 277, 1, 0)
                        Next
                    End If
                End If
                ' The baseline and both hooks are restored after every paint message, even when
                ' the position did not change.
                oldPos = pos
                att_hook.subClass = True
                cmp_hook.subClass = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' While a child dialog has disabled this form, activating the form brings that dialog forward
    ''' instead.
    ''' </summary>
    Private Sub lexatt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.Enabled = False AndAlso Not IsNothing(childDlg) Then
            ' Setting TopMost on and then off raises the dialog above other windows without
            ' leaving it pinned on top.
            childDlg.TopMost = True
            childDlg.TopMost = False
            childDlg.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts act on att, the list that last received focus, and most of them do nothing while
    ''' text mode is on.
    ''' </summary>
    Private Sub att_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles attLi.KeyDown, attRe.KeyDown
        Dim dn As String = ""
        Dim obj As ListViewItem
        Dim dlg As dlg_editbox

        Select Case e.KeyCode

            Case Keys.A

                ' Ctrl must be the only modifier held; Ctrl+Shift+A and similar combinations fall
                ' through.
                If Control.ModifierKeys = Keys.Control Then
                    For Each obj In att.Items
                        obj.Selected = True
                    Next
                End If

            Case Keys.C

                If outText = False Then
                    If Control.ModifierKeys = Keys.Control Then
                        ctx_att_copy_value_Click(Nothing, Nothing)
                    End If
                End If

            Case Keys.D

                If outText = False Then
                    If Control.ModifierKeys = Keys.Control Then
                        ctx_att_cpy_name_Click(Nothing, Nothing)
                    End If
                End If

            Case Keys.J

                If outText = False Then
                    If Control.ModifierKeys = Keys.Control Then
                        If att.SelectedItems.Count = 1 Then
                            ' The jump is only offered when none of the Tag bits in 976 are set
                            ' and containsDN finds a DN in the single selected item.
                            If (att.SelectedItems.Item(0).Tag And 976) = 0 Then
                                If containsDN(att.SelectedItems.Item(0), Nothing, Nothing, gotSchema, schIdx, dn) Then
                                    ctx_att_jump_Click(Nothing, Nothing)
                                End If
                            End If
                        End If
                    End If
                End If

            Case Keys.V

                If outText = False Then
                    If Control.ModifierKeys = Keys.Control Then
                        pasteAttribute(ldapCon, objDN, schIdx, gotSchema, parentLex.dirType, parentLex.ldapLinkedAttrHandling)
                    End If
                End If

            Case Keys.F2

                If outText = False AndAlso G_readonlyLEX = False Then
                    If att.SelectedItems.Count = 1 Then
                        ' Records whether the edit was started from the right list, so that side
                        ' can be identified after the edit.
                        quickEditWasInCmp = attRe.Focused
                        edit_attribute(parentLex, Me, Nothing, att.SelectedItems.Item(0), True, outFriendlyNames, outNovDNs, CLM_SIZE)
                    End If
                End If

            Case Keys.Space

                If outText = False Then
                    ' Space toggles the multi-value view only when exactly one row is selected.
                    If att.SelectedItems.Count <> 1 Then Exit Sub
                    ctx_att_multi_Click(Nothing, Nothing)
                End If

            Case Keys.Enter, Keys.Return

                If outText = False AndAlso G_readonlyLEX = False Then
                    If att.SelectedItems.Count = 1 Then
                        edit_attribute(parentLex, Me, Nothing, att.SelectedItems.Item(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
                    End If
                End If

            Case Keys.Add, Keys.Oemplus

                ' Ctrl with plus is left to other handling; only a plain plus adds a member.
                If outText = False AndAlso Control.ModifierKeys <> Keys.Control Then
                    If G_readonlyLEX = False AndAlso att.SelectedItems.Count = 1 Then
                        ' Marks the character event that follows this key to be swallowed by
                        ' att_KeyPress.
                        keySuppress = True
                        btn_addmember_Click(Nothing, Nothing)
                    End If
                End If

            Case Keys.Insert

                If outText = False AndAlso G_readonlyLEX = False Then
                    ' Insert opens the edit dialog for a new attribute on the current side's
                    ' object, whatever the selection is.
                    dlg = New dlg_editbox(parentLex, Me, Nothing, objDN, Nothing, objClass, CLM_SIZE, False, True, True)
                    dlg.Visible = True
                End If

            Case Keys.Delete

                If outText = False AndAlso G_readonlyLEX = False AndAlso att.SelectedItems.Count > 0 Then
                    keySuppress = True
                    btn_att_remove_Click(Nothing, Nothing)
                End If

            Case Keys.OemMinus
                If outText = False AndAlso G_readonlyLEX = False Then
                    ' Minus removes only when a single row is selected and none of the Tag bits 8,
                    ' 16 or 32 are set; Delete has no such Tag check.
                    If att.SelectedItems.Count = 1 AndAlso
                        (att.SelectedItems.Item(0).Tag And 8) = 0 AndAlso
                        (att.SelectedItems.Item(0).Tag And 48) = 0 Then
                        keySuppress = True
                        btn_att_remove_Click(Nothing, Nothing)
                    End If
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Swallows exactly one character after a key that set keySuppress, then clears the flag.
    ''' </summary>
    Private Sub att_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles attLi.KeyPress, txtatt.KeyPress, attRe.KeyPress
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the selection to the other list in compare mode, records which name and list a
    ''' search should start from, and enables or disables the add and remove buttons.
    ''' </summary>
    Private Sub att_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles attLi.SelectedIndexChanged, attRe.SelectedIndexChanged

        Dim delFlag As Boolean = False
        Dim listobj As ListView
        Dim cnt, tmp As Integer

        '##############################################################

        If othersAreChanging Then Exit Sub
        ' Selecting rows in the other list raises this event again; othersAreChanging makes that
        ' nested call return at once.
        If cmpMode Then
            ' Selections are matched by row index, not by name, so both lists must keep their rows
            ' aligned; rows past the end of the other list are skipped.
            listobj = IIf(sender.Equals(attLi), attRe, attLi)
            othersAreChanging = True
            listobj.BeginUpdate()
            listobj.SelectedItems.Clear()
            For cnt = 0 To att.SelectedItems.Count - 1
                tmp = att.SelectedItems(cnt).Index
                ' Focusing the mirrored row as well as selecting it keeps the other list's focus
                ' row in step with the source list.
                If listobj.Items.Count > tmp Then
                    listobj.Items(tmp).Selected = True
                    listobj.Items(tmp).Focused = True 'this fixed the whole problem, silly me ;-)
                End If
            Next
            listobj.EndUpdate()
            othersAreChanging = False
        End If

        ' With nothing selected, focusName becomes empty and focusSearch stays on att.
        If att.SelectedItems.Count = 0 Then
            focusName = ""
        Else
            focusName = att.SelectedItems(0).Text
        End If
        ' A "---" row has no attribute of its own on this side, so the name and search target are
        ' taken from the other list's first selected row.
        If focusName = "---" Then
            Dim attOther As ListView
            attOther = IIf(att.Equals(attLi), attRe, attLi)
            focusName = attOther.SelectedItems(0).Text
            focusSearch = attOther
        Else
            focusSearch = att
        End If
        '##############################################################
        'check if there is at least one normal value
        For cnt = 0 To att.SelectedItems.Count - 1
            ' delFlag becomes true as soon as one selected row has none of the Tag bits in 1280,
            ' which makes removal possible.
            If (att.SelectedItems.Item(cnt).Tag And 1280) = 0 Then
                delFlag = True
                Exit For
            End If
        Next
        '##############################################################
        btn_add_attribute_li.Enabled = Not G_readonlyLEX
        If att.SelectedItems.Count = 1 Then
            Dim attName As String = mod_helper_types.get_items_attributename(Me, att.SelectedItems.Item(0))
            ' Adding a member needs a single editable row with Tag bit 64 clear, and either no
            ' schema, no schema entry for the name, or an entry whose attr_string flag is false;
            ' OrElse skips the dictionary lookup when the key is missing.
            btn_add_member_li.Enabled = If( _
                G_readonlyLEX = False AndAlso _
                (att.SelectedItems.Item(0).Tag And 64) = 0 AndAlso _
                (Not gotSchema OrElse _
                 (Not G_schema(schIdx)(target_type.sch_attr_info).ContainsKey(attName) OrElse _
                  (Not G_schema(schIdx)(target_type.sch_attr_info)(attName)(attr_info.attr_string)) _
                 ) _
                ), True, False)
            btn_att_remove_li.Enabled = If( _
                G_readonlyLEX OrElse ( _
                delFlag = False ), False, True)
        Else
            btn_add_member_li.Enabled = False
            ' With several rows selected, adding a member is disabled, and removal needs at least
            ' one row and at least one removable row.
            btn_att_remove_li.Enabled = If( _
                G_readonlyLEX OrElse (att.SelectedItems.Count = 0 OrElse delFlag = False), False, True)
        End If

    End Sub
    ''' <summary>
    ''' Alt plus left click toggles hex display on the first selected row when its Tag bit 2 is set,
    ''' passing bit 4 as the current state. In compare mode it does the same for the other list's
    ''' first selected row.
    ''' </summary>
    Private Sub att_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles attLi.MouseClick, attRe.MouseClick
        If att.SelectedItems.Count > 0 Then
            If Control.ModifierKeys = Keys.Alt And e.Button = Windows.Forms.MouseButtons.Left Then
                Dim listobj As ListView
                ' Only the first selected row is toggled, even when several are selected.
                If (att.SelectedItems.Item(0).Tag And 2) <> 0 Then
                    toggle_att_hex(att.SelectedItems(0), (att.SelectedItems.Item(0).Tag And 4) <> 0, CLM_SIZE)
                End If
                If cmpMode Then
                    'synchronized selection
                    listobj = IIf(sender.Equals(attLi), attRe, attLi)
                    ' The other list may have no selection or a row without bit 2, in which case
                    ' it is left alone.
                    If listobj.SelectedItems.Count > 0 AndAlso (listobj.SelectedItems.Item(0).Tag And 2) <> 0 Then
                        toggle_att_hex(listobj.SelectedItems(0), (listobj.SelectedItems.Item(0).Tag And 4) <> 0, CLM_SIZE)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the clicked list rather than att, so a double-click edits on the list that received it.
    ''' </summary>
    Private Sub att_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles attLi.MouseDoubleClick, attRe.MouseDoubleClick
        Dim lst As ListView = sender
        If outText = False Then
            If lst.SelectedItems.Count = 1 Then
                edit_attribute(parentLex, Me, Nothing, lst.SelectedItems.Item(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorts attLi by the clicked column, then rebuilds the list. When sorting by name, a bold
    ''' header row is inserted above each group of repeated multi-value rows.
    ''' </summary>
    Private Sub att_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles attLi.ColumnClick
        Dim x, cnt As Integer
        Dim attSortLast As String = ""
        Dim attSortVirtList As New ArrayList
        Dim virtItem As ListViewItem

        ' Compare mode keeps both lists in name order so their rows stay aligned by index.
        If cmpMode Then
            'quick compare mode will always sort by column 0
        Else
            cnt = attLi.Items.Count
            Cursor = Cursors.WaitCursor
            ' Clicking the same column again flips the direction; a new column always starts
            ' ascending.
            If e.Column = attSortColumn Then
                attSortAsc = Not attSortAsc
            Else
                attSortColumn = e.Column
                attSortAsc = True
            End If

            attLi.BeginUpdate()
            For x = 0 To cnt - 1
                ' Rows with Tag bit 32 set, including headers added by an earlier sort, are
                ' dropped, so headers are rebuilt fresh on each sort.
                If (attLi.Items(x).Tag And 32) = 0 Then
                    attSortVirtList.Add(New AttSortWrapper(attLi.Items(x)))
                End If
            Next

            'for the existing objects
            cnt = attSortVirtList.Count
            ' The comparer gets the direction, column and CLM_SIZE, so it knows how many columns
            ' the rows carry.
            attSortVirtList.Sort(0, attSortVirtList.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))

            ' All rows are cleared and re-added in sorted order; only the kept rows and any new
            ' headers come back.
            attLi.Items.Clear()
            For x = 0 To cnt - 1
                If attSortColumn = 0 Then
                    ' A header is made for rows with Tag bit 8 set and bit 16 clear. For example,
                    ' three rows named "member" in a row get one "member" header, followed by the
                    ' three rows indented.
                    If (CType(attSortVirtList(x), AttSortWrapper).sortItem.Tag And 8) <> 0 _
                    And (CType(attSortVirtList(x), AttSortWrapper).sortItem.Tag And 16) = 0 Then
                        If attSortLast <> CType(attSortVirtList(x), AttSortWrapper).sortItem.Text AndAlso attSortColumn = 0 Then
                            virtItem = New ListViewItem(CType(attSortVirtList(x), AttSortWrapper).sortItem.Text, CType(attSortVirtList(x), AttSortWrapper).sortItem.ImageIndex)
                            virtItem.SubItems.AddRange(New String() {"", "", ""})
                            If attUseSchemaLi Then
                                virtItem.SubItems.AddRange(New String() {"", "", "", ""})
                            End If
                            ' Tag 40 sets bits 8 and 32, so the header is treated as a virtual row
                            ' and is dropped by the next sort.
                            virtItem.Tag = 40
                            virtItem.Font = C_font_system_bold
                            attLi.Items.Add(virtItem)
                        End If
                        ' Grouped rows are indented under their header; rows without bit 8 keep
                        ' their current indent.
                        CType(attSortVirtList(x), AttSortWrapper).sortItem.IndentCount = 1
                    End If
                    attSortLast = CType(attSortVirtList(x), AttSortWrapper).sortItem.Text
                Else
                    ' Any other sort column clears indentation, since no headers are shown.
                    CType(attSortVirtList(x), AttSortWrapper).sortItem.IndentCount = 0
                End If
                attLi.Items.Add(CType(attSortVirtList(x), AttSortWrapper).sortItem)
            Next

            attLi.EndUpdate()
            Me.Update()

            Cursor = Cursors.Default
        End If 'qcmp
    End Sub

    ''' <summary>
    ''' Points every shared field at the left side, so the key, selection and menu handlers act on
    ''' the left object and connection.
    ''' </summary>
    Private Sub attLi_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles attLi.Enter
        parentLex = parentLexLi
        att = attLi
        ldapCon = ldapConLi
        ldapConInfo = ldapConInfoLi
        objDN = objDNLi
        objClass = objClassLi
        schIdx = schIdxLi
        gotSchema = gotSchemaLi
        attUseSchema = attUseSchemaLi
    End Sub

    ''' <summary>
    ''' Points every shared field at the right side, the counterpart of attLi_Enter.
    ''' </summary>
    Private Sub attRe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles attRe.Enter
        parentLex = parentLexRe
        att = attRe
        ldapCon = ldapConRe
        ldapConInfo = ldapConInfoRe
        objDN = objDNRe
        objClass = objClassRe
        schIdx = schIdxRe
        gotSchema = gotSchemaRe
        attUseSchema = attUseSchemaRe
    End Sub

    ''' <summary>
    ''' Clicking any toolbar item first ends an open in-place edit.
    ''' </summary>
    Private Sub tool_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tool_li.ItemClicked
        If inPlaceEdit Then
            close_inplace_edit(Me, True)
        End If
    End Sub

End Class
