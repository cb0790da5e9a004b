' Builds the text of a single-attribute LDAP filter in txt_filter from an operator menu,
' TRUE/FALSE radio buttons, and three linked integer editors (decimal, hex, binary) with sixteen
' bit checkboxes. The operator choice lives in the shared fields opStr, opStrStart, opStrEnd and
' opWildcard, and every handler rebuilds the filter from them, from attrName, and from the current
' value. When the bitwise checkbox is on, the attribute is followed by the Active Directory
' bitwise AND (803) or OR (804) matching-rule OID. The integer handlers rewrite each other's text
' boxes, so each one sets othersAreChanging while it runs and exits early when it is already set;
' this stops the TextChanged events they raise from looping.
Option Compare Text

Imports System.DirectoryServices

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

#Region "cb utility"
#Region "utility"
#End Region

#Region "txt_filter"
#End Region

#Region "editint"
#End Region

#End Region


#Region "btn_op, btn_op_sub"
    Private Sub btn_op_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_op.Click
        ' Opens the operator context menu 10 pixels in from the button's left edge and halfway
        ' down it; a 23-pixel-high button gives Int(11.5) = 11.
        ctx_operator.Show(btn_op, New Point(10, Int(btn_op.Height / 2)))
    End Sub 'btn_op_Click

    ''' <summary>
    ''' One handler serves all nine operator menu items. It keeps the value already in the filter,
    ''' switches the operator fields, and rebuilds the filter with the new operator around that
    ''' value.
    ''' </summary>
    Private Sub btn_op_sub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_op_eq.Click, btn_op_neq.Click, btn_op_less.Click, btn_op_lesseq.Click, btn_op_gt.Click, btn_op_gteq.Click, btn_op_approx.Click, btn_op_exists.Click, btn_op_notexists.Click
        Dim a As Object = valuePos(txt_filter.Text)
        ' When the previous operator was an existence test, opData is not read again, so the value
        ' captured before that test is restored. The captured text keeps the closing parenthesis.
        ' For "(cn=abc)" opData is "abc)". For "(!(cn=abc))" it is "abc))", which the next step
        ' trims to "abc)", so that opStrEnd can add the outer ")" again.
        If a <> 0 AndAlso Not (opWildcard) Then
            opData = Mid(txt_filter.Text, a)
            If Microsoft.VisualBasic.Right(opData, 2) = "))" Then
                opData = Microsoft.VisualBasic.Left(opData, Len(opData) - 1)
            End If
        End If
        If sender.Equals(btn_op_eq) Then
            opStr = "="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_neq) Then
            opStr = "="
            opStrStart = "!("
            opStrEnd = ")"
            opWildcard = False
        ElseIf sender.Equals(btn_op_less) Then
            opStr = "<"
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_lesseq) Then
            opStr = "<="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_gt) Then
            opStr = ">"
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_gteq) Then
            opStr = ">="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_approx) Then
            opStr = "~="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
        ElseIf sender.Equals(btn_op_exists) Then
            opStr = "="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = True
        ElseIf sender.Equals(btn_op_notexists) Then
            opStr = "="
            opStrStart = "!("
            opStrEnd = ")"
            opWildcard = True
        End If

        ' No value position was found, so an empty value is written. Equality gives "(attr=)", and
        ' "not exists" gives "(!(attr=*))".
        If a = 0 Then
            txt_filter.Text = "(" & opStrStart & attrName & opStr & IIf(opWildcard, "*", "") & ")" & opStrEnd
        Else
            ' Inserts the matching-rule OID only in mode 2 with the bitwise checkbox on. Negated
            ' equality with value "5)" and AND then gives "(!(attr:1.2.840.113556.1.4.803:=5))".
            If mode = 2 AndAlso chk_int_bitwise.Checked = True Then
                txt_filter.Text = "(" & opStrStart & attrName & IIf(rdb_int_and.Checked, ":1.2.840.113556.1.4.803:", ":1.2.840.113556.1.4.804:") & opStr & IIf(opWildcard, "*)", opData) & opStrEnd
            Else
                txt_filter.Text = "(" & opStrStart & attrName & opStr & IIf(opWildcard, "*)", opData) & opStrEnd
            End If
        End If
    End Sub 'btn_op_sub_Click

    ''' <summary>
    ''' Returns the 1-based index of the first value character after the operator that follows the
    ''' first case-insensitive match of attrName, or 0 when the name is absent or a "~" is not
    ''' followed by "=". For "(cn=abc)" and name "cn", the name is found at 2, giving 2+2 = 4. That
    ''' is "=", so the result is 5. For "(x&lt;=5)", the name gives 3, and "&lt;" followed by "="
    ''' gives 5.
    ''' </summary>
    Private Function valuePos(ByVal text As String) As Integer
        'text should be txt_filter.text
        If InStr(text, attrName, CompareMethod.Text) = 0 Then
            valuePos = 0
        Else
            valuePos = InStr(text, attrName, CompareMethod.Text) + Len(attrName)
            Dim bitwiseMatchingRule1 As Integer
            Dim bitwiseMatchingRule2 As Integer

            Select Case Mid(text, valuePos, 1)
                ' Adding the two InStr results works because a filter holds at most one of the two
                ' OIDs, so the sum is the position of whichever one is present. Adding 24 steps
                ' over the OID's 24 characters to the "=" that must follow it.
                Case ":"
                    If mode = 2 Then
                        bitwiseMatchingRule1 = InStr(text, ":1.2.840.113556.1.4.803:", CompareMethod.Text)
                        bitwiseMatchingRule2 = InStr(text, ":1.2.840.113556.1.4.804:", CompareMethod.Text)
                        valuePos = bitwiseMatchingRule1 + bitwiseMatchingRule2
                        If valuePos > 0 Then
                            valuePos = valuePos + 24
                            If Mid(text, valuePos, 1) = "=" Then
                                valuePos = valuePos + 1
                            Else
                                valuePos = 0
                            End If
                        Else
                            valuePos = 0
                        End If
                    End If
                Case "="
                    valuePos = valuePos + 1
                ' Accepts "<" or ">" either alone or followed by "=". Any other character after
                ' the name leaves the position just past the name.
                Case "<", ">"
                    valuePos = valuePos + 1
                    If Mid(text, valuePos, 1) = "=" Then
                        valuePos = valuePos + 1
                    End If
                Case "~"
                    valuePos = valuePos + 1
                    If Mid(text, valuePos, 1) = "=" Then
                        valuePos = valuePos + 1
                    Else
                        valuePos = 0
                    End If
            End Select
        End If
    End Function 'valuePos
