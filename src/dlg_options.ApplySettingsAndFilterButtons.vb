' Applies the options dialog's edits when OK is pressed, pushing control states and the dialog's
' temp_ arrays into the global lexv settings and the main window held in parentLex, and handles
' the dialog's folder, update-check and LDAP filter buttons. btn_ok_Click first compares the old
' settings with the new ones to get change flags. It then copies everything across, rebuilds the
' lowercase lookup lists and the LDAP filters, and finally uses the flags to choose between a full
' list reload and an attribute-view rescan. The filter buttons keep the displayed absolute filter
' in txt_filter_br and the stored realtiveFilter in step. Option Compare Text makes every = and <>
' on strings in this file case-insensitive.
Option Compare Text

Partial Public Class dlg_options
    Inherits System.Windows.Forms.Form

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Temp. speichern, fuer spaeteren check, ob noetig
        '
        Dim boolAttForm As Boolean = parentLex.attUseSchema <> Me.chk_use_schema.Checked
        ' True when either the MS date-time list or the interval list differs from the global
        ' copy; both lists feed the same flag.
        Dim booltempMSDateTimeAttributes As Boolean = _
                    Not (array_is_equal(lexv.G_MSDateTimeAttributes, temp_MSDateTimeAttributes) AndAlso _
                    array_is_equal(lexv.G_MSIntervalAttributes, temp_MSIntervalAttributes))
        ' Always False while disconnected. When connected it is True if the mode changed, or if a
        ' non-null temp list differs from the connection's list; a Nothing temp list means only
        ' the mode is compared.
        Dim boolTempAttrFilterMode As Boolean = _
            Not (parentLex.disconnected OrElse _
                ((temp_attrFilterMode = parentLex.ldapConInfo.ldapAttrFilterMode) AndAlso _
                (IsNothing(temp_attrFilterList) OrElse hashkey_is_equal(temp_attrFilterList, parentLex.ldapConInfo.ldapAttrFilterList))))
        ' Flags a change in the attributes shown as short DNs, which later forces an attribute
        ' rescan.
        Dim boolTempAttLinkHandling As Boolean = Not array_is_equal(lexv.G_AttShortDNs, temp_shortDNAttribs)
        ' Any of these forces a full list reload later. Under Option Compare Text, changing only
        ' the case of the filter, e.g. "(CN=x)" to "(cn=x)", does not count as a change.
        Dim boolTempLDAPFilter As Boolean = booltempMSDateTimeAttributes OrElse (lexv.G_convertToLocalTime <> Me.chk_converttime.Checked) OrElse (parentLex.ldapFilterPure <> Me.txt_filter_br.Text)
        ' The two colour terms compare against the colours currently in use, so only a real
        ' colour change triggers the rescan.
        Dim boolReScanList As Boolean = _
            boolAttForm OrElse boolTempAttLinkHandling OrElse boolTempAttrFilterMode OrElse booltempMSDateTimeAttributes OrElse _
            parentLex.translateLDAPSyntaxes <> Me.chk_show_syntax.Checked OrElse lexv.G_convertToLocalTime <> Me.chk_converttime.Checked OrElse parentLex.ldapFilterPure <> Me.txt_filter_br.Text OrElse _
            Me.lbl_color_changed.ForeColor() <> lexv.G_changedColor OrElse Me.lbl_color_novalue.ForeColor <> lexv.G_noFilledColor

        Dim OldAttObj As Object() = Nothing

        'LDAP Pagesize setzen
        OldAttObj = {}

        ' Empty or non-numeric text maps to 0. Typed input is limited to digits by txt_int_KeyPress.
        If Me.txt_pagesize.Text = "" Then
            ' An empty page size is stored as 0.
            temp_PageSize = 0
        Else
            ' A failed TryParse sets temp_PageSize to 0, so pasted "abc" becomes 0 while "500"
            ' becomes 500.
            Integer.TryParse(Me.txt_pagesize.Text, temp_PageSize)
        End If

        'gab es eine Aenderung?
        If parentLex.disconnected = False AndAlso parentLex.ldapConInfo.ldapPageSize <> temp_PageSize Then
            ' A page-size change is handled like a filter change, so the object list is reloaded
            ' at the end.
            boolTempLDAPFilter = True
            'forget current Profile
            parentLex.currentProf = ""
        End If

        'Auto logon last profile
        lexv.G_autoLogonLast = Me.chk_autolastlogon.Checked

        'Read ONLY Mode
        lexv.G_readonlyLEX = Me.chk_readonlymode.Checked

        'files profile path
        lexv.G_storePath = Me.txt_files_prof.Text
        'files caching path
        lexv.G_cachePath = Me.txt_files_cache.Text
        ' Guarantees a trailing backslash, e.g. "C:\lex" becomes "C:\lex\". An empty path becomes
        ' "\" because Right of "" is "".
        If Microsoft.VisualBasic.Right(lexv.G_storePath, 1) <> "\" Then lexv.G_storePath = lexv.G_storePath & "\"
        If Microsoft.VisualBasic.Right(lexv.G_cachePath, 1) <> "\" Then lexv.G_cachePath = lexv.G_cachePath & "\"

        'LEX Update
        lexv.G_checkUpdates = Me.chk_update.Checked
        'LEX Update Intervall
        lexv.G_checkUpdateFrequency = CInt(Me.cmb_update.Tag)

        'LDAP Filter
        parentLex.ldapFilterPure = Me.txt_filter_br.Text
        ' An empty filter is replaced by the match-all filter before build_ldap_filter reads
        ' parentLex, so the combined filter is never built from an empty string.
        If parentLex.ldapFilterPure = "" Then
            parentLex.ldapFilterPure = "(objectClass=*)"
        End If
        ' Colouring and building must come after ldapFilterPure is set, since both take their
        ' input from parentLex.
        parentLex.colorize_filter_button()
        parentLex.ldapFilter = mod_ldap.build_ldap_filter(parentLex)

        ' Attribute-filter settings are applied only when connected and a schema was read.
        ' Otherwise the connection's filter is left as it was, although boolTempAttrFilterMode
        ' still steers the rescan at the end.
        If parentLex.disconnected = False AndAlso _
            parentLex.gotSchema = True Then

            'Attributing Handling
            If boolTempAttrFilterMode Then
                ' Cloning gives the connection its own list, so later edits to the temp list in a
                ' new dialog session cannot reach it.
                If Not IsNothing(temp_attrFilterList) Then parentLex.ldapConInfo.ldapAttrFilterList = temp_attrFilterList.Clone
                ' After the mode is set, the cached attribute information built for the old filter
                ' is cleared.
                parentLex.ldapConInfo.ldapAttrFilterMode = temp_attrFilterMode
                'vorhandene Infos fuer alten filter zuruecksetzen
                parentLex.ldapConInfo.ldapAttrHash.Clear()
            End If
            'buttons neu markieren
            If parentLex.ldapConInfo.ldapAttrFilterMode = attrFilterModes.Off Then
                ' Both filter buttons show the plain icon when filtering is off and the bold icon
                ' for any other mode.
                parentLex.btn_att_filter_d.Image = My.Resources.Cmd_Filter
                parentLex.btn_att_filter_r.Image = My.Resources.Cmd_Filter
            Else
                parentLex.btn_att_filter_d.Image = My.Resources.Cmd_FilterBold
                parentLex.btn_att_filter_r.Image = My.Resources.Cmd_FilterBold
            End If
        End If

        'LDAP_connection_timeout setzen
        Dim intTimeout As Integer
        ' Unlike the page size, an unparsable timeout leaves the previous value in place.
        If Integer.TryParse(Me.txt_ldapcon_timeout.Text, intTimeout) Then lexv.G_connectTimeout = intTimeout

        lexv.G_showMultiLst = Me.chk_show_multi_list.Checked

        'Attributansicht mit Schema 
        If Me.chk_use_schema.Enabled Then
            ' Only applied when the checkbox is enabled. attUseSchema becomes True only if schema
            ' use is wanted and a schema is present; wanted without a schema gives False.
            parentLex.wantUseSchema = Me.chk_use_schema.Checked
            parentLex.attUseSchema = (parentLex.wantUseSchema AndAlso parentLex.gotSchema)
        End If

        'show LDAP Sytax
        parentLex.translateLDAPSyntaxes = Me.chk_show_syntax.Checked


        'Attributanzeigemod setzen
        lexv.G_attDontSort = Me.chk_dontSortAtts.Checked

        'convert to local time
        lexv.G_convertToLocalTime = Me.chk_converttime.Checked

        'pagesize an ldapcon uebergeben
        If Not parentLex.disconnected Then
            ' Page size and schema use reach the connection info only while connected.
            parentLex.ldapConInfo.ldapPageSize = temp_PageSize
            'currentSchema Verknuepfung zu LEX
            parentLex.ldapConInfo.attUseSchema = parentLex.attUseSchema
            ' Reads the page size back from the connection info into itself.
            parentLex.ldapConInfo.ldapPageSize = parentLex.ldapConInfo.ldapPageSize
        End If

        'change Attributes that should be handled like LinkedAttributes from LDAP- handling
        lexv.G_AttShortDNs = temp_shortDNAttribs.Clone
        ' The lookup list is rebuilt from scratch with lowercase keys from the cloned array. An
        ' empty array leaves the list empty.
        lexv.G_AttShortDNsList.Clear()
        For i As Integer = 0 To lexv.G_AttShortDNs.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_AttShortDNsList.Add(lexv.G_AttShortDNs(i).ToLower, 0)
        Next i

        'rebuild ColumnHeader
        If boolAttForm Then
            'Objektlisten View neu setzen
            parentLex.btn_att_filled_d.Enabled = parentLex.attUseSchema
            ' The filled-attribute buttons only work in schema view, so they follow attUseSchema.
            parentLex.btn_att_filled_r.Enabled = parentLex.attUseSchema
            'In dialogOptions UseSchema nochmal neu gesetzt
            parentLex.CLM_SIZE = CInt(IIf(parentLex.attUseSchema, 3, 2))
            ' Sorting resets to the first column, ascending, because the column layout is about to
            ' change.
            parentLex.attSortColumn = 0
            parentLex.attSortAsc = True
            If parentLex.attUseSchema Then
                ' Each Insert shifts the columns after it, so every index refers to the layout
                ' left by the previous inserts. The order of these lines therefore matters; the
                ' Removes below go by reference and do not depend on order.
                parentLex.att.Columns.Insert(2, parentLex.column_type)
                parentLex.att.Columns.Insert(4, parentLex.column_single)
                parentLex.att.Columns.Insert(5, parentLex.column_must)
                parentLex.att.Columns.Insert(6, parentLex.column_ro)
                parentLex.att.Columns.Insert(7, parentLex.column_op_idx)
            Else
                parentLex.att.Columns.Remove(parentLex.column_type)
                parentLex.att.Columns.Remove(parentLex.column_single)
                parentLex.att.Columns.Remove(parentLex.column_must)
                parentLex.att.Columns.Remove(parentLex.column_ro)
                parentLex.att.Columns.Remove(parentLex.column_op_idx)
            End If
        End If

        'Objektklassen der Container setzen
        lexv.G_containersOpenLDAP = temp_containersOpenLDAP.Clone
        ' The container classes of every directory type are saved, but only the array for the
        ' current dirType fills containerClasses below.
        lexv.G_containersADS = temp_containersADS.Clone
        lexv.G_containersEDir = temp_containersEDir.Clone
        lexv.G_containersE55 = temp_containersE55.Clone
        lexv.G_containersDirX = temp_containersDirX.Clone
        lexv.G_containersiPlanet = temp_containersiPlanet.Clone
        lexv.G_containersGeneric = temp_containersGeneric.Clone

        'aktuelle Container KLassen - Sammlung aufbauen
        parentLex.containerClasses.Clear()
        ' Duplicate names are skipped by the ContainsKey check. An empty array gives UBound -1, so
        ' its loop does not run. A dirType with no Case here leaves containerClasses empty.
        Select Case parentLex.dirType
            Case LDAP_TYPE.OpenLDAP
                For i As Integer = 0 To UBound(lexv.G_containersOpenLDAP)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersOpenLDAP(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersOpenLDAP(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.AD
                For i As Integer = 0 To UBound(lexv.G_containersADS)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersADS(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersADS(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.eDirectory
                For i As Integer = 0 To UBound(lexv.G_containersEDir)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersEDir(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersEDir(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.eDirectory55
                For i As Integer = 0 To UBound(lexv.G_containersE55)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersE55(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersE55(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.DirX
                For i As Integer = 0 To UBound(lexv.G_containersDirX)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersDirX(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersDirX(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.iPlanet
                For i As Integer = 0 To UBound(lexv.G_containersiPlanet)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersiPlanet(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersiPlanet(i), 0)
                    End If
                Next i
            Case LDAP_TYPE.Generic
                For i As Integer = 0 To UBound(lexv.G_containersGeneric)
                    If parentLex.containerClasses.ContainsKey(lexv.G_containersGeneric(i)) = False Then
                        parentLex.containerClasses.Add(lexv.G_containersGeneric(i), 0)
                    End If
                Next i
        End Select

        ' Built after containerClasses has been refilled, because build_container_filter reads it
        ' through parentLex.
        parentLex.ldapContainerFilter = mod_ldap.build_container_filter(parentLex)

        'Objektklassen der PseudoContainer setzen
        lexv.G_pseudoContainersOpenLDAP = temp_pseudoContainersOpenLDAP.Clone
        lexv.G_pseudoContainersADS = temp_pseudoContainersADS.Clone
        lexv.G_pseudoContainersEDir = temp_pseudoContainersEDir.Clone
        lexv.G_pseudoContainersE55 = temp_pseudoContainersE55.Clone
        lexv.G_pseudoContainersDirX = temp_pseudoContainersDirX.Clone
        lexv.G_pseudoContainersiPlanet = temp_pseudoContainersiPlanet.Clone
        lexv.G_pseudoContainersGeneric = temp_pseudoContainersGeneric.Clone

        'aktuelle Container KLassen - Sammlung aufbauen
        parentLex.pseudoContainers.Clear()
        ' Same per-type selection as for containers, but entries are added without a ContainsKey
        ' check.
        Select Case parentLex.dirType
            Case LDAP_TYPE.OpenLDAP
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersOpenLDAP)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersOpenLDAP(i), 0)
                Next i
            Case LDAP_TYPE.AD
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersADS)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersADS(i), 0)
                Next i
            Case LDAP_TYPE.eDirectory
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersEDir)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersEDir(i), 0)
                Next i
            Case LDAP_TYPE.eDirectory55
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersE55)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersE55(i), 0)
                Next i
            Case LDAP_TYPE.DirX
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersDirX)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersDirX(i), 0)
                Next i
            Case LDAP_TYPE.iPlanet
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersiPlanet)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersiPlanet(i), 0)
                Next i
            Case LDAP_TYPE.Generic
                For i As Integer = 0 To UBound(lexv.G_pseudoContainersGeneric)
                    parentLex.pseudoContainers.Add(lexv.G_pseudoContainersGeneric(i), 0)
                Next i
        End Select

        ' Must follow the refill of pseudoContainers, which build_pseudo_filter reads.
        parentLex.ldapContainerFilterPseudo = mod_ldap.build_pseudo_filter(parentLex)

        'ConvertToLocaltime Attribute setzen
        lexv.G_MSDateTimeAttributes = temp_MSDateTimeAttributes.Clone
        ' Rebuilt with lowercase keys, like the short-DN list, after the array is cloned from the
        ' temp copy.
        lexv.G_MSDateTimeAttributesList.Clear()
        For i As Integer = 0 To lexv.G_MSDateTimeAttributes.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_MSDateTimeAttributesList.Add(lexv.G_MSDateTimeAttributes(i).ToLower, 0)
        Next i
        ' The interval attributes get the same clone and lowercase rebuild; together with the
        ' date-time list they form booltempMSDateTimeAttributes.
        lexv.G_MSIntervalAttributes = temp_MSIntervalAttributes.Clone
        lexv.G_MSIntervalAttributesList.Clear()
        For i As Integer = 0 To lexv.G_MSIntervalAttributes.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_MSIntervalAttributesList.Add(lexv.G_MSIntervalAttributes(i).ToLower, 0)
        Next i

        ' Bitmap attributes: the array is cloned and its lowercase lookup list rebuilt.
        lexv.G_BitmapAttributes = temp_BitmapAttributes.Clone
        lexv.G_BitmapAttributesList.Clear()
        For i As Integer = 0 To lexv.G_BitmapAttributes.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_BitmapAttributesList.Add(lexv.G_BitmapAttributes(i).ToLower, 0)
        Next i

        ' GUID attributes: the array is cloned and its lowercase lookup list rebuilt.
        lexv.G_GUIDAttributes = temp_GUIDAttributes.Clone
        lexv.G_GUIDAttributesList.Clear()
        For i As Integer = 0 To lexv.G_GUIDAttributes.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_GUIDAttributesList.Add(lexv.G_GUIDAttributes(i).ToLower, 0)
        Next i
        ' Binary-option attributes: the array is cloned and its lowercase lookup list rebuilt.
        lexv.G_BinaryOptionAttributes = temp_BinaryOptionAttributes.Clone
        lexv.G_BinaryOptionAttributesList.Clear()
        For i As Integer = 0 To lexv.G_BinaryOptionAttributes.Length - 1
            'save LDAP-Attribute lowercase
            lexv.G_BinaryOptionAttributesList.Add(lexv.G_BinaryOptionAttributes(i).ToLower, 0)
        Next i

        'MaxLength of Salt
        Dim intSaltLength As Integer
        ' Salt length changes only when the text parses; typed input is limited to digits by
        ' txt_int_KeyPress.
        If Integer.TryParse(Me.txt_syntax_pw.Text, intSaltLength) Then lexv.G_hashSaltLength = intSaltLength


        ''LDAP linked attributes
        parentLex.ldapLinkedAttrHandling = Me.chk_linked.Checked
        ''set new arrays to Member
        lexv.G_linkedAttribsOpenLDAP = temp_linkedAttribsOpenLDAP.Clone
        ' Linked-attribute arrays for every directory type are cloned; no lookup list is rebuilt
        ' for them here.
        lexv.G_linkedAttribsADS = temp_linkedAttribsADS.Clone
        lexv.G_linkedAttribsEDir = temp_linkedAttribsEDir.Clone
        lexv.G_linkedAttribsE55 = temp_linkedAttribsE55.Clone
        lexv.G_linkedAttribsDirX = temp_linkedAttribsDirX.Clone
        lexv.G_linkedAttribsiPlanet = temp_linkedAttribsiPlanet.Clone
        lexv.G_linkedAttribsGeneric = temp_linkedAttribsGeneric.Clone

        'Warnings
        lexv.G_objDeleteWarn = Me.chk_dlg_objdelete_warn.Checked
        ' Each warning and prompt setting is copied straight from its checkbox.
        lexv.G_objDeleteSubtreeWarn = Me.chk_dlg_subtreedelete_warn.Checked
        lexv.G_attrRemoveWarn = Me.chk_dlg_attrremove_warn.Checked
        lexv.G_passCleartextWarn = Me.chk_dlg_passclear_warn.Checked
        lexv.G_attrSetEmptyWarn = Me.chk_dlg_attrsetempty_warn.Checked
        lexv.G_asciiWarn = Me.chk_dlg_ascii_warn.Checked
        lexv.G_readOnlyInform = Me.chk_dlg_ro_inform.Checked
        lexv.G_readOnlyIndicate = Me.chk_dlg_ro_indicate.Checked
        lexv.G_filterBlink = Me.chk_dlg_filters_warn.Checked
        lexv.G_subtreeCloneAsk = Me.chk_dlg_asksubtreeclone.Checked

        'ReadOnly Status unteren status Leiste anzeigen
        parentLex.lbl_ro_status.Text = CStr(IIf(lexv.G_readonlyLEX, "ReadOnly Mode", "Write Mode"))
        ' Read-only mode shows green and write mode shows red, both with white text.
        parentLex.lbl_ro_status.BackColor = IIf(lexv.G_readonlyLEX, Color.Green, Color.Red)
        parentLex.lbl_ro_status.ForeColor = Color.White

        'NEUZUWEISUNG
        'Farben neu setzen

        lexv.G_changedColor = Me.lbl_color_changed.ForeColor
        lexv.G_changedColor = Me.lbl_color_changed.ForeColor

        ' Colours are stored only now, after boolReScanList was computed against the previous
        ' colours.
        lexv.G_noFilledColor = Me.lbl_color_novalue.ForeColor

        ' Compare colours are stored but take no part in the rescan decision.
        lexv.G_CmpColorDiff = Me.lbl_color_diff.ForeColor
        lexv.G_CmpColorSame = Me.lbl_color_same.ForeColor

        lexv.G_attTextColor = Me.lbl_color_text.ForeColor

        lexv.G_ColorNewObj = Me.lbl_color_must.ForeColor


        'save actual focused Object to refocus
        parentLex.focusObj = oldObjDN


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'lexAttrForm neuzeichnen notwendig ?
        If parentLex.disconnected = False AndAlso boolTempLDAPFilter Then
            ' And does not short-circuit, but the condition only tests SelectedNode for Nothing
            ' and never dereferences it, so all three terms are evaluated without risk.
            If parentLex.attShowTrvItem And parentLex.att_exploded And Not IsNothing(parentLex.trv.SelectedNode) Then
                ' Refreshes the attribute view for the selected tree node, passing its Tag and
                ' ToolTipText.
                parentLex.kick_att(Nothing, parentLex.att, parentLex.trv.SelectedNode.Tag, parentLex.trv.SelectedNode.ToolTipText, True)
            End If
            ' On a full reload the focus object set just above is cleared again, along with the
            ' last listed DN, before show_new_lst rebuilds the list.
            parentLex.focusObj = ""
            parentLex.lstOldDn = ""
            parentLex.att.Items.Clear()
            parentLex.show_new_lst()
        ElseIf parentLex.disconnected = False Then
            ' With no reload needed, the attribute view is refreshed only if a rescan flag is set
            ' and an object is currently shown. The last argument is False when the attribute
            ' filter changed.
            If boolReScanList AndAlso parentLex.attObj <> "" Then
                parentLex.kick_att(Nothing, parentLex.att, parentLex.attObj, parentLex.attObjClass, Not boolTempAttrFilterMode)
            End If
        End If

        'Dialog verlassen
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' DialogResult is set before Close so the caller sees OK, and Dispose then releases the
        ' form.
        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Nothing is copied to lexv or parentLex on cancel, so every temp_ value edited in the
        ' dialog is discarded.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Shared by the page-size and salt-length boxes. Digits and control keys pass, and any other
    ''' key is swallowed by setting Handled.
    ''' </summary>
    Private Sub txt_int_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_pagesize.KeyPress, txt_syntax_pw.KeyPress
        ' Nur Zahlen verarbeiten
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_update.Click
        ' A found update is shown in a modeless dialog, while the no-update notice is modal.
        Dim noUpdateBox As dlg_msgbox
        Dim updateMsgBox As dlg_msgbox_update
        Dim updateVersion As String = Nothing
        Dim updateText As String = Nothing

        ' The wait cursor covers the web check and is reset on both branches before any dialog
        ' opens.
        Me.Cursor = Cursors.WaitCursor

        'Falls die aktuelle Version hoeher ist als die auf der website, dann kein Update machen
        If webupdate_available(False, updateVersion, updateText) Then
            Me.Cursor = Cursors.Default
            ' updateVersion and updateText start as Nothing and are passed to the update dialog as
            ' they stand after webupdate_available.
            updateMsgBox = New dlg_msgbox_update(parentLex, updateVersion, updateText)
            updateMsgBox.Update()
            updateMsgBox.Visible = True
        Else
            Me.Cursor = Cursors.Default
            noUpdateBox = New dlg_msgbox("LEX update", _
            "There is no update available on the web.", _
            "", _
            MsgBoxStyle.Information, _
            MsgBoxStyle.OkOnly, _
            False, _
            False, _
            Me, _
            325, _
            110, _
            60)
            noUpdateBox.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' The browser opens at the current profile path, and a non-empty choice gets a trailing
    ''' backslash.
    ''' </summary>
    Private Sub btn_files_prof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_files_prof.Click
        ' The ShowDialog result is not checked, so the text box takes whatever SelectedPath holds
        ' when the browser closes.
        dlg_folder_browser.SelectedPath = Me.txt_files_prof.Text
        dlg_folder_browser.ShowDialog()
        If dlg_folder_browser.SelectedPath <> "" Then
            Me.txt_files_prof.Text = dlg_folder_browser.SelectedPath
            If Microsoft.VisualBasic.Right(Me.txt_files_prof.Text, 1) <> "\" Then Me.txt_files_prof.Text = Me.txt_files_prof.Text & "\"
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the profile-path button, for the cache path.
    ''' </summary>
    Private Sub btn_files_cache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_files_cache.Click
        dlg_folder_browser.SelectedPath = Me.txt_files_cache.Text
        dlg_folder_browser.ShowDialog()
        If dlg_folder_browser.SelectedPath <> "" Then
            Me.txt_files_cache.Text = dlg_folder_browser.SelectedPath
            If Microsoft.VisualBasic.Right(Me.txt_files_cache.Text, 1) <> "\" Then Me.txt_files_cache.Text = Me.txt_files_cache.Text & "\"
        End If
    End Sub

    ''' <summary>
    ''' One folder choice, started from the profile path, sets both the profile and the cache path.
    ''' </summary>
    Private Sub btn_files_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_files_all.Click
        dlg_folder_browser.SelectedPath = Me.txt_files_prof.Text
        dlg_folder_browser.ShowDialog()
        If dlg_folder_browser.SelectedPath <> "" Then
            Me.txt_files_prof.Text = dlg_folder_browser.SelectedPath
            If Microsoft.VisualBasic.Right(Me.txt_files_prof.Text, 1) <> "\" Then Me.txt_files_prof.Text = Me.txt_files_prof.Text & "\"
            Me.txt_files_cache.Text = dlg_folder_browser.SelectedPath
            If Microsoft.VisualBasic.Right(Me.txt_files_cache.Text, 1) <> "\" Then Me.txt_files_cache.Text = Me.txt_files_cache.Text & "\"
        End If
    End Sub

    ''' <summary>
    ''' Tag keeps the last real selection. The blank placeholder added when updates are turned off
    ''' has empty text and is skipped here, so it never overwrites Tag.
    ''' </summary>
    Private Sub cmb_update_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_update.SelectedIndexChanged
        If cmb_update.Text = "" Then Exit Sub
        cmb_update.Tag = cmb_update.SelectedIndex
    End Sub

    Private Sub chk_update_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_update.CheckedChanged
        ' sender.Checked is read late-bound.
        If sender.Checked Then
            cmb_update.Enabled = True
            ' When checked, the blank placeholder is removed and the text is restored from the
            ' index in Tag; a Tag of Nothing converts to 0, the first item.
            cmb_update.Items.Remove("")
            cmb_update.Text = CStr(cmb_update.Items(CInt(cmb_update.Tag)))
        Else
            cmb_update.Enabled = False
            ' When unchecked, a blank item is added and shown so the disabled box appears empty.
            cmb_update.Items.Add("")
            cmb_update.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Sets the displayed and the stored relative filter to match-all together, so the two stay in
    ''' step.
    ''' </summary>
    Private Sub btn_filter_empty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_empty.Click
        Me.txt_filter_br.Text = "(objectClass=*)"
        Me.realtiveFilter = "(objectClass=*)"
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_save.Click
        ' Saves both the displayed absolute filter and its relative form.
        save_ldap_filter(Me.txt_filter_br.Text, Me.realtiveFilter, Me)
    End Sub

    Private Sub btn_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_load.Click

        ' The text box changes only when load_ldap_filter returns True. The conversion uses the
        ' connection's time string syntax.
        If load_ldap_filter(Me.realtiveFilter, Me) Then
            'relativen Filter in absoluten Filter verwandeln, mit ZeitCorrectur
            Me.txt_filter_br.Text = mod_ldap.absolut_ldap_filter(Me.realtiveFilter, Me.parentLex.timeStringSyntax)
        End If
    End Sub

    Private Sub btn_load_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load_list.Click
        ' Opens the saved-filter list anchored to btn_load_list.
        show_ldap_filter_pulldown(btn_load_list, Me)
    End Sub

    ''' <summary>
    ''' Attached to the saved-filter menu items by build_ldap_filter_submenu. sender.Tag must hold
    ''' the filter file path, and it is read late-bound.
    ''' </summary>
    Sub ctx_loadfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strPFILTER As String
        Dim PFILTER As System.IO.StreamReader = Nothing

        ' The file path is read late-bound from the menu item's Tag.
        strPFILTER = sender.Tag

        Try

            'Einlesen
            PFILTER = My.Computer.FileSystem.OpenTextFileReader(strPFILTER)

            'lesen ? keine Filterdatei leer als Filter.
            If PFILTER.EndOfStream Then
                ' An empty file clears both the relative and the displayed filter.
                realtiveFilter = ""
                Me.txt_filter_br.Text = ""
            Else
                ' Only the first line of the file is used, with surrounding whitespace trimmed.
                realtiveFilter = PFILTER.ReadLine.Trim
                'relativen Filter in absoluten Filter verwandeln, mit ZeitCorrectur
                Me.txt_filter_br.Text = mod_ldap.absolut_ldap_filter(Me.realtiveFilter, Me.parentLex.timeStringSyntax)
            End If

            'schliessen
            PFILTER.Close()

        Catch ex As Exception
            Try
                ' If opening the file failed, PFILTER is still Nothing; the inner Try swallows the
                ' resulting exception so the error box is still shown.
                PFILTER.Close()
            Catch
            End Try

            Dim errBox As New dlg_msgbox _
            ("LDAP Filter Error", _
            "Could not read from filter file" & vbNewLine & vbNewLine & _
            "Error message was:", _
            ex.Message, _
             MsgBoxStyle.Critical, _
             MsgBoxStyle.OkOnly, _
             False, _
             True, _
             Me.ParentForm, _
             325, _
             175, _
             45)
            errBox.ShowDialog()
        End Try
    End Sub


    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        Dim fac As dlg_filterfac_edit
        ' Splits a single comparison filter into attribute, optional ":rule:", operator and value.
        ' "(cn>=abc)" gives cn, "", ">=", "abc", and "(uid:caseExactMatch:=x)" gives rule
        ' ":caseExactMatch:" and op "=". The lookbehind keeps a plain "=" from matching the second
        ' character of "<=", "~=" or ">=".
        Dim rxAtt As New System.Text.RegularExpressions.Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$", System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim rxMatch As System.Text.RegularExpressions.Match
        Dim strOp As String


        rxMatch = rxAtt.Match(Me.txt_filter_br.Text)
        ' The groups are read before Success is tested; on a failed match they are empty strings,
        ' and the branch below replaces them.
        strOp = rxMatch.Groups("op").Value
        Dim strValue As String = rxMatch.Groups("value").Value
        Dim strRule As String = rxMatch.Groups("rule").Value

        'Match falsch ? dann
        If rxMatch.Success = False Then

            ' Falls back to the "(attr...)" form with three literal dots, e.g. "(mail...)" gives
            ' attr mail, op "=" and value "...". If this also fails, attr and op stay empty and
            ' the editor opens without them.
            Dim rxPresent As New System.Text.RegularExpressions.Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$")
            rxMatch = rxPresent.Match(Me.txt_filter_br.Text)
            strOp = IIf(rxMatch.Groups("attr").Value = "", "", "=")
            strValue = "..."
            strRule = ""

        End If
        ' The editor opens modeless.
        fac = New dlg_filterfac_edit(False, parentLex, Me, Nothing, rxMatch.Groups("attr").Value, strOp, strRule, strValue)

        fac.Visible = True

    End Sub

    Private Sub btn_filter_construct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_construct.Click
        ' Opens the filter constructor modeless, passing parentLex and this dialog.
        Dim fac As New dlg_filterfac_construct(Me.parentLex, Me, True)
        fac.Visible = True
    End Sub

    Private Sub btn_filter_transfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_transfer.Click
        ' Copies the filter text from txt_filter_fa, then lets pending window messages run before
        ' the relative filter is taken from the global G_ldapFactoryFilterRelative.
        Me.txt_filter_br.Text = Me.txt_filter_fa.Text
        My.Application.DoEvents()
        'filter speichern
        Me.realtiveFilter = lexv.G_ldapFactoryFilterRelative
    End Sub

    Private Sub btn_filter_factory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filter_factory.Click
        ' Opens the filter factory modeless, passing parentLex and this dialog.
        Dim factory As New dlg_filterfac(Me.parentLex, Me, True)
        factory.Visible = True
    End Sub
End Class
