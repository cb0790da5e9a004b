Option Compare Text

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

#Region "bit tables"
    ''' <summary>
    ''' Fills the bit tables once the controls exist; the first handle creation comes before Load,
    ''' later recreations (FormBorderStyle changes) find the tables filled. bitField holds the value
    ''' of every bit check box by name: chk_int_00 to chk_int_15 of the integer editor, the flag
    ''' boxes of the AD editors, and the sAMAccountType radio buttons (whole values, not bits).
    ''' bitMenu holds the value of every bit menu item, bitChecks1 maps a check box to its menu item
    ''' and bitChecks2 a menu item to its check box. bitFormChk and bitFormMnu are indexed by bit
    ''' number.
    ''' </summary>
    Private Sub fill_bit_tables(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        If Not IsNothing(bitField) Then Exit Sub
        Dim i As Integer

        bitFormChk = New CheckBox() {chk_int_00, chk_int_01, chk_int_02, chk_int_03, chk_int_04, chk_int_05, chk_int_06, chk_int_07, _
                                     chk_int_08, chk_int_09, chk_int_10, chk_int_11, chk_int_12, chk_int_13, chk_int_14, chk_int_15}
        bitFormMnu = New ToolStripMenuItem() {mnu_bit_00000001, mnu_bit_00000002, mnu_bit_00000004, mnu_bit_00000008, _
                                              mnu_bit_00000010, mnu_bit_00000020, mnu_bit_00000040, mnu_bit_00000080, _
                                              mnu_bit_00000100, mnu_bit_00000200, mnu_bit_00000400, mnu_bit_00000800, _
                                              mnu_bit_00001000, mnu_bit_00002000, mnu_bit_00004000, mnu_bit_00008000, _
                                              mnu_bit_00010000, mnu_bit_00020000, mnu_bit_00040000, mnu_bit_00080000, _
                                              mnu_bit_00100000, mnu_bit_00200000, mnu_bit_00400000, mnu_bit_00800000, _
                                              mnu_bit_01000000, mnu_bit_02000000, mnu_bit_04000000, mnu_bit_08000000, _
                                              mnu_bit_10000000, mnu_bit_20000000, mnu_bit_40000000, mnu_bit_80000000}
        bitField = New Hashtable
        bitMenu = New Hashtable
        bitChecks1 = New Hashtable
        bitChecks2 = New Hashtable
        For i = 0 To 31
            ' The menu adds to an unsigned value, so bit 31 is 2147483648 there.
            bitMenu.Add(bitFormMnu(i).Name, CLng(2 ^ i))
            If i <= 15 Then
                bitField.Add(bitFormChk(i).Name, CInt(2 ^ i))
                bitChecks1.Add(bitFormChk(i).Name, bitFormMnu(i))
                bitChecks2.Add(bitFormMnu(i).Name, bitFormChk(i))
            End If
        Next

        ' userAccountControl
        bitField.Add(chk_userAccountControl_script.Name, &H1)
        bitField.Add(chk_userAccountControl_disabled.Name, &H2)
        bitField.Add(chk_userAccountControl_homedir.Name, &H8)
        bitField.Add(chk_userAccountControl_lockout.Name, &H10)
        bitField.Add(chk_userAccountControl_pwdnotrquired.Name, &H20)
        bitField.Add(chk_userAccountControl_pwdcantchange.Name, &H40)
        bitField.Add(chk_userAccountControl_pwdreversible.Name, &H80)
        bitField.Add(chk_userAccountControl_tempduplicate.Name, &H100)
        bitField.Add(chk_userAccountControl_normal.Name, &H200)
        bitField.Add(chk_userAccountControl_trust.Name, &H800)
        bitField.Add(chk_userAccountControl_ws.Name, &H1000)
        bitField.Add(chk_userAccountControl_dc.Name, &H2000)
        bitField.Add(chk_userAccountControl_pwdnotexpire.Name, &H10000)
        bitField.Add(chk_userAccountControl_mns.Name, &H20000)
        bitField.Add(chk_userAccountControl_smartcard.Name, &H40000)
        bitField.Add(chk_userAccountControl_trustedfordelegation.Name, &H80000)
        bitField.Add(chk_userAccountControl_notdelegated.Name, &H100000)
        bitField.Add(chk_userAccountControl_des.Name, &H200000)
        bitField.Add(chk_userAccountControl_nopreauth.Name, &H400000)
        bitField.Add(chk_userAccountControl_pwdexpired.Name, &H800000)
        bitField.Add(chk_userAccountControl_trustedfordelegauth.Name, &H1000000)
        bitField.Add(chk_userAccountControl_rodc.Name, &H4000000)
        ' groupType; the security bit is bit 31, so security groups have negative values
        bitField.Add(chk_groupType_system.Name, &H1)
        bitField.Add(chk_groupType_global.Name, &H2)
        bitField.Add(chk_groupType_domlocal.Name, &H4)
        bitField.Add(chk_groupType_universal.Name, &H8)
        bitField.Add(chk_groupType_auth_basic.Name, &H10)
        bitField.Add(chk_groupType_auth_query.Name, &H20)
        bitField.Add(chk_groupType_security.Name, &H80000000)
        ' systemFlags; the low bits mean one thing on schema objects and another on crossRefs
        bitField.Add(chk_systemflags_noreplicate.Name, &H1)
        bitField.Add(chk_systemflags_gc.Name, &H2)
        bitField.Add(chk_systemflags_constructed.Name, &H4)
        bitField.Add(chk_systemflags_operational.Name, &H8)
        bitField.Add(chk_systemflags_base.Name, &H10)
        bitField.Add(chk_systemflags_rdn.Name, &H20)
        bitField.Add(chk_systemflags_immediatedelete.Name, &H2000000)
        bitField.Add(chk_systemflags_nomove.Name, &H4000000)
        bitField.Add(chk_systemflags_norename.Name, &H8000000)
        bitField.Add(chk_systemflags_cfgmoverest.Name, &H10000000)
        bitField.Add(chk_systemflags_cfgmove.Name, &H20000000)
        bitField.Add(chk_systemflags_cfgrename.Name, &H40000000)
        bitField.Add(chk_systemflags_nodelete.Name, &H80000000)
        ' searchFlags
        bitField.Add(chk_searchFlags_idx.Name, &H1)
        bitField.Add(chk_searchFlags_idxcont.Name, &H2)
        bitField.Add(chk_searchFlags_anr.Name, &H4)
        bitField.Add(chk_searchFlags_preserve.Name, &H8)
        bitField.Add(chk_searchFlags_copy.Name, &H10)
        bitField.Add(chk_searchFlags_tuple.Name, &H20)
        bitField.Add(chk_searchFlags_vlv.Name, &H40)
        bitField.Add(chk_searchFlags_confidential.Name, &H80)
        bitField.Add(chk_searchFlags_noaudit.Name, &H100)
        bitField.Add(chk_searchFlags_rodc.Name, &H200)
        ' sAMAccountType (whole values)
        bitField.Add(rdb_samAccountType_group.Name, &H10000000)
        bitField.Add(rdb_samAccountType_groupnonsecure.Name, &H10000001)
        bitField.Add(rdb_samAccountType_alias.Name, &H20000000)
        bitField.Add(rdb_samAccountType_aliasnonecure.Name, &H20000001)
        bitField.Add(rdb_samAccountType_user.Name, &H30000000)
        bitField.Add(rdb_samAccountType_machine.Name, &H30000001)
        bitField.Add(rdb_samAccountType_trust.Name, &H30000002)
        bitField.Add(rdb_samAccountType_appbasic.Name, &H40000000)
        bitField.Add(rdb_samAccountType_appquery.Name, &H40000001)
    End Sub

    ''' <summary>
    ''' Reads a flag value as a 32-bit number. Values above Int32.MaxValue are taken as their
    ''' signed twin, so "2147483650" and "-2147483646" both give the global security group.
    ''' </summary>
    Private Function flag_value(ByVal value As String, ByRef bits As Integer) As Boolean
        Dim l As Long
        bits = 0
        If Not Long.TryParse(value, l) OrElse l < Int32.MinValue OrElse l > UInt32.MaxValue Then Return False
        If l > Int32.MaxValue Then l -= 4294967296L
        bits = CInt(l)
        Return True
    End Function

    ''' <summary>
    ''' Shows value in the flag boxes of the current AD flag editor (for sAMAccountType: checks the
    ''' radio button of that value). An empty value and "*" clear them and count as valid; False
    ''' means the value is no 32-bit number.
    ''' </summary>
    Private Function paint_bitchks(ByVal value As String) As Boolean
        Dim bits As Integer
        Dim valid As Boolean = value = "" OrElse value = "*"
        Dim wasChanging As Boolean = othersAreChanging

        If Not valid Then valid = flag_value(value, bits)
        ' The boxes' own handlers must not write the filter back while they are painted.
        othersAreChanging = True
        If Not IsNothing(currentControl) Then paint_bitchks_controls(currentControl, bits)
        othersAreChanging = wasChanging
        Return valid
    End Function

    Private Sub paint_bitchks_controls(ByVal parent As Control, ByVal bits As Integer)
        For Each ctl As Control In parent.Controls
            If bitField.ContainsKey(ctl.Name) Then
                If TypeOf ctl Is RadioButton Then
                    CType(ctl, RadioButton).Checked = (bits = CInt(bitField(ctl.Name)))
                ElseIf TypeOf ctl Is CheckBox Then
                    CType(ctl, CheckBox).Checked = ((bits And CInt(bitField(ctl.Name))) <> 0)
                End If
            End If
            If ctl.HasChildren Then paint_bitchks_controls(ctl, bits)
        Next
    End Sub

    ''' <summary>
    ''' Writes the term of an AD flag editor with the rule its radio buttons choose: "all these bits"
    ''' gives the bitwise AND rule 803, "any of these bits" the OR rule 804, "exact value" none.
    ''' </summary>
    Private Sub write_flag_filter(ByVal valueText As String)
        Dim rule As String = ""
        If bitWiseHandling Then
            If current_rdb_bit_and.Checked Then
                rule = ":1.2.840.113556.1.4.803:"
            ElseIf current_rdb_bit_or.Checked Then
                rule = ":1.2.840.113556.1.4.804:"
            End If
        End If
        opWildcard = False
        ' Written with the guard down, so txt_filter_TextChanged reads the term back and repaints
        ' the boxes.
        txt_filter.Text = "(" & opStrStart & attrName & rule & opStr & valueText & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True
    End Sub