#End Region

#Region "rdb_true, rdb_false"
    ''' <summary>
    ''' Shared by both boolean radio buttons. The value is always the literal TRUE or FALSE, and any
    ''' wildcard mode is cleared so the operator menu no longer writes "*".
    ''' </summary>
    Private Sub rdb_true_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_true.CheckedChanged, rdb_false.CheckedChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        othersAreChanging = True

        opWildcard = False
        txt_filter.Text = "(" & opStrStart & attrName & opStr & IIf(rdb_true.Checked, "TRUE", "FALSE") & ")" & opStrEnd
        txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
        btn_op.Visible = True
        othersAreChanging = False
    End Sub 'rdb_true_CheckedChanged
#End Region

#Region "txt_editint_bin, txt_editint_dec, txt_editint_hex"
    ''' <summary>
    ''' Cancels any key that is not a control character, "0" or "1", so only binary digits and
    ''' editing keys such as backspace reach the box.
    ''' </summary>
    Private Sub txt_editint_bin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_editint_bin.KeyPress
        If Char.IsControl(e.KeyChar) = False AndAlso e.KeyChar <> "0" AndAlso _
            e.KeyChar <> "1" AndAlso e.KeyChar <> Chr(8) Then
            e.Handled = True
        End If
    End Sub 'txt_editint_bin_KeyPress

    ''' <summary>
    ''' Parses the decimal text and pushes the value to the filter, the hex and binary boxes, and
    ''' the bit checkboxes. Text that is empty or a lone "-" clears the other boxes instead.
    ''' </summary>
    Private Sub txt_editint_dec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_editint_dec.TextChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        othersAreChanging = True

        Dim bitwise_set_to As String
        Dim t As Integer
        Dim uLongHex As UInt32
        opWildcard = False
        If txt_editint_dec.Text = "" Or txt_editint_dec.Text = "-" Then
            txt_editint_hex.Text = ""
            txt_editint_bin.Text = ""
            set_bit_checks("0", True, True)
        Else
            On Error Resume Next
            Err.Clear()
            ' Input that does not parse is clamped rather than rejected. "-99999999999" becomes
            ' Int32.MinValue, while "99999999999" or non-numeric text becomes Int32.MaxValue.
            t = CInt(txt_editint_dec.Text)
            If Err.Number <> 0 Then
                t = IIf(Microsoft.VisualBasic.Left(txt_editint_dec.Text, 1) = "-", Int32.MinValue, Int32.MaxValue)
            End If
            On Error GoTo 0
            If chk_int_bitwise.Checked = True Then
                txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & CStr(t) & ")" & opStrEnd
            Else
                txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(t) & ")" & opStrEnd
            End If
            txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
            btn_op.Visible = True
            ' Writes the normalised number back into the box being edited; the guard flag makes
            ' the TextChanged event this raises exit at once. Hex of a negative Integer gives its
            ' 32-bit two's-complement digits, so -1 shows as FFFFFFFF.
            txt_editint_dec.Text = CStr(t)
            txt_editint_hex.Text = Hex(t)
            bitwise_set_to = ulong_to_binary(CUInt("&H" + Hex(t)))
            txt_editint_bin.Text = bitwise_set_to
            set_bit_checks(bitwise_set_to, True, True)
        End If
        'check bitblink
        uLongHex = 0
        ' Values from 65536 upward, which include every negative value read as unsigned, have bits
        ' beyond the sixteen checkboxes. For these the bit menu button gets the dark image and the
        ' blink timer starts; below 65536 it stays grey and the timer stops.
        If txt_editint_hex.Text <> "" Then uLongHex = CUInt("&H" & txt_editint_hex.Text)
        If uLongHex >= 65536 Then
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
    End Sub 'txt_editint_dec_TextChanged

    Private Sub txt_editint_hex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_editint_hex.TextChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        othersAreChanging = True

        Dim bitwise_set_to As String
        Dim caretPos, tint As Integer
        Dim uint64, tuint64 As UInt32
        opWildcard = False
        If txt_editint_hex.Text = "" Then
            txt_editint_dec.Text = ""
            txt_editint_bin.Text = ""
            set_bit_checks("0", True, True)
            bit_blink_timer.Stop()
            bit_blink_timer.Enabled = False
        Else
            On Error Resume Next
            Err.Clear()
            ' Hex text that is not valid or does not fit in 32 bits falls back to Int32.MaxValue.
            tuint64 = CUInt("&H" + txt_editint_hex.Text)
            If Err.Number <> 0 Then
                tint = Int32.MaxValue
            Else
                ' Reads patterns above Int32.MaxValue as negative two's-complement numbers.
                ' FFFFFFFE is 4294967294, so UInt32.MaxValue - 4294967294 + 1 = 2 and the result
                ' is -2.
                If tuint64 > Int32.MaxValue Then
                    tuint64 = UInt32.MaxValue - tuint64 + 1
                    tint = -tuint64
                Else
                    tint = tuint64
                End If
            End If
            On Error GoTo 0
            If chk_int_bitwise.Checked = True Then
                txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & CStr(tint) & ")" & opStrEnd
            Else
                txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(tint) & ")" & opStrEnd
            End If
            txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
            btn_op.Visible = True
            txt_editint_dec.Text = CStr(tint)
            ' The hex text is rewritten in normalised form, so the caret position is saved first
            ' and restored afterwards, which keeps it where the user was typing.
            caretPos = txt_editint_hex.SelectionStart
            txt_editint_hex.Text = Hex(tint)
            txt_editint_hex.Select(caretPos, 0)
            bitwise_set_to = ulong_to_binary(CUInt("&H" + Hex(tint)))
            txt_editint_bin.Text = bitwise_set_to
            set_bit_checks(bitwise_set_to, True, True)
        End If

        'check bitblink
        uint64 = 0
        If txt_editint_hex.Text <> "" Then uint64 = CUInt("&H" + txt_editint_hex.Text)
        If uint64 >= 65536 Then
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
    End Sub 'txt_editint_hex_TextChanged

    Private Sub txt_editint_bin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_editint_bin.TextChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        othersAreChanging = True

        Dim bitwise_set_to As String
        Dim uint32 As UInt32
        Dim t As Integer
        opWildcard = False
        If txt_editint_bin.Text = "" Then
            txt_editint_dec.Text = ""
            txt_editint_hex.Text = ""
            set_bit_checks("0", True, True)
        Else
            On Error Resume Next
            Err.Clear()
            ' A failed conversion of the binary text falls back to Int32.MinValue.
            uint32 = CUInt(binary_to_long(txt_editint_bin.Text))
            If Err.Number <> 0 Then
                t = Int32.MinValue
            Else
                If uint32 > Int32.MaxValue Then
                    ' Maps unsigned values above Int32.MaxValue to negative ones using Long
                    ' arithmetic. Thirty-two ones give 4294967295 - 4294967295 - 1 = -1.
                    t = CInt(uint32 - 4294967295L - 1)
                Else
                    t = CInt(uint32)
                End If
            End If
            On Error GoTo 0
            If chk_int_bitwise.Checked Then
                txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & CStr(t) & ")" & opStrEnd
            Else
                txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(t) & ")" & opStrEnd
            End If
            txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
            btn_op.Visible = True
            txt_editint_dec.Text = CStr(t)
            txt_editint_hex.Text = Hex(t)
            bitwise_set_to = ulong_to_binary(CUInt("&H" + Hex(t)))
            txt_editint_bin.Text = bitwise_set_to
            set_bit_checks(bitwise_set_to, True, True)
        End If

        'check bitblink
        uint32 = 0
        If txt_editint_hex.Text <> "" Then uint32 = CUInt("&H" + txt_editint_hex.Text)
        If uint32 >= 65536 Then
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
    End Sub 'txt_editint_bin_TextChanged
