' Turns input from several value editors into a one-clause LDAP filter in txt_filter, built from
' opStrStart, attrName, opStr, the value and opStrEnd. A 32-bit integer is edited through bit menu
' items, decimal and hex text and a 16-box check grid, and a 64-bit value through decimal, hex and
' high/low hex fields. Hex text, a browsed DN and two kinds of date/time pickers feed the same
' filter. Handlers that rewrite sibling controls raise the shared othersAreChanging flag first, so
' the change events they trigger return early. The date handlers store a relative token in
' relativeDateTime after updating the pickers, because the picker handlers clear it; with Option
' Compare Text, string comparisons and Select Case labels ignore case.
Option Compare Text

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for each of the 32 bit menu items: toggles the clicked bit, recomputes the signed
    ''' 32-bit value from the hex field, refreshes decimal, hex, binary and the check grid, rebuilds
    ''' the filter and starts or stops the blink. sender is late-bound, so each item must expose
    ''' Checked and Name, and Name must be a key of bitMenu.
    ''' </summary>
    Private Sub mnu_bit_00000000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnu_bit_00000001.Click, mnu_bit_00000002.Click, mnu_bit_00000004.Click, mnu_bit_00000008.Click, _
        mnu_bit_00000010.Click, mnu_bit_00000020.Click, mnu_bit_00000040.Click, mnu_bit_00000080.Click, _
        mnu_bit_00000100.Click, mnu_bit_00000200.Click, mnu_bit_00000400.Click, mnu_bit_00000800.Click, _
        mnu_bit_00001000.Click, mnu_bit_00002000.Click, mnu_bit_00004000.Click, mnu_bit_00008000.Click, _
        mnu_bit_00010000.Click, mnu_bit_00020000.Click, mnu_bit_00040000.Click, mnu_bit_00080000.Click, _
        mnu_bit_00100000.Click, mnu_bit_00200000.Click, mnu_bit_00400000.Click, mnu_bit_00800000.Click, _
        mnu_bit_01000000.Click, mnu_bit_02000000.Click, mnu_bit_04000000.Click, mnu_bit_08000000.Click, _
        mnu_bit_10000000.Click, mnu_bit_20000000.Click, mnu_bit_40000000.Click, mnu_bit_80000000.Click

        If othersAreChanging Then Exit Sub
        othersAreChanging = True

        ' An empty field is treated as zero so the CInt and CUInt conversions below have something
        ' to parse.
        If txt_editint_dec.Text = "" OrElse txt_editint_hex.Text = "" Then
            txt_editint_dec.Text = "0"
            txt_editint_hex.Text = "0"
        End If

        Dim varY As Object
        varY = CInt(txt_editint_dec.Text)

        ' Hier Bit-OR bzw. bit-masking usw ...
        sender.Checked = Not (sender.Checked)
        ' Keeps the check box registered in bitChecks2 under the same name, if any, in step with
        ' the menu item.
        If bitChecks2.ContainsKey(sender.Name) Then
            bitChecks2.Item(sender.Name).Checked = sender.Checked
        End If

        ' The hex field drives the arithmetic; adding or subtracting the bit's value acts as
        ' setting or clearing it, which relies on the item's checked state matching that bit in
        ' the hex value before the click.
        Dim tmpLong As UInteger = CUInt("&H" & txt_editint_hex.Text)
        If CBool(sender.Checked) Then
            tmpLong += bitMenu.Item(sender.Name)
        Else
            tmpLong -= bitMenu.Item(sender.Name)
        End If
        Dim resultBin As String

        ' Values above Int32.MaxValue are read as two's complement negatives. Example: hex
        ' FFFFFFFF is 4294967295, UInteger.MaxValue minus that plus 1 gives 1, and the negation
        ' gives -1; hex 80000000 yields Int32.MinValue.
        If tmpLong > 2147483647 Then
            tmpLong = (UInteger.MaxValue - tmpLong) + 1
            varY = CInt(-tmpLong)
        Else
            varY = tmpLong
        End If

        txt_editint_dec.Text = CStr(varY)
        ' Hex of a negative Integer prints its 32-bit pattern, so -1 shows as FFFFFFFF, and the
        ' binary string below is built from those same bits.
        txt_editint_hex.Text = Hex(varY)

        resultBin = ulong_to_binary(CUInt("&H" & Hex(varY)))

        txt_editint_bin.Text = resultBin
        If chk_int_bitwise.Checked Then
            ' With the bitwise option the clause uses the extensible match rule ending in 803 (all
            ' given bits set) when AND is chosen and 804 (any given bit set) otherwise.
            txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & CStr(varY) & ")" & opStrEnd
        Else
            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(varY) & ")" & opStrEnd
        End If
        txt_filter.BackColor = C_defaultColorCorrectFilter

        ' Only the 16-box grid is refreshed here (fillMnu False); the menu items were already
        ' toggled above.
        set_bit_checks(resultBin, True, False)

        ' Start blinking when a bit in the 'high word part' is set
        If txt_editint_hex.Text <> "" Then
            tmpLong = CUInt("&H" & txt_editint_hex.Text)
        Else
            tmpLong = 0
        End If
        ' 65536 or more means a bit from 16 to 31 is set, which the 16-box grid cannot show, so
        ' the menu button starts blinking. A negative value always lands here because its hex
        ' pattern has bit 31 set.
        If tmpLong >= 65536 Then
            mnu_bit_button.Image = My.Resources.Cmd_BackDark
            bitBlink = True
            bit_blink_timer.Enabled = True
            bit_blink_timer.Start()
        Else
            mnu_bit_button.Image = My.Resources.Cmd_BackGrey
            bit_blink_timer.Stop()
            bit_blink_timer.Enabled = False
        End If

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Switching between AND and OR only swaps the matching-rule number; the value is taken as it
    ''' stands in the decimal field. The Visible check keeps it from acting while the radio buttons
    ''' are hidden.
    ''' </summary>
    Private Sub rdb_int_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rdb_int_and.CheckedChanged, rdb_int_or.CheckedChanged

        If Not rdb_int_and.Visible Then Exit Sub
        othersAreChanging = True

        txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & txt_editint_dec.Text & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter

        othersAreChanging = False
    End Sub

    Private Sub bit_blink_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit_blink_timer.Tick
        ' Each tick flips bitBlink and swaps the image, so the button alternates between dark and
        ' grey until the bit handler stops the timer.
        bitBlink = Not bitBlink
        If bitBlink Then
            mnu_bit_button.Image = My.Resources.Cmd_BackDark
        Else
            mnu_bit_button.Image = My.Resources.Cmd_BackGrey
        End If
    End Sub

    ''' <summary>
    ''' Writes a binary string onto the check controls, with bit i going to index i of bitFormMnu
    ''' (32 items) and/or bitFormChk (16 items).
    ''' </summary>
    Private Sub set_bit_checks(ByVal bitStr As String, ByVal fillChk As Boolean, ByVal fillMnu As Boolean)
        Dim nrChecks As Integer
        Dim varBits As String

        If fillMnu Then
            ' Left-padding with zeros and keeping the rightmost 32 characters puts the least
            ' significant bit last; a longer string loses its leftmost digits.
            varBits = Strings.Right("00000000000000000000000000000000" & bitStr, 32)
            nrChecks = 0
            Do
                ' Character 32 - i holds bit i, so index 0 is the rightmost digit. Any character
                ' other than "0" counts as set.
                bitFormMnu(nrChecks).Checked = (Mid(varBits, 32 - nrChecks, 1) <> "0")
                nrChecks += 1
            Loop While nrChecks <= 31
        End If
        If fillChk Then
            varBits = Strings.Right("0000000000000000" & bitStr, 16)
            nrChecks = 0
            Do
                ' Example: bitStr "101" pads to thirteen zeros plus "101", so bitFormChk(0) is
                ' checked, (1) unchecked and (2) checked; digits above the low 16 are ignored.
                bitFormChk(nrChecks).Checked = (Mid(varBits, 16 - nrChecks, 1) <> "0")
                nrChecks += 1
            Loop While nrChecks <= 15
        End If
    End Sub

    ''' <summary>
    ''' Parses the decimal field as a 64-bit integer, fills the hex field and the high and low
    ''' 32-bit hex fields, and rebuilds the filter.
    ''' </summary>
    Private Sub txt_editlong_dec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_editLong_dec.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        ' A lone "-" is allowed while a negative number is being typed; the other fields are
        ' cleared and the filter is left as it was.
        If txt_editLong_dec.Text = "" Or txt_editLong_dec.Text = "-" Then
            txt_editLong_hex.Text = ""
            txt_editLong_high.Text = ""
            txt_editLong_low.Text = ""
        Else
            ' A failed conversion, from overflow or non-numeric text, is caught through Err and
            ' clamped: text starting with "-" becomes Long.MinValue, anything else Long.MaxValue.
            On Error Resume Next
            Err.Clear()
            Dim varNum As Long = txt_editLong_dec.Text
            If Err.Number Then
                varNum = IIf(Strings.Left(txt_editLong_dec.Text, 1) = "-", Long.MinValue, Long.MaxValue)
            End If
            On Error GoTo 0
            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(varNum) & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True

            ' Writing the normalized value back does not re-enter this handler because the flag is
            ' raised.
            txt_editLong_dec.Text = CStr(varNum)
            txt_editLong_hex.Text = Hex(varNum)
            ' The arithmetic shift keeps the sign, so the high part is the upper 32 bits as a
            ' signed Integer. Shifting left then right by 32 sign-extends bit 31, so the low part
            ' fits an Integer. Example: 4294967297 gives high 1 and low 1; -1 gives FFFFFFFF for
            ' both.
            Dim _high As Integer = varNum >> 32
            varNum <<= 32
            varNum >>= 32
            Dim _low As Integer = varNum
            txt_editLong_high.Text = Hex(_high)
            txt_editLong_low.Text = Hex(_low)
        End If
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Parses the hex field as an unsigned 64-bit pattern and reads it as a signed value. It then
    ''' updates the decimal, normalized hex and high/low fields and the filter.
    ''' </summary>
    Private Sub txt_editlong_hex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_editLong_hex.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        If txt_editLong_hex.Text = "" Then
            txt_editLong_dec.Text = ""
            txt_editLong_high.Text = ""
            txt_editLong_low.Text = ""
        Else
            On Error Resume Next
            Err.Clear()
            Dim varNum As ULong = CULng("&H" & txt_editLong_hex.Text)
            Dim resultInt64 As Int64
            Dim _high As Integer
            Dim _low As Integer

            ' Unparsable or overlong hex text becomes Int64.MaxValue.
            If Err.Number Then
                resultInt64 = Int64.MaxValue
            Else
                ' Patterns above Int64.MaxValue are read as two's complement negatives:
                ' FFFFFFFFFFFFFFFF becomes 1 after the subtraction and then -1, and
                ' 8000000000000000 becomes Int64.MinValue.
                If varNum > Int64.MaxValue Then
                    varNum = (UInt64.MaxValue - varNum) + 1
                    resultInt64 = 0 - varNum
                Else
                    resultInt64 = varNum
                End If
            End If
            On Error GoTo 0
            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(resultInt64) & ")" & opStrEnd
            txt_filter.BackColor = C_defaultColorCorrectFilter
            btn_op.Visible = True

            txt_editLong_dec.Text = CStr(resultInt64)
            ' Hex rewrites the text in upper case without leading zeros, so the caret position is
            ' saved and put back to let typing continue where it was.
            Dim cp As Integer = txt_editLong_hex.SelectionStart
            txt_editLong_hex.Text = Hex(resultInt64)
            txt_editLong_hex.Select(cp, 0)

            ' Same split as in the decimal handler: the high part keeps the sign and the low part
            ' is the sign-extended lower 32 bits.
            _high = resultInt64 >> 32
            resultInt64 <<= 32
            resultInt64 >>= 32
            _low = resultInt64

            txt_editLong_high.Text = Hex(_high)
            txt_editLong_low.Text = Hex(_low)
        End If
        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Joins the high and low hex fields into the 64-bit hex field, leaving the parsing and the
    ''' filter to the hex handler.
    ''' </summary>
    Private Sub txt_editLong_lowhigh_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_editLong_low.TextChanged, txt_editLong_high.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        Dim i As Integer

        ' Finds the first non-zero digit of the high part. When that part is empty or all zeros,
        ' the loop ends past the end, Mid returns an empty string and only the low part remains. A
        ' low part longer than 8 digits keeps only its last 8.
        For i = 1 To Len(txt_editLong_high.Text)
            If Mid(txt_editLong_high.Text, i, 1) <> "0" Then Exit For
        Next i
        Dim tmpStr As String = Mid(txt_editLong_high.Text, i)

        ' The low part is padded or cut to exactly 8 digits. Example: high "0001" and low "2A"
        ' give "10000002A". The hex handler then rewrites both parts, so the caret is saved and
        ' restored to keep typing in place.
        Dim cp As Integer = sender.SelectionStart
        ' The flag must be lowered before the hex field is assigned; otherwise the hex handler
        ' would exit at once, and neither the decimal field nor the filter would follow.
        othersAreChanging = False
        txt_editLong_hex.Text = tmpStr & Strings.Right("00000000" & txt_editLong_low.Text, 8)
        sender.Select(cp, 0)
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    ''' <summary>
    ''' Shows a lex instance in single-selection mode over a copy of the parent's tree. On OK it
    ''' writes the first selected DN into browseResult, bare or wrapped as a filter clause depending
    ''' on browseResultWithFilter.
    ''' </summary>
    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_novpath_browse.Click, btn_msdnwith_browse.Click, btn_nov_acl_br.Click, btn_browse.Click, btn_editnovbacklink_browse.Click, btn_novtypedname_browse.Click
        Me.Cursor = Cursors.WaitCursor
        opWildcard = False

        ' Node-Selection immer EINZELN!
        Dim exp_lex As New lex(parentLex, False, True, Me, Nothing)
        exp_lex.specialHeaderBase.Text = "Select the object to build the LDAP filter for attribute"
        exp_lex.specialHeaderText.Text = "< " & attrName & " >"
        exp_lex.lst.MultiSelect = False
        ' Cloning the node gives the dialog its own tree, so changes there leave parentLex.ouTree
        ' untouched.
        exp_lex.ouTree = CType(parentLex.ouTree.Clone, TreeNode)
        If exp_lex.explore(parentLex.ldapConInfo, "(objectClass=*)", parentLex.ldapLinkedAttrHandling) Then

            ' This form stays disabled, with childDlg pointing at the dialog, while the dialog is
            ' shown modally.
            Me.Enabled = False
            childDlg = exp_lex
            If exp_lex.ShowDialog() = DialogResult.OK Then
                If browseResultWithFilter Then
                    othersAreChanging = True
                    browseResult.Text = "(" & opStrStart & attrName & opStr & exp_lex.selectedObjectDN(0) & ")" & opStrEnd
                    txt_filter.BackColor = C_defaultColorCorrectFilter
                    btn_op.Visible = True
                    othersAreChanging = False
                Else
                    browseResult.Text = exp_lex.selectedObjectDN(0)
                End If
            End If
            parentControl.Activate()
            childDlg = Nothing

        End If
        ' The dialog is disposed and this form re-enabled whether or not explore succeeded or the
        ' dialog was confirmed.
        exp_lex.Dispose()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub editHex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editHex.TextChanged
        If othersAreChanging Then Exit Sub

        othersAreChanging = True
        opWildcard = False

        ' The typed text is turned into a hex string and then into filter form by the two helpers
        ' before going into the clause.
        txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(ascii_to_hexstr(editHex.Text)) & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    Private Sub utc_datetime_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles utc_date.ValueChanged, utc_time.ValueChanged
        If othersAreChanging Then Exit Sub
        othersAreChanging = True

        ' The date comes from one picker and the time from the other, to whole seconds, so
        ' milliseconds are dropped. The result is formatted in the parent's timeStringSyntax.
        Dim tmpDateTime As DateTime = New Date(utc_date.Value.Year, utc_date.Value.Month, utc_date.Value.Day, _
                                               utc_time.Value.Hour, utc_time.Value.Minute, utc_time.Value.Second)
        strData = datetime_to_timestring(tmpDateTime, parentLex.timeStringSyntax)
        txt_filter.Text = "(" & opStrStart & attrName & opStr & strData & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        ' A value picked by hand replaces any relative token.
        relativeDateTime = ""
        othersAreChanging = False
    End Sub

    Private Sub btn_datetime_now_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datetime_now.Click
        Dim tmpDateTime As DateTime = Now

        pnl_date.Visible = False
        ' The flag is not raised, so setting the pickers fires their ValueChanged handler, which
        ' rebuilds the filter and clears relativeDateTime; the token is therefore assigned
        ' afterwards.
        utc_date.Value = Now
        utc_time.Value = Now
        My.Application.DoEvents()

        relativeDateTime = "%NowGT%"
    End Sub

    Private Sub cmb_datetime_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_datetime.DropDown
        othersAreChanging = True
        ' The placeholder entry is removed while the list is open so it cannot be picked; the flag
        ' keeps the removal from running the selection handler.
        cmb_datetime.Items.Remove("    Set to ...")
        othersAreChanging = False
    End Sub

    Private Sub cmb_datetime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_datetime.SelectedIndexChanged
        If othersAreChanging Then Exit Sub

        Dim tmpDateTime As DateTime = Now
        Dim rltDTP As String = ""

        ' An item not listed below leaves the current time and an empty token.
        Select Case cmb_datetime.SelectedItem
            Case "Yesterday midnight"
                ' "Yesterday midnight" is 00:00 of the current day, and "Today midnight" adds one
                ' day to it. At 14:30 on the 5th they give the 5th and the 6th at 00:00.
                tmpDateTime = New DateTime(tmpDateTime.Year, tmpDateTime.Month, tmpDateTime.Day, 0, 0, 0)
                rltDTP = "%YesterdayMidnightGT%"
            Case "Today midnight"
                tmpDateTime = New DateTime(tmpDateTime.Year, tmpDateTime.Month, tmpDateTime.Day, 0, 0, 0).AddDays(1)
                rltDTP = "%TodayMidnightGT%"
            Case "1 hour before"
                tmpDateTime = tmpDateTime.AddHours(-1)
                rltDTP = "%OneHourBeforeGT%"
            Case "1 day before"
                tmpDateTime = tmpDateTime.AddDays(-1)
                rltDTP = "%OneDayBeforeGT%"
            Case "1 week before"
                tmpDateTime = tmpDateTime.AddDays(-7)
                rltDTP = "%OneWeekBeforeGT%"
            Case "1 month before"
                tmpDateTime = tmpDateTime.AddMonths(-1)
                rltDTP = "%OneMonthBeforeGT%"
            Case "3 months before"
                tmpDateTime = tmpDateTime.AddMonths(-3)
                rltDTP = "%ThreeMonthBeforeGT%"
            Case "6 months before"
                tmpDateTime = tmpDateTime.AddMonths(-6)
                rltDTP = "%SixMonthBeforeGT%"
            Case "1 year before"
                tmpDateTime = tmpDateTime.AddYears(-1)
                rltDTP = "%OneYearBeforeGT%"
            Case "1 hour ahead"
                tmpDateTime = tmpDateTime.AddHours(1)
                rltDTP = "%OneHourAheadGT%"
            Case "1 day ahead"
                tmpDateTime = tmpDateTime.AddDays(1)
                rltDTP = "%OneDayAheadGT%"
            Case "1 week ahead"
                tmpDateTime = tmpDateTime.AddDays(7)
                rltDTP = "%OneWeekAheadGT%"
            Case "1 month ahead"
                tmpDateTime = tmpDateTime.AddMonths(1)
                rltDTP = "%OneMonthAheadGT%"
            Case "3 months ahead"
                tmpDateTime = tmpDateTime.AddMonths(3)
                rltDTP = "%ThreeMonthAheadGT%"
            Case "6 months ahead"
                tmpDateTime = tmpDateTime.AddMonths(6)
                rltDTP = "%SixMonthAheadGT%"
            Case "1 year ahead"
                tmpDateTime = tmpDateTime.AddYears(1)
                rltDTP = "%OneYearAheadGT%"
        End Select
        pnl_date.Visible = False
        ' These assignments run the picker handler, which writes the filter and clears the token,
        ' so relativeDateTime is set after them.
        utc_date.Value = tmpDateTime
        utc_time.Value = tmpDateTime
        My.Application.DoEvents()

        relativeDateTime = rltDTP

        ' The placeholder is put back and shown as the text while the flag is raised, so this
        ' handler does not run again for it.
        othersAreChanging = True
        cmb_datetime.Items.Add("    Set to ...")
        cmb_datetime.Text = "    Set to ..."
        othersAreChanging = False
    End Sub

    Private Sub cmb_datetime_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_datetime.DropDownClosed
        ' If the list closed without a choice, the text is empty because the placeholder was
        ' removed on opening, so the placeholder is restored.
        If cmb_datetime.Text <> "" Then Exit Sub

        othersAreChanging = True
        cmb_datetime.Items.Add("    Set to ...")
        cmb_datetime.Text = "    Set to ..."
        othersAreChanging = False
    End Sub

    Private Sub msdatetime_date_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles msdatetime_date.ValueChanged, msdatetime_time.ValueChanged
        If othersAreChanging Then Exit Sub
        othersAreChanging = True

        ' The filter value is the date picker's tick count plus the tick count of the time
        ' picker's time of day, both from the two helpers.
        Dim intervalVal As Long = CLng(datetime_to_intervalticks(msdatetime_date.Value))
        intervalVal += datetime_to_secticks(msdatetime_time.Value)
        txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(intervalVal) & ")" & opStrEnd
        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
        relativeDateTime = ""
    End Sub

    Private Sub btn_msdatetime_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_msdatetime_never.Click, btn_msdatetime_now.Click, btn_msdatetime_null.Click
        othersAreChanging = True

        Dim intervalVal As Long

        ' For "now" the pickers are set while the flag is raised, so their handler skips and the
        ' filter is written here from the full current time.
        If sender.Equals(btn_msdatetime_now) Then
            intervalVal = CLng(datetime_to_intervalticks(Now))

            pnl_MSDateInterval.Visible = False
            msdatetime_date.Value = Now.Date
            msdatetime_time.Value = Now

            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(intervalVal) & ")" & opStrEnd
            My.Application.DoEvents()

            relativeDateTime = "%NowMS%"
        Else
            ' "never" writes Long.MaxValue, the third button writes 0, and the interval panel is
            ' shown again.
            If sender.Equals(btn_msdatetime_never) Then
                intervalVal = Long.MaxValue
            Else
                intervalVal = 0
            End If

            pnl_MSDateInterval.Visible = True
            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(intervalVal) & ")" & opStrEnd
        End If

        txt_filter.BackColor = C_defaultColorCorrectFilter
        btn_op.Visible = True

        othersAreChanging = False
    End Sub

    Private Sub cmb_msdatetime_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_msdatetime.DropDown
        othersAreChanging = True
        cmb_msdatetime.Items.Remove("    Set to ...")
        othersAreChanging = False
    End Sub

    Private Sub cmb_MSDatetimeInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_msdatetime.SelectedIndexChanged
        If othersAreChanging Then Exit Sub

        Dim tmpDateTime As DateTime = Now
        Dim rltDTP As String = ""

        ' Works like the GT selection handler but stores MS tokens. The date picker receives only
        ' the date, so the filter built by the picker handler is date ticks plus time-of-day
        ' ticks.
        Select Case cmb_msdatetime.SelectedItem
            Case "Yesterday midnight"
                tmpDateTime = New DateTime(tmpDateTime.Year, tmpDateTime.Month, tmpDateTime.Day, 0, 0, 0)
                rltDTP = "%YesterdayMidnightMS%"
            Case "Today midnight"
                tmpDateTime = New DateTime(tmpDateTime.Year, tmpDateTime.Month, tmpDateTime.Day, 0, 0, 0).AddDays(1)
                rltDTP = "%TodayMidnightMS%"
            Case "1 hour before"
                tmpDateTime = tmpDateTime.AddHours(-1)
                rltDTP = "%OneHourBeforeMS%"
            Case "1 day before"
                tmpDateTime = tmpDateTime.AddDays(-1)
                rltDTP = "%OneDayBeforeMS%"
            Case "1 week before"
                tmpDateTime = tmpDateTime.AddDays(-7)
                rltDTP = "%OneWeekBeforeMS%"
            Case "1 month before"
                tmpDateTime = tmpDateTime.AddMonths(-1)
                rltDTP = "%OneMonthBeforeMS%"
            Case "3 months before"
                tmpDateTime = tmpDateTime.AddMonths(-3)
                rltDTP = "%ThreeMonthBeforeMS%"
            Case "6 months before"
                tmpDateTime = tmpDateTime.AddMonths(-6)
                rltDTP = "%SixMonthBeforeMS%"
            Case "1 year before"
                tmpDateTime = tmpDateTime.AddYears(-1)
                rltDTP = "%OneYearBeforeMS%"
            Case "1 hour ahead"
                tmpDateTime = tmpDateTime.AddHours(1)
                rltDTP = "%OneHourAheadMS%"
            Case "1 day ahead"
                tmpDateTime = tmpDateTime.AddDays(1)
                rltDTP = "%OneDayAheadMS%"
            Case "1 week ahead"
                tmpDateTime = tmpDateTime.AddDays(7)
                rltDTP = "%OneWeekAheadMS%"
            Case "1 month ahead"
                tmpDateTime = tmpDateTime.AddMonths(1)
                rltDTP = "%OneMonthAheadMS%"
            Case "3 months ahead"
                tmpDateTime = tmpDateTime.AddMonths(3)
                rltDTP = "%ThreeMonthAheadMS%"
            Case "6 months ahead"
                tmpDateTime = tmpDateTime.AddMonths(6)
                rltDTP = "%SixMonthAheadMS%"
            Case "1 year ahead"
                tmpDateTime = tmpDateTime.AddYears(1)
                rltDTP = "%OneYearAheadMS%"
        End Select
        pnl_MSDateInterval.Visible = False
        ' With the flag lowered, setting the pickers runs msdatetime_date_ValueChanged, which
        ' writes the filter and clears relativeDateTime, so the token is assigned afterwards.
        msdatetime_date.Value = New Date(tmpDateTime.Year, tmpDateTime.Month, tmpDateTime.Day)
        msdatetime_time.Value = tmpDateTime
        My.Application.DoEvents()

        relativeDateTime = rltDTP

        othersAreChanging = True
        cmb_msdatetime.Items.Add("    Set to ...")
        cmb_msdatetime.Text = "    Set to ..."
        othersAreChanging = False
    End Sub

End Class