#End Region

#Region "AD flag editors"
    ''' <summary>
    ''' Each flag box adds its bit to the value of the term or takes it out, e.g. "Account is
    ''' disabled" (2) and "Normal account" (512) give 514.
    ''' </summary>
    Private Sub chk_bit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        chk_userAccountControl_script.CheckedChanged, chk_userAccountControl_disabled.CheckedChanged, chk_userAccountControl_homedir.CheckedChanged, _
        chk_userAccountControl_lockout.CheckedChanged, chk_userAccountControl_pwdnotrquired.CheckedChanged, chk_userAccountControl_pwdcantchange.CheckedChanged, _
        chk_userAccountControl_pwdreversible.CheckedChanged, chk_userAccountControl_tempduplicate.CheckedChanged, chk_userAccountControl_normal.CheckedChanged, _
        chk_userAccountControl_trust.CheckedChanged, chk_userAccountControl_ws.CheckedChanged, chk_userAccountControl_dc.CheckedChanged, _
        chk_userAccountControl_pwdnotexpire.CheckedChanged, chk_userAccountControl_mns.CheckedChanged, chk_userAccountControl_smartcard.CheckedChanged, _
        chk_userAccountControl_trustedfordelegation.CheckedChanged, chk_userAccountControl_notdelegated.CheckedChanged, chk_userAccountControl_des.CheckedChanged, _
        chk_userAccountControl_nopreauth.CheckedChanged, chk_userAccountControl_pwdexpired.CheckedChanged, chk_userAccountControl_trustedfordelegauth.CheckedChanged, _
        chk_userAccountControl_rodc.CheckedChanged, _
        chk_groupType_system.CheckedChanged, chk_groupType_global.CheckedChanged, chk_groupType_domlocal.CheckedChanged, chk_groupType_universal.CheckedChanged, _
        chk_groupType_auth_basic.CheckedChanged, chk_groupType_auth_query.CheckedChanged, chk_groupType_security.CheckedChanged, _
        chk_systemflags_noreplicate.CheckedChanged, chk_systemflags_gc.CheckedChanged, chk_systemflags_constructed.CheckedChanged, _
        chk_systemflags_operational.CheckedChanged, chk_systemflags_base.CheckedChanged, chk_systemflags_rdn.CheckedChanged, _
        chk_systemflags_immediatedelete.CheckedChanged, chk_systemflags_nomove.CheckedChanged, chk_systemflags_norename.CheckedChanged, _
        chk_systemflags_cfgmoverest.CheckedChanged, chk_systemflags_cfgmove.CheckedChanged, chk_systemflags_cfgrename.CheckedChanged, _
        chk_systemflags_nodelete.CheckedChanged, _
        chk_searchFlags_idx.CheckedChanged, chk_searchFlags_idxcont.CheckedChanged, chk_searchFlags_anr.CheckedChanged, chk_searchFlags_preserve.CheckedChanged, _
        chk_searchFlags_copy.CheckedChanged, chk_searchFlags_tuple.CheckedChanged, chk_searchFlags_vlv.CheckedChanged, chk_searchFlags_confidential.CheckedChanged, _
        chk_searchFlags_noaudit.CheckedChanged, chk_searchFlags_rodc.CheckedChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        Dim b As Integer
        ' An empty, "*" or non-numeric value counts as 0.
        flag_value(valueString, b)
        If sender.Checked Then
            b = b Or CInt(bitField(sender.Name))
        Else
            b = b And Not CInt(bitField(sender.Name))
        End If
        write_flag_filter(CStr(b))
    End Sub

    ''' <summary>
    ''' Switches the term between the bitwise AND rule, the bitwise OR rule and the exact value,
    ''' keeping the value.
    ''' </summary>
    Private Sub rdb_bit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        rdb_useraccountcontrol_and.CheckedChanged, rdb_useraccountcontrol_or.CheckedChanged, rdb_useraccountcontrol_value.CheckedChanged, _
        rdb_groupType_and.CheckedChanged, rdb_groupType_or.CheckedChanged, rdb_groupType_value.CheckedChanged, _
        rdb_systemFlags_and.CheckedChanged, rdb_systemFlags_or.CheckedChanged, rdb_systemFlags_value.CheckedChanged, _
        rdb_searchFlags_and.CheckedChanged, rdb_searchFlags_or.CheckedChanged, rdb_searchFlags_value.CheckedChanged
        ' The radio button being cleared also fires; only the newly checked one acts.
        If othersAreChanging OrElse Not sender.Checked Then Exit Sub

        Dim b As Integer
        If flag_value(valueString, b) Then
            write_flag_filter(CStr(b))
        Else
            write_flag_filter("")
        End If
    End Sub

    ''' <summary>
    ''' sAMAccountType holds one value, not bits, so each radio button writes its plain value.
    ''' </summary>
    Private Sub rdb_samAccountType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        rdb_samAccountType_group.CheckedChanged, rdb_samAccountType_groupnonsecure.CheckedChanged, rdb_samAccountType_alias.CheckedChanged, _
        rdb_samAccountType_aliasnonecure.CheckedChanged, rdb_samAccountType_user.CheckedChanged, rdb_samAccountType_machine.CheckedChanged, _
        rdb_samAccountType_trust.CheckedChanged, rdb_samAccountType_appbasic.CheckedChanged, rdb_samAccountType_appquery.CheckedChanged
        If othersAreChanging OrElse Not sender.Checked Then Exit Sub

        write_flag_filter(CStr(bitField(sender.Name)))
    End Sub
#End Region

#Region "SID, GUID, objectClass"
    Private Sub txt_sid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_sid.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        Dim sid() As Byte = Nothing
        ' A text that is no SID (yet) leaves the term as it is and marks it false.
        If sidstring_to_sidoctet(txt_sid.Text.Trim, sid) Then
            txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(octet_to_hexstr(sid)) & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True
        Else
            txt_filter.BackColor = C_defaultColorFalseFilter
            btn_op.Visible = False
        End If

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Browses for an object and puts its objectSid into the SID box.
    ''' </summary>
    Private Sub btn_sid_br_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sid_br.Click
        Dim sid() As Byte = Nothing
        Dim sidString As String = ""
        Dim errorDescription As String = ""

        ' The picker writes the DN into the SID box, which is then replaced by the DN's objectSid.
        browseResult = txt_sid : browseResultWithFilter = False
        btn_browse_Click(sender, e)
        If Not txt_sid.Text.Contains("=") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        If get_ad_sid_by_dn(parentLex, txt_sid.Text, sid, errorDescription) AndAlso sidoctet_to_sidstring(sid, sidString) Then
            Me.Cursor = Cursors.Default
            txt_sid.Text = sidString
        Else
            Me.Cursor = Cursors.Default
            Dim errMsg As New dlg_msgbox("LDAP Filter Error", _
                "Could not read the objectSid of" & vbCrLf & tailorString(txt_sid.Text, 300) & vbCrLf & vbCrLf & "Error message:", _
                errorDescription, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45)
            errMsg.ShowDialog()
        End If
    End Sub

    Private Sub cmb_sid_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_sid.DropDown
        othersAreChanging = True
        ' The placeholder is removed while the list is open so it cannot be picked.
        cmb_sid.Items.Remove("Choose wellknown SID or browse")
        othersAreChanging = False
    End Sub

    Private Sub cmb_sid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_sid.SelectedIndexChanged
        If (othersAreChanging = True) Then Return

        Dim sidString As String = ""
        ' The well-known SIDs are kept by name with their binary SID. The SID text is set before
        ' the guard, so the SID box handler still rebuilds the filter.
        If Not IsNothing(cmb_sid.SelectedItem) AndAlso G_schema(parentLex.schIdx)(12)(6).ContainsKey(cmb_sid.SelectedItem) AndAlso _
            sidoctet_to_sidstring(G_schema(parentLex.schIdx)(12)(6)(cmb_sid.SelectedItem), sidString) Then
            txt_sid.Text = sidString
            txt_sid.Focus()
        End If
        othersAreChanging = True
        cmb_sid.Items.Add("Choose wellknown SID or browse")
        cmb_sid.Text = "Choose wellknown SID or browse"
        othersAreChanging = False
    End Sub

    Private Sub cmb_sid_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_sid.DropDownClosed
        If (cmb_sid.Text <> "") Then Return

        othersAreChanging = True
        cmb_sid.Items.Add("Choose wellknown SID or browse")
        cmb_sid.Text = "Choose wellknown SID or browse"
        othersAreChanging = False
    End Sub

    Private Sub txt_guid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_guid.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        Dim guid() As Byte = Nothing
        If guidstring_to_guidoctet(txt_guid.Text.Trim, guid) Then
            txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(octet_to_hexstr(guid)) & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True
        Else
            txt_filter.BackColor = C_defaultColorFalseFilter
            btn_op.Visible = False
        End If

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Browses for an object and puts its objectGUID into the GUID box.
    ''' </summary>
    Private Sub btn_guid_br_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_guid_br.Click
        Dim guid() As Byte = Nothing
        Dim guidString As String = ""
        Dim errorDescription As String = ""

        browseResult = txt_guid : browseResultWithFilter = False
        btn_browse_Click(sender, e)
        If Not txt_guid.Text.Contains("=") Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        If get_ad_guid_by_dn(parentLex, txt_guid.Text, guid, errorDescription) AndAlso guidoctet_to_guidstring(guid, guidString) Then
            Me.Cursor = Cursors.Default
            txt_guid.Text = guidString
        Else
            Me.Cursor = Cursors.Default
            Dim errMsg As New dlg_msgbox("LDAP Filter Error", _
                "Could not read the objectGUID of" & vbCrLf & tailorString(txt_guid.Text, 300) & vbCrLf & vbCrLf & "Error message:", _
                errorDescription, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45)
            errMsg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Typing or picking a class writes it as the value.
    ''' </summary>
    Private Sub cmb_objclass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_objclass.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        txt_filter.Text = "(" & opStrStart & attrName & opStr & cmb_objclass.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub
#End Region

#Region "Novell timestamp"
    ''' <summary>
    ''' Builds "seconds#replicaNumber#eventId" from the pickers and the two number boxes, the
    ''' inverse of what txt_filter_TextChanged shows.
    ''' </summary>
    Private Sub novtimestamp_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles datetime_novtimestmap_date.ValueChanged, datetime_novtimestamp_time.ValueChanged, _
        txt_novtimestamp_repnum.TextChanged, txt_novtimestamp_eventid.TextChanged
        If othersAreChanging Then Exit Sub
        othersAreChanging = True

        Dim tmpDateTime As DateTime = New Date(datetime_novtimestmap_date.Value.Year, datetime_novtimestmap_date.Value.Month, datetime_novtimestmap_date.Value.Day, _
                                               datetime_novtimestamp_time.Value.Hour, datetime_novtimestamp_time.Value.Minute, datetime_novtimestamp_time.Value.Second)
        Try
            strData = CStr(datetime_to_epoch(tmpDateTime))
            txt_filter.Text = "(" & opStrStart & attrName & opStr & strData & "#" & txt_novtimestamp_repnum.Text & "#" & txt_novtimestamp_eventid.Text & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True
        Catch
            ' Times before 1970 have no seconds value.
            txt_filter.BackColor = C_defaultColorFalseFilter
            btn_op.Visible = False
        End Try

        othersAreChanging = False
    End Sub
#End Region

End Class