#End Region

#Region "chk_int_bitwise"
    ''' <summary>
    ''' This handler does not check the guard flag, but it sets the flag so that the integer and bit
    ''' handlers ignore the events its own changes raise.
    ''' </summary>
    Private Sub chk_int_bitwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_int_bitwise.CheckedChanged
        editIntBitWise = chk_int_bitwise.Checked
        othersAreChanging = True

        ' Bitwise mode shows the AND/OR choice and the bit panel, and enlarges the form. It hides
        ' the ordering and existence operators, forces plain "=" with no negation, and selects
        ' AND, so the OID written is always 803 at first.
        If editIntBitWise Then
            rdb_int_and.Visible = True
            rdb_int_or.Visible = True
            pnl_editInt_bits.Visible = True
            btn_op_gt.Visible = False
            btn_op_gteq.Visible = False
            btn_op_less.Visible = False
            btn_op_lesseq.Visible = False
            btn_op_exists.Visible = False
            btn_op_notexists.Visible = False
            opStr = "="
            opStrStart = ""
            opStrEnd = ""
            opWildcard = False
            Me.Size = New System.Drawing.Size(465, 272 + yOffset)
            rdb_int_and.Checked = True
            txt_filter.Text = "(" & opStrStart & attrName & IIf(rdb_int_and.Checked, ":1.2.840.113556.1.4.803:", ":1.2.840.113556.1.4.804:") & opStr & txt_editint_dec.Text & ")" & opStrEnd
            txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
        Else
            rdb_int_and.Visible = False
            rdb_int_or.Visible = False
            pnl_editInt_bits.Visible = False
            btn_op_gt.Visible = True
            btn_op_gteq.Visible = True
            btn_op_less.Visible = True
            btn_op_lesseq.Visible = True
            btn_op_exists.Visible = True
            btn_op_notexists.Visible = True
            ' Leaving bitwise mode restores the hidden operators and the smaller height. The
            ' operator fields are not reset, so the filter keeps "=" as set when bitwise mode was
            ' entered.
            Me.Size = New System.Drawing.Size(465, 203 + yOffset)
            txt_filter.Text = "(" & opStrStart & attrName & opStr & txt_editint_dec.Text & ")" & opStrEnd
            txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
            btn_op.Visible = True
        End If

        othersAreChanging = False
    End Sub 'chk_int_bitwise_CheckedChanged
