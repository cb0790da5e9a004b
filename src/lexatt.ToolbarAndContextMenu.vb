' Handles the toolbar buttons and the attribute-list context menu of the lexatt form, which shows
' the attributes of one object, or of a left and a right object when cmpMode is set. Choosing or
' comparing objects opens a lex picker modally and disables this form meanwhile, with childDlg
' pointing to the picker. On OK the picked object's DN, class, connection and schema state are
' stored for that side, and reload_att then refreshes the lists. Display toggles flip a shared
' out* flag, sync the button check state and rewrite the existing list items in place, while the
' width and only-values buttons re-render the text view through redraw_ascii. The context menu
' Opening handler hides every entry, then reveals entries based on the selection count, the bit
' flags in each item's Tag and G_readonlyLEX. Option Compare Text makes every string comparison
' here case-insensitive, so "ROOTDSE" equals "rootDSE".
Option Compare Text
Imports System.Text
Imports System.DirectoryServices
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices.Protocols
Imports System.Security.Principal
Imports System.ComponentModel

Partial Public Class lexatt
    Inherits System.Windows.Forms.Form

    ' Purpose  : Auswahl des zu vergleichenden Objekts
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_choose_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_choose_left.Click, btn_choose_right.Click
        Dim searchResult As Boolean
        Dim dlg_exp As lex
        ' Any in-place edit is ended before the picker opens, since the lists may be reloaded
        ' afterwards.
        If inPlaceEdit Then close_inplace_edit(Me, True)

        Dim ldapConInfoLi_Save As Object = If(IsNothing(parentLexLi), Nothing, parentLexLi.ldapConInfo)
        Dim ldapConInfoRe_Save As Object = If(IsNothing(parentLexRe), Nothing, parentLexRe.ldapConInfo)
        Dim parentLexTemp As lex

        ' Both choose buttons share this handler; sender decides which side is replaced, and the
        ' same test is repeated after the dialog returns.
        If sender.Equals(btn_choose_left) Then
            parentLexTemp = parentLexLi
        Else
            parentLexTemp = parentLexRe
        End If

        ' With a parent explorer on the chosen side, the picker gets a clone of parentLex's OU
        ' tree and starts at the left object's DN for either button. explore then runs with the
        ' match-all filter (objectClass=*) so any object can be picked, and its result decides
        ' whether the dialog is shown. Without a parent, the picker connects on its own and is
        ' always shown.
        If Not IsNothing(parentLexTemp) Then
            dlg_exp = New lex(parentLexTemp, False, True, Me, Nothing)
            dlg_exp.specialHeaderBase.Text = "Select the object to compare"
            dlg_exp.specialHeaderText.Text = ""
            ' Single selection matches the code below, which reads only index 0 of
            ' selectedObjectDN and selectedObjectClass after OK.
            dlg_exp.lst.MultiSelect = False
            dlg_exp.ouTree = parentLex.ouTree.Clone
            dlg_exp.ldapFirstObj = objDNLi
            searchResult = dlg_exp.explore(parentLex.ldapConInfo, "(objectClass=*)", parentLex.ldapLinkedAttrHandling)
        Else
            dlg_exp = New lex(Nothing, False, True, Me, Nothing)
            dlg_exp.specialHeaderBase.Text = "Select the object to compare"
            dlg_exp.specialHeaderText.Text = ""
            dlg_exp.lst.MultiSelect = False
            dlg_exp.connect()
            searchResult = True
        End If

        If searchResult Then
            ' The form stays disabled and childDlg points to the picker only while the modal
            ' dialog runs; both are reset afterwards whatever the result.
            Enabled = False

            childDlg = dlg_exp

            If dlg_exp.ShowDialog = DialogResult.OK Then
                If sender.Equals(btn_choose_left) Then
                    parentLexLi = dlg_exp
                    ' A new LdapConnectionInfo is constructed from the picker's info, and this
                    ' side's connection is opened from that object, so each side keeps its own
                    ' connection state.
                    ldapConInfoLi = New LdapConnectionInfo(dlg_exp.ldapConInfo)
                    ldapConLi = get_ldapConnection(ldapConInfoLi, "", "")
                    objDNLi = dlg_exp.selectedObjectDN(0)
                    objClassLi = dlg_exp.selectedObjectClass(0)
                    schIdxLi = ldapConInfoLi.schIdx
                    gotSchemaLi = ldapConInfoLi.gotSchema
                    ' Schema-driven display needs the connection to allow it and a real class: an
                    ' empty class or rootDSE turns it off. Example: picking the rootDSE with
                    ' attUseSchema True gives attUseSchemaLi False.
                    attUseSchemaLi = ldapConInfoLi.attUseSchema AndAlso _
                                        objClassLi <> "" AndAlso _
                                        objClassLi <> "rootDSE"
                    lbl_left.Text = objDNLi
                    pic_left.Image = img_lst.Images.Item(classIcon(objClassLi, parentLexLi))
                Else
                    parentLexRe = dlg_exp
                    ldapConInfoRe = New LdapConnectionInfo(dlg_exp.ldapConInfo)
                    ldapConRe = get_ldapConnection(ldapConInfoRe, "", "")
                    objDNRe = dlg_exp.selectedObjectDN(0)
                    objClassRe = dlg_exp.selectedObjectClass(0)
                    schIdxRe = ldapConInfoRe.schIdx
                    gotSchemaRe = ldapConInfoRe.gotSchema
                    attUseSchemaRe = ldapConInfoRe.attUseSchema AndAlso _
                                       objClassRe <> "" AndAlso _
                                       objClassRe <> "rootDSE"
                    lbl_right.Text = objDNRe
                    pic_right.Image = img_lst.Images.Item(classIcon(objClassRe, parentLexRe))
                End If

                ' Only an OK result reloads the attribute lists; Cancel leaves both sides as they
                ' were.
                reload_att()
            End If

            Me.Enabled = True

            childDlg = Nothing
            ' Switching TopMost on, pumping messages with DoEvents and switching it off again
            ' brings the form to the front after the modal dialog without leaving it always on
            ' top.
            Me.TopMost = True
            My.Application.DoEvents()
            Me.TopMost = False
        End If
    End Sub

    ' Purpose  : Compare the object of this window with another object the user selects
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_compare_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_compare.Click
        Dim dlg_exp As lex
        If inPlaceEdit Then close_inplace_edit(Me, True)

        ' This window's object becomes the left side, as mnu_tools_cmp_1_Click marks it.
        G_cmpObjDN = objDNLi
        G_cmpObjClass = objClassLi
        G_cmpConInfo = New LdapConnectionInfo(ldapConInfoLi)
        G_cmpLex = parentLexLi
        ' Long RDNs are shortened for the label: one longer than 12 characters keeps its first 10
        ' plus "...". For example, "Administrators" (14 characters) becomes "Administra...", while
        ' a 12-character RDN stays whole.
        Dim tmp As Object = get_rdn_pure(G_cmpObjDN)
        If Len(tmp) > 12 Then
            tmp = Microsoft.VisualBasic.Left(tmp, 10) & "..."
        End If
        ' All G_cmp* globals are filled before the picker opens, so they already describe this
        ' side when cmp_window runs.
        G_cmpLabel = "Compare With """ & tmp & """"

        ' The other object is picked as in btn_choose_Click.
        dlg_exp = New lex(parentLexLi, False, True, Me, Nothing)
        dlg_exp.specialHeaderBase.Text = "Select the object to compare"
        dlg_exp.specialHeaderText.Text = ""
        dlg_exp.lst.MultiSelect = False
        dlg_exp.ouTree = parentLexLi.ouTree.Clone
        dlg_exp.ldapFirstObj = objDNLi
        ' A failed explore returns before the form is disabled; the G_cmp* globals stay set but no
        ' dialog is shown.
        If Not dlg_exp.explore(parentLexLi.ldapConInfo, "(objectClass=*)", parentLexLi.ldapLinkedAttrHandling) Then Exit Sub

        Enabled = False
        childDlg = dlg_exp
        ' The picker holds the connection of the picked object, so it opens the compare window
        ' like the Compare menu of the window the second object was selected in.
        If dlg_exp.ShowDialog = DialogResult.OK Then
            dlg_exp.cmp_window(dlg_exp.selectedObjectDN(0), dlg_exp.selectedObjectClass(0))
        End If
        ' Unlike btn_choose_Click, neither side of this form is changed; the picked object goes
        ' only to cmp_window.
        Me.Enabled = True
        childDlg = Nothing
    End Sub

    '*** Steuerfläche unten *************************************************
    ' Purpose  : Handle viewing the attributes close button
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_close_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btn_close.Click

        Me.Close()
    End Sub

    ' Purpose  : Handle viewing the attributes reload attribute button
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_reload_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btn_reload_att.Click
        reload_att()
    End Sub

    '*** Steuerfläche oben **************************************************
    ' Purpose  : Handle viewing the attributes textview control click
    ' Receive  :
    ' Return   : Nothing
    Private Sub lbl_text_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles lbl_text.Click
        ' The text view is not offered in compare mode; clicking the label there does nothing.
        If cmpMode Then Exit Sub

        ' outText switches between the list attLi and the text box txtatt. List-editing buttons
        ' are visible only in list mode, and the width and only-values buttons only in text mode.
        outText = Not outText

        btn_add_attribute_li.Visible = Not outText
        btn_add_member_li.Visible = Not outText
        btn_att_remove_li.Visible = Not outText
        btn_friendly.Visible = Not outText
        btn_novdns.Visible = Not outText
        btn_hex.Visible = Not outText
        btn_multi.Visible = Not outText
        btn_width.Visible = outText
        btn_only_values.Visible = outText
        btn_compare.Visible = Not outText
        btn_filter_l.Visible = Not outText

        If outText Then
            ' Only one of attLi and txtatt occupies pnl_left's cell at column 0, row 2; the other
            ' is removed first so they never share it.
            pnl_left.Controls.Remove(attLi)
            pnl_left.Controls.Add(txtatt, 0, 2)
            ' The label colour marks the mode: ControlText while text is shown, InactiveCaption in
            ' list mode.
            lbl_text.ForeColor = SystemColors.ControlText
        Else
            pnl_left.Controls.Remove(txtatt)
            pnl_left.Controls.Add(attLi, 0, 2)
            lbl_text.ForeColor = SystemColors.InactiveCaption
        End If
        ' timer_ro_buttons runs only in list mode and is stopped while the text view is shown.
        If outText Then
            timer_ro_buttons.Stop()
            timer_ro_buttons.Enabled = False
        Else
            timer_ro_buttons.Enabled = True
            timer_ro_buttons.Start()
        End If
    End Sub

    ' Purpose  : Handle viewing the attributes only filled attributes
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_filled_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btn_filled.Click, _
                                                                      ctx_att_filled.Click
        ' Ignored while attWorking is set, so a second toggle cannot start another worker over a
        ' running load.
        If attWorking Then Exit Sub
        outFilled = Not outFilled
        btn_filled.Checked = outFilled

        ' The worker is built for the left object; att.Equals(attRe) passes whether the list att
        ' currently refers to is the right one.
        Dim att_worker As New get_att_worker(parentLex, Me, objDNLi, objClassLi, True, cmpMode, False, 0, att.Equals(attRe))

        ' Both views are emptied before the background worker starts, so they are refilled from
        ' scratch under the new outFilled setting.
        attLi.Items.Clear()
        txtatt.Text = ""
        att_worker.workerThread.RunWorkerAsync()
    End Sub

    ' Purpose  : Handle viewing the attributes add attribute click
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_add_attribute_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_add_attribute_li.Click, _
                                                                       btn_add_attribute_re.Click, _
                                                                       ctx_att_addattribute.Click
        ' Left button, right button and menu share this handler; the editor gets objDN, objClass
        ' and parentLex as they currently stand and opens non-modally.
        Dim editbox As New dlg_editbox(parentLex, Me, Nothing, objDN, Nothing, objClass, CLM_SIZE, False, True, True)
        editbox.Visible = True
    End Sub

    ' Purpose  : Handle viewing the attributes add attribute member click
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_addmember_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btn_add_member_li.Click, _
                                                                         btn_add_member_re.Click, _
                                                                         ctx_att_addmember.Click
        Dim add_value As dlg_attributes

        ' Nothing happens in read-only mode or unless exactly one attribute line is selected.
        If G_readonlyLEX Then Exit Sub
        If att.SelectedItems.Count <> 1 Then Exit Sub

        Dim attName As String = get_items_attributename(Me, att.SelectedItems.Item(0))

        ' Continues only when schema use is off, attName is missing from G_schema(schIdx)(6), or
        ' that entry's element 1 is False; with element 1 True the click does nothing.
        If Not attUseSchema OrElse _
           Not G_schema(schIdx)(6).ContainsKey(attName) OrElse _
           Not G_schema(schIdx)(6)(attName)(1) Then
            If LCase(att.SelectedItems.Item(0).Text = "objectclass") Then

                add_value = New dlg_attributes(parentLex, _
                                               False, _
                                               True, _
                                               Me, _
                                               objDN, _
                                               "", _
                                               Nothing)
                add_value.Visible = True
            Else
                ' BeginUpdate and EndUpdate bracket the insert so the list repaints once.
                att.BeginUpdate()

                ' Schema use is passed as False in compare mode, as in the other list operations
                ' of this form.
                insert_empty_member_line(parentLex, Me, Nothing, att, attUseSchema And Not cmpMode, outHex, outFriendlyNames, outNovDNs, CLM_SIZE, attSortColumn, True)

                att.EndUpdate()
            End If
        End If
    End Sub

    ' Purpose  : Handle viewing the attributes remove attribute click
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_att_remove_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btn_att_remove_li.Click, _
                                                                          btn_att_remove_re.Click, _
                                                                          ctx_att_removeatt.Click


        ' remove_lines gets this form's current connection, DN, class and display flags, with
        ' schema use off in compare mode; the list is frozen while lines are removed.
        att.BeginUpdate()

        remove_lines(parentLex, Me, Nothing, ldapCon, ldapConInfo, objDN, objClass, gotSchema, attUseSchema And Not cmpMode, outFilled, CLM_SIZE, Me)

        att.EndUpdate()
    End Sub

    ' Purpose  : Handle viewing the attributes friendly, novdns buttons
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_friendly_novdns_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles btn_friendly.Click, _
                                                                               btn_novdns.Click
        Dim item As ListViewItem

        ' Only the clicked button's flag flips, but both check states are re-synced and every item
        ' is rewritten with both flags.
        If sender.Equals(btn_friendly) Then
            outFriendlyNames = Not outFriendlyNames
        Else
            outNovDNs = Not outNovDNs
        End If
        btn_friendly.Checked = outFriendlyNames
        btn_novdns.Checked = outNovDNs

        attLi.BeginUpdate()
        For Each item In attLi.Items
            toggle_att_dns(item, outNovDNs, outFriendlyNames, CLM_SIZE)
        Next
        attLi.EndUpdate()

        ' attRe is updated only in compare mode; otherwise only attLi is rewritten.
        If cmpMode Then
            attRe.BeginUpdate()
            For Each item In attRe.Items
                toggle_att_dns(item, outNovDNs, outFriendlyNames, CLM_SIZE)
            Next
            attRe.EndUpdate()
        End If
    End Sub

    ' Purpose  : Handle viewing the attributes hex button
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_hex_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btn_hex.Click
        Dim item As ListViewItem

        outHex = Not outHex
        btn_hex.Checked = outHex

        ' Every existing item of attLi, and of attRe in compare mode, is switched in place by
        ' toggle_att_hex instead of being reloaded.
        attLi.BeginUpdate()
        For Each item In attLi.Items
            toggle_att_hex(item, outHex, CLM_SIZE)
        Next
        attLi.EndUpdate()

        If cmpMode Then
            attRe.BeginUpdate()
            For Each item In attRe.Items
                toggle_att_hex(item, outHex, CLM_SIZE)
            Next
            attRe.EndUpdate()
        End If
    End Sub

    ' Purpose  : Handle viewing the attributes multi button
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_multi_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btn_multi.Click
        Dim item As ListViewItem
        Dim lineRemoved As Boolean

        outMulti = Not outMulti
        btn_multi.Checked = outMulti

        ' In compare mode the lists are reloaded with the new outMulti instead of being rewritten
        ' in place.
        If cmpMode Then
            reload_att()
            Exit Sub
        End If

        attLi.BeginUpdate()

        ' toggle_att_multi can remove a line from attLi, which would break the For Each
        ' enumeration. So the scan stops at the first removal and restarts from item 0 until a
        ' full pass removes nothing. Items before the removal are therefore visited again with the
        ' same outMulti.
        Do

            lineRemoved = False

            For Each item In attLi.Items
                If toggle_att_multi(item, _
                       get_items_attributename(Me, item), _
                       outMulti, _
                       outHex, _
                       attUseSchema And Not cmpMode, _
                       attSortColumn, _
                       False, _
                       outNovDNs, _
                       outFriendlyNames, _
                       parentLex, _
                       CLM_SIZE) Then
                    lineRemoved = True
                    Exit For
                End If
            Next

        Loop While lineRemoved

        attLi.EndUpdate()
    End Sub

    ' Purpose  : Handle viewing the attributes filter button
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_filter_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btn_filter_r.Click, _
                                                                      btn_filter_l.Click
        Dim filter As dlg_att_filter

        If inPlaceEdit Then close_inplace_edit(Me, True)

        ' sender decides the side: True for the right filter button, False for the left one.
        filter = New dlg_att_filter(Me, sender.Equals(btn_filter_r))
        filter.Visible = True
    End Sub

    ' Purpose  : Handle viewing the attributes only values buttons
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_only_values_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btn_only_values.Click
        ' Only the text view is affected; redraw_ascii re-renders it with the new flag.
        outOnlyValues = Not outOnlyValues
        btn_only_values.Checked = outOnlyValues
        redraw_ascii()
    End Sub

    ' Purpose  : Handle viewing the attributes width buttons
    ' Receive  :
    ' Return   : Nothing
    Private Sub btn_width_8_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_8.Click
        ' Each fixed-width button sets widthOut to its value, turns autoWidth off and leaves its
        ' own button as the only one checked. Clicking the width already in use does nothing, so
        ' no redraw happens.
        If widthOut <> 8 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = True
            btn_width_10.Checked = False
            btn_width_16.Checked = False
            btn_width_20.Checked = False
            btn_width_32.Checked = False
            btn_width_64.Checked = False

            autoWidth = False
            widthOut = 8
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_10_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_10.Click
        ' Same scheme as the 8-column button, with 10 as the value and its own button checked.
        If widthOut <> 10 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = False
            btn_width_10.Checked = True
            btn_width_16.Checked = False
            btn_width_20.Checked = False
            btn_width_32.Checked = False
            btn_width_64.Checked = False

            autoWidth = False
            widthOut = 10
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_16_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_16.Click
        If widthOut <> 16 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = False
            btn_width_10.Checked = False
            btn_width_16.Checked = True
            btn_width_20.Checked = False
            btn_width_32.Checked = False
            btn_width_64.Checked = False

            autoWidth = False
            widthOut = 16
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_20_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_20.Click
        If widthOut <> 20 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = False
            btn_width_10.Checked = False
            btn_width_16.Checked = False
            btn_width_20.Checked = True
            btn_width_32.Checked = False
            btn_width_64.Checked = False

            autoWidth = False
            widthOut = 20
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_32_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_32.Click
        If widthOut <> 32 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = False
            btn_width_10.Checked = False
            btn_width_16.Checked = False
            btn_width_20.Checked = False
            btn_width_32.Checked = True
            btn_width_64.Checked = False

            autoWidth = False
            widthOut = 32
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_64_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_64.Click
        If widthOut <> 64 Then
            btn_width_auto.Checked = False
            btn_width_8.Checked = False
            btn_width_10.Checked = False
            btn_width_16.Checked = False
            btn_width_20.Checked = False
            btn_width_32.Checked = False
            btn_width_64.Checked = True

            autoWidth = False
            widthOut = 64
            redraw_ascii()
        End If
    End Sub
    Private Sub btn_width_auto_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btn_width_auto.Click
        ' Skipped when widthOut is 0. auto_adjust_width runs before redraw_ascii so the redraw
        ' uses the width it computes.
        If widthOut <> 0 Then
            btn_width_auto.Checked = True
            btn_width_8.Checked = False
            btn_width_10.Checked = False
            btn_width_16.Checked = False
            btn_width_20.Checked = False
            btn_width_32.Checked = False
            btn_width_64.Checked = False

            autoWidth = True
            auto_adjust_width()
            redraw_ascii()
        End If
    End Sub

    ' Purpose  : Handle the ctx_att context menu openings
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_att.Opening
        Dim attName As String
        Dim isMulti, canJump, dnBinary, attIsAllowedToRemove As Boolean
        Dim i As Integer
        Dim dummyDN As String = ""
        Dim sidPresent As Boolean = False

        ' Every entry starts hidden and the sections below reveal only what applies to the current
        ' selection.
        attIsAllowedToRemove = False
        ctx_att_edit.Visible = False
        ctx_att_quick.Visible = False
        ctx_att_filter.Visible = False
        ctx_att_filterdisplay.Visible = False
        ctx_att_jump.Visible = False
        ctx_att_sep1.Visible = False
        ctx_att_export.Visible = False
        ctx_att_sep2.Visible = False
        ctx_att_addattribute.Visible = False
        ctx_att_addmember.Visible = False
        ctx_att_removeatt.Visible = False
        ctx_att_empty_value.Visible = False
        ctx_att_sep3.Visible = False
        ctx_att_cpy_name.Visible = False
        ctx_att_copy_value.Visible = False
        ctx_att_sep4.Visible = False
        ctx_att_hex.Visible = False
        ctx_att_multi.Visible = False
        ctx_att_filled.Visible = False

        'check to see if at least one of the attributes is of sid syntax
        For i = 0 To att.Items.Count - 1
            ' Items with no subitem at index CLM_SIZE, or no Tag there, are skipped, so the Tag(0)
            ' test never reads a missing entry; all items are checked, not just selected ones.
            If att.Items.Item(i).SubItems.Count > CLM_SIZE AndAlso _
                Not IsNothing(att.Items.Item(i).SubItems.Item(CLM_SIZE).Tag) Then
                If att.Items.Item(i).SubItems.Item(CLM_SIZE).Tag(0) = 18 Then
                    sidPresent = True
                End If
            End If
        Next

        ctx_att_sidresolve.Visible = sidPresent

        ' The filled-toggle text names the state a click switches to, based on outFilled.
        If outFilled Then
            ctx_att_filled.Text = "Show All Attributes"
        Else
            ctx_att_filled.Text = "Only Attributes with Values"
        End If

        ' With no selection only export, add attribute and the filled toggle are offered; add
        ' attribute and its separator are hidden in read-only mode.
        If att.SelectedItems.Count = 0 Then
            ctx_att_export.Visible = True
            ctx_att_sep2.Visible = Not G_readonlyLEX
            ctx_att_addattribute.Visible = Not G_readonlyLEX
            ctx_att_sep4.Visible = True
            ctx_att_filled.Visible = True
            Exit Sub
        End If

        ' With several selected lines the single-line actions (edit, quick edit, jump, copy, hex,
        ' multi, add member) stay hidden, and the filter and remove texts switch to plural.
        If att.SelectedItems.Count > 1 Then
            ctx_att_filterdisplay.Text = "Filter Display for this Attributes"
            ctx_att_filterdisplay.Visible = True
            ctx_att_export.Visible = True
            ctx_att_sep2.Visible = Not G_readonlyLEX
            ctx_att_addattribute.Visible = Not G_readonlyLEX
            ctx_att_removeatt.Text = "Remove Attributes"
            ctx_att_removeatt.Visible = Not G_readonlyLEX
            ctx_att_empty_value.Visible = Not G_readonlyLEX
            ctx_att_sep4.Visible = True
            ctx_att_filled.Visible = True
            Exit Sub
        End If

        ' there is only one selected att
        ctx_att_filterdisplay.Text = "Filter Display for this Attribute"
        ctx_att_removeatt.Text = "Remove Attribute"

        ' The selected item's Tag is a bit mask. isMulti is True when bit 16 is clear, dnBinary
        ' when none of bits 64, 128, 256 and 512 (together 960) are set, and canJump when bit 64
        ' is clear. Example: Tag 80 (16+64) gives all three False.
        isMulti = (att.SelectedItems.Item(0).Tag And 16) = 0

        dnBinary = (att.SelectedItems.Item(0).Tag And 960) = 0

        canJump = (att.SelectedItems.Item(0).Tag And 64) = 0

        attName = get_items_attributename(Me, att.SelectedItems.Item(0))

        ctx_att_filter.Visible = True
        ctx_att_filterdisplay.Visible = True

        ' Jump is offered only when the line passes the isMulti and dnBinary tests and containsDN
        ' returns True for it; the Count > 0 test always holds here because a single line is
        ' selected.
        If att.SelectedItems.Count > 0 AndAlso _
           isMulti AndAlso _
           dnBinary AndAlso _
           containsDN(att.SelectedItems.Item(0), Nothing, Nothing, gotSchema, schIdx, dummyDN) Then
            ctx_att_jump.Visible = True
        End If
        ctx_att_sep1.Visible = True

        ctx_att_export.Visible = True
        ctx_att_sep2.Visible = Not G_readonlyLEX

        ' Remove is offered if a selected line has neither bit 256 nor bit 1024 set (together
        ' 1280); in this branch that is just the one selected line.
        For i = 0 To att.SelectedItems.Count - 1
            If (att.SelectedItems.Item(i).Tag And 1280) = 0 Then
                attIsAllowedToRemove = True
                Exit For
            End If
        Next

        ctx_att_addattribute.Visible = Not G_readonlyLEX

        ' Add member needs write access, bit 64 clear and the same schema test as
        ' btn_addmember_Click, except that here it is gated on gotSchema rather than attUseSchema.
        ctx_att_addmember.Visible = Not G_readonlyLEX AndAlso _
                                    canJump AndAlso _
                                    (Not gotSchema OrElse _
                                     Not G_schema(schIdx)(6).ContainsKey(attName) OrElse _
                                     Not G_schema(schIdx)(6)(attName)(1))

        ctx_att_removeatt.Visible = Not G_readonlyLEX AndAlso attIsAllowedToRemove
        ctx_att_empty_value.Visible = Not G_readonlyLEX
        ctx_att_quick.Visible = Not G_readonlyLEX
        ctx_att_edit.Visible = Not G_readonlyLEX
        ' The separator before the copy entries is hidden in compare mode, while the copy entries
        ' themselves are not.
        ctx_att_sep3.Visible = Not cmpMode
        ctx_att_cpy_name.Visible = True
        ctx_att_copy_value.Visible = dnBinary

        ' The hex toggle needs bit 2 on top of the isMulti and dnBinary tests, and bit 4 picks its
        ' text. Example: Tag 6 shows "Show Data as Hex Values"; Tag 2 shows the ASCII text.
        If isMulti AndAlso _
           dnBinary AndAlso _
           (att.SelectedItems.Item(0).Tag And 2) <> 0 Then

            ctx_att_sep4.Visible = True
            ctx_att_hex.Visible = True

            If (att.SelectedItems.Item(0).Tag And 4) <> 0 Then
                ctx_att_hex.Text = "Show Data as Hex Values"
            Else
                ctx_att_hex.Text = "Show Data as ASCII String"
            End If
        End If

        ' Bit 8 makes the multi toggle available and bit 16 picks its text, so Tag 24 shows "Show
        ' Multivalue as Array" and Tag 8 the single-line text.
        If (att.SelectedItems.Item(0).Tag And 8) <> 0 Then
            ctx_att_sep4.Visible = True
            ctx_att_multi.Visible = True

            If (att.SelectedItems.Item(0).Tag And 16) <> 0 Then
                ctx_att_multi.Text = "Show Multivalue as Array"
            Else
                ctx_att_multi.Text = "Show Multivalue as Single Line"
            End If
        End If

        ' Here the filled toggle depends only on attUseSchemaLi, even when the right list is the
        ' one clicked.
        If attUseSchemaLi Then
            ctx_att_sep4.Visible = True
            ctx_att_filled.Visible = True
        End If
    End Sub

    ' Purpose  : Handle the ctx_att_quick menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_quick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_quick.Click
        ' Quick edit and full edit both call edit_attribute on the single selected line and differ
        ' only in the fifth argument: True here, False in ctx_att_edit_Click.
        If att.SelectedItems.Count = 1 Then _
            edit_attribute(parentLex, Me, Nothing, att.SelectedItems.Item(0), True, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    ' Purpose  : Handle the ctx_att_edit menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_edit.Click
        If att.SelectedItems.Count = 1 Then _
            edit_attribute(parentLex, Me, Nothing, att.SelectedItems.Item(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    ' Purpose  : Handle the ctx_att_empty_value menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_empty_value_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_empty_value.Click
        ' No selection check is made here; the form and CLM_SIZE are handed to
        ' set_empty_attributes as they are.
        set_empty_attributes(Nothing, Me, CLM_SIZE)
    End Sub

    ' Purpose  : Handle the ctx_att_filter menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_filter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_filter.Click
        ' A visible parent explorer is required, and the first selected line seeds the filter
        ' editor.
        If IsNothing(parentLex) OrElse Not parentLex.Visible Then Exit Sub

        Dim dlg As New dlg_filterfac_edit(True, parentLex, Me, att.SelectedItems(0), Nothing)
        dlg.Visible = True
    End Sub

    ' Purpose  : Handle the ctx_att_filterdisplay menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_filterdisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctx_att_filterdisplay.Click
        Dim att_filter As dlg_att_filter
        Dim i As Integer
        Dim temp_result As DialogResult = DialogResult.OK
        Dim temp_ldapConInfo As LdapConnectionInfo

        ' The side is chosen by focus: unless attLi has focus, the right side's connection info is
        ' used.
        If attLi.Focused Then
            temp_ldapConInfo = ldapConInfoLi
        Else
            temp_ldapConInfo = ldapConInfoRe
        End If

        ' When a filter mode is already set, dlg_msgbox_att_filter shows the current list. Cancel
        ' aborts, Retry clears the temporary list before the selection is added, and any other
        ' result keeps the list and adds to it.
        If temp_ldapConInfo.ldapAttrFilterMode <> 0 Then
            Dim filter_msgbox As New dlg_msgbox_att_filter(Me, temp_ldapConInfo.ldapAttrFilterList)
            temp_result = filter_msgbox.ShowDialog
            If temp_result = DialogResult.Cancel Then Exit Sub
        End If

        att_filter = New dlg_att_filter(Me, attRe.Focused)
        att_filter.Visible = True

        If temp_result = DialogResult.Retry Then
            att_filter.temp_attrFilterList.Clear()
        End If

        ' Each selected attribute name is added once with value 0; names already present are
        ' skipped, so repeated use never duplicates them.
        For i = 0 To att.SelectedItems.Count - 1
            If Not att_filter.temp_attrFilterList.ContainsKey(att.SelectedItems(i).Text) Then
                att_filter.temp_attrFilterList.Add(att.SelectedItems(i).Text, 0)
            End If
        Next

        ' With no filter mode set yet, temp_attrFilterMode becomes 2 before list_attr_set(False)
        ' applies the list.
        If temp_ldapConInfo.ldapAttrFilterMode = 0 Then
            att_filter.temp_attrFilterMode = 2
        End If

        att_filter.list_attr_set(False)
    End Sub

    ' Purpose  : Handle the ctx_att_jump menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_jump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_jump.Click
        If IsNothing(parentLex) OrElse Not parentLex.Visible Then Exit Sub

        ' This form is set TopMost and stored as parentLex.topMostAtt, and objDN is passed to
        ' mru_add, all before the parent navigates.
        TopMost = True
        parentLex.topMostAtt = Me

        parentLex.mru_add(objDN)

        ' The jump target is the text of subitem 1 of the first selected line.
        parentLex.show_object(att.SelectedItems.Item(0).SubItems.Item(1).Text)
    End Sub

    ' Purpose  : Handle the ctx_att_sidresolve menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_resolve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_sidresolve.Click
        ' The whole list att, not just the selection, is passed to resolve_sids_guids along with
        ' the current display flags.
        resolve_sids_guids(parentLex, att, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    ' Purpose  : Handle the ctx_att_export menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_export.Click
        ' The export dialog receives this form and opens non-modally.
        Dim dlg_export As New dlg_export_att(Me)
        dlg_export.Visible = True
    End Sub

    ' Purpose  : Handle the ctx_att_cpy_name menu click
    ' Receive  : 
    ' Return   : Nothing
    Private Sub ctx_att_cpy_name_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_cpy_name.Click

        Dim i As Integer
        Dim all_same As Boolean = False

        ' The name is copied only when one line is selected or all selected lines have the same
        ' text, compared case-insensitively. Example: two lines named "member" copy "member",
        ' while "member" plus "cn" copies nothing. With no selection all_same stays False and the
        ' clipboard is left untouched.
        If att.SelectedItems.Count = 1 Then

            all_same = True

        ElseIf att.SelectedItems.Count > 1 Then

            all_same = True

            Dim att_name As String = att.SelectedItems.Item(0).Text

            For i = 1 To att.SelectedItems.Count - 1
                If att.SelectedItems.Item(i).Text <> att_name Then
                    all_same = False
                    Exit For
                End If
            Next
        End If

        If all_same Then
            ' The clipboard is cleared first, then set to the first selected line's text.
            Clipboard.Clear()
            ' Could error on locked cp
            Clipboard.SetText(att.SelectedItems.Item(0).Text)
        End If
    End Sub
End Class