#End Region

#Region "chk_int_00 - chk_int_15"
    ''' <summary>
    ''' One handler serves all sixteen bit checkboxes. Sender is an Object, so Name and Checked are
    ''' looked up late-bound at run time.
    ''' </summary>
    Private Sub chk_int_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_int_00.CheckedChanged, chk_int_01.CheckedChanged, _
        chk_int_02.CheckedChanged, chk_int_03.CheckedChanged, chk_int_04.CheckedChanged, chk_int_05.CheckedChanged, chk_int_06.CheckedChanged, _
        chk_int_07.CheckedChanged, chk_int_15.CheckedChanged, chk_int_14.CheckedChanged, chk_int_13.CheckedChanged, chk_int_12.CheckedChanged, _
        chk_int_11.CheckedChanged, chk_int_10.CheckedChanged, chk_int_09.CheckedChanged, chk_int_08.CheckedChanged
        If othersAreChanging Then Exit Sub 'prevent code cycles

        othersAreChanging = True

        Dim bitwise_set_to As String
        ' An empty or "-" decimal box counts as 0 so that CInt has a number to parse.
        If txt_editint_dec.Text = "" Or txt_editint_dec.Text = "-" Then
            txt_editint_dec.Text = "0"
        End If
        ' bitField maps a checkbox name to the value it adds. When the name is also in bitChecks1,
        ' that second checkbox is given the same check state.
        Dim beingChanged As Integer = bitField.Item(sender.Name)
        Dim b As Integer = CInt(txt_editint_dec.Text)

        If bitChecks1.ContainsKey(sender.Name) Then bitChecks1(sender.Name).Checked = sender.Checked
        ' Checking adds the box's value and unchecking subtracts it. With decimal 5, checking a
        ' box worth 8 gives 13, which is hex D and binary 1101.
        If sender.Checked Then
            b += beingChanged
        Else
            b -= beingChanged
        End If

        txt_editint_dec.Text = CStr(b)
        txt_editint_hex.Text = Hex(b)
        bitwise_set_to = ulong_to_binary(CUInt("&H" + Hex(b)))
        txt_editint_bin.Text = bitwise_set_to
        set_bit_checks(bitwise_set_to, False, True)
        ' The guard is released before txt_filter is written, because the filter box itself has no
        ' handler here that the guard needs to block.
        othersAreChanging = False

        If chk_int_bitwise.Checked = True Then
            txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4." & IIf(rdb_int_and.Checked, "803", "804") & ":" & opStr & CStr(b) & ")" & opStrEnd
        Else
            txt_filter.Text = "(" & opStrStart & attrName & opStr & CStr(b) & ")" & opStrEnd
        End If

        txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
    End Sub 'chk_int_CheckedChanged
#End Region

End Class
