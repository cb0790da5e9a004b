Option Compare Text

Imports System.Text.RegularExpressions

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lextype starts False, becomes True once the text parses as a simple filter, and is set back
    ''' to False by a type branch whose value neither decodes nor is "*" or empty; it alone picks
    ''' the text box colour at the end.
    ''' </summary>
    Private Sub txt_filter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filter.TextChanged
        Dim lextype As Boolean
        Dim int_dec As Integer
        Dim long_dec As Long
        Dim dt As Date
        Dim editInt, editHexString As String
        Dim match As Match
        Dim msi As TimeSpan
        Dim epochSecs As UInteger

        ' Re-entrancy guard: if the flag is already set, this text change is ignored; otherwise it
        ' is raised so that control writes below that come back to this handler exit at once.
        If othersAreChanging Then Exit Sub
        othersAreChanging = True
        ' relativeDateTime is emptied on every pass, before any branch runs, so no earlier value
        ' of it outlasts an edit of the filter text.
        relativeDateTime = ""

        'check for value filter eq,ge,le,gt,lt,ap
        Dim filterOps As Regex = New Regex("^\((?<opStart>!\()?(?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>[^\)]*)(?<opEnd>\))?\)$", RegexOptions.Compiled)
        ' The pattern accepts one parenthesised simple filter, optionally wrapped as a negation:
        ' opStart is "!(", attr starts with a letter, rule is an optional ":...:" matching rule,
        ' op is one of <=, >=, ~=, <, >, = (the lookarounds keep "<=" from also matching as "<" or
        ' "="), and value runs up to the first ")". For "(uac:1.2.840.113556.1.4.803:=2)" the
        ' groups give attr "uac", rule ":1.2.840.113556.1.4.803:", op "=" and value "2".
        match = filterOps.Match(txt_filter.Text)

        ' filterTypeX holds the editor number chosen by the schema lookup; the Else branch reuses
        ' it for its own, repeated lookup.
        Dim filterTypeX As Integer
        ' A negation prefix and its closing parenthesis must appear together or not at all:
        ' "(!(cn=a))" and "(cn=a)" pass, while "(!(cn=a)" matches the pattern with opStart "!("
        ' but an empty opEnd and so falls to the Else branch.
        If match.Success AndAlso _
        ((match.Groups("opStart").Value = "" AndAlso match.Groups("opEnd").Value = "") _
        Or (match.Groups("opStart").Value <> "" AndAlso match.Groups("opEnd").Value <> "")) Then

            lextype = True
            ' btn_op is shown for every well-formed filter and hidden again by any branch below
            ' that rejects the value.
            btn_op.Visible = True

            ' These fields are shared with the rest of the form and are overwritten on every
            ' successful parse; the Else branch resets the operator parts instead.
            attrName = match.Groups("attr").Value
            valueString = match.Groups("value").Value
            opStr = match.Groups("op").Value
            opStrStart = match.Groups("opStart").Value
            opStrEnd = match.Groups("opEnd").Value
            opMatchRule = match.Groups("rule").Value
            ' Only a value of exactly "*" counts as a presence test; it sets opWildcard and puts
            ' ")" into opData, any other value clears both.
            If valueString = "*" Then
                opWildcard = True
                opData = ")"
            Else
                opWildcard = False
                opData = ""
            End If

            ' The schema supplies the editor number only when the connection is live, its schema
            ' was loaded and the attribute is a key in entry 6 of that schema; the first item
            ' stored for the attribute goes through lex_type and then lex_type_editbox. In every
            ' other case editor 4, the string editor, is used.
            If Not parentLex.disconnected AndAlso parentLex.gotSchema Then
                If lexv.G_schema(parentLex.schIdx)(6).ContainsKey(attrName) Then
                    filterTypeX = mod_helper_types.lex_type(parentLex.dirType, attrName, lexv.G_schema(parentLex.schIdx)(6)(attrName)(0))
                    filterTypeX = mod_helper_types.lex_type_editbox(filterTypeX, True, parentLex.dirType, attrName)
                Else
                    filterTypeX = 4
                End If
            Else
                filterTypeX = 4
            End If
            ' Each case sets the visibility of all nine operator buttons and most also set the
            ' equal / not equal captions, since a previous parse may have left them in another
            ' type's state.
            Select Case filterTypeX
                Case 1
                    'Boolean
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_approx.Visible = False
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Text = "equal"
                    btn_op_neq.Text = "not equal"


                    ' Only "true" or "false", in any case, select a radio button; any other value
                    ' clears both, and the filter then stays valid only when the value is "*" or
                    ' empty, which also decides whether btn_op stays visible.
                    If valueString.ToLower = "true" OrElse valueString.ToLower = "false" Then
                        rdb_true.Checked = (LCase(valueString) = "true")
                        rdb_false.Checked = Not rdb_true.Checked
                    Else
                        'if it's a wildcard then allow value filter(include) 
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype


                        ' Both radios are unchecked so that a non-boolean value does not leave an
                        ' earlier choice selected.
                        rdb_true.Checked = False
                        rdb_false.Checked = False
                    End If
                Case 2
                    'INT
                    'let the string go true to be able to insert if value is wildcard asterisk(*)
                    'or presence
                    btn_op_approx.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_gt.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_less.Visible = True
                    btn_op_lesseq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal"
                    btn_op_neq.Text = "not equal"


                    ' CInt throws on text that is not numeric or lies outside the Integer range,
                    ' which sends control to the Catch that clears the integer editor; the guard
                    ' flag is lowered before the decimal box is written and is not raised again in
                    ' this branch.
                    Try
                        int_dec = CInt(valueString)
                        othersAreChanging = False
                        txt_editint_dec.Text = valueString
                        ' The matching rule picks the layout: the bitwise AND rule (...803) and OR
                        ' rule (...804) show the bit panel, enlarge the form to 272 plus yOffset
                        ' high and check the matching radio, while any other rule, including none,
                        ' shrinks the form to 203 plus yOffset and turns bitwise mode off.
                        Select Case opMatchRule
                            Case ":1.2.840.113556.1.4.803:"
                                rdb_int_and.Visible = True
                                rdb_int_or.Visible = True
                                pnl_editInt_bits.Visible = True
                                Me.Size = New System.Drawing.Size(465, 272 + yOffset)
                                chk_int_bitwise.Checked = True
                                rdb_int_and.Checked = True
                                rdb_int_or.Checked = False
                            Case ":1.2.840.113556.1.4.804:"
                                rdb_int_and.Visible = True
                                rdb_int_or.Visible = True
                                pnl_editInt_bits.Visible = True
                                Me.Size = New System.Drawing.Size(465, 272 + yOffset)
                                chk_int_bitwise.Checked = True
                                rdb_int_and.Checked = False
                                rdb_int_or.Checked = True
                            Case Else
                                Me.Size = New System.Drawing.Size(465, 203 + yOffset)
                                rdb_int_and.Visible = False
                                rdb_int_or.Visible = False
                                pnl_editInt_bits.Visible = False
                                chk_int_bitwise.Checked = False
                        End Select

                    Catch
                        'let the string go true to be able to insert if value is wildcard asterisk(*)
                        'or presence
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        ' Values that CInt rejects empty the binary, hex and decimal boxes and
                        ' reset the bit checkboxes through set_bit_checks with "0".
                        txt_editint_bin.Text = ""
                        txt_editint_hex.Text = ""
                        txt_editint_dec.Text = ""
                        set_bit_checks("0", True, True)
                    End Try
                Case 3
                    'LONG
                    btn_op_approx.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_gt.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_less.Visible = True
                    btn_op_lesseq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal"
                    btn_op_neq.Text = "not equal"

                    'let the string go true to be able to insert if value is wildcard asterisk(*)
                    'or presence
                    Try
                        ' Same pattern as the integer editor but with CLng, so any value in the
                        ' Long range fills the decimal box; the guard flag is lowered before that
                        ' write.
                        long_dec = CLng(valueString)
                        othersAreChanging = False
                        txt_editLong_dec.Text = valueString
                    Catch
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        ' Only when CLng fails are the four long-editor boxes written here, all
                        ' emptied.
                        txt_editLong_dec.Text = ""
                        txt_editLong_hex.Text = ""
                        txt_editLong_high.Text = ""
                        txt_editLong_low.Text = ""
                    End Try
                ' The string syntaxes and the default case are the only ones that offer the
                ' approximate operator; with dirType 2 its caption carries a warning.
                Case 4, 20
                    'String, IA5String
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_approx.Visible = True
                    btn_op_eq.Text = "equal"
                    btn_op_neq.Text = "not equal"
                    If parentLex.dirType = 2 Then btn_op_approx.Text = "approximity  [NORMALLY NOT SUPPORTED FOR ADS]"

                ' DirectoryString shows the string operators minus approximate, and the captions
                ' warn that wildcards are not accepted; the value is not decoded, so lextype stays
                ' True.
                Case 5
                    'DirectoryString no wildcard handling    
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Case 6, 19, 21, 22  'DN, Attribute Type, httpurl, numeric string
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    'Hex data presentation
                    'convert the \xy to string representation
                    'that is used to edit the data
                    filterOps = New Regex("^(\\[0-9A-Fa-f]{2})+$", RegexOptions.Compiled)
                    ' The value must consist only of backslash-hex pairs such as "\41\42"; on a
                    ' match hexfilter_to_string gives the text shown in editHex, otherwise editHex
                    ' is cleared. An empty value never matches, since at least one pair is
                    ' required.
                    match = filterOps.Match(valueString)
                    If match.Success Then
                        editHexString = mod_helper_convert.hexfilter_to_string(valueString)
                        editHex.Text = editHexString
                    Else
                        'invalid or no octet string
                        'malformed hexstring, disable 
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        editHex.Text = ""
                    End If


                ' GeneralizedTime offers >= and <= but hides the strict > and <; the UTCTime and
                ' Interval cases below use the same split.
                Case 7
                    'GeneralizedTime
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_less.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_lesseq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True


                    ' The "    Set to ..." entry is added only when the combo lacks it, with the
                    ' flag raised around the add and the text change so that any event they raise
                    ' exits this handler at once; lowering it afterwards leaves it False for the
                    ' rest of this pass.
                    If Not (cmb_datetime.Items.Contains("    Set to ...")) Then
                        othersAreChanging = True
                        cmb_datetime.Items.Add("    Set to ...")
                        cmb_datetime.Text = "    Set to ..."
                        othersAreChanging = False
                    End If
                    ' The date has to convert and also fall strictly between the picker's minimum
                    ' and maximum, because assigning a DateTimePicker a value outside that range
                    ' throws; the date picker then gets midnight of that day and the time picker
                    ' the full value.
                    If timestring_to_datetime(valueString, dt, valueCameFromServer, parentLex) AndAlso _
                    dt > DateTimePicker.MinimumDateTime AndAlso dt < DateTimePicker.MaximumDateTime Then

                        pnl_date.Visible = False
                        othersAreChanging = True
                        utc_date.Value = New Date(dt.Year, dt.Month, dt.Day)
                        utc_time.Value = dt
                        othersAreChanging = False
                    Else
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        pnl_date.Visible = True
                    End If
                    ' valueCameFromServer serves a single parse: it is cleared whether or not the
                    ' conversion succeeded, so later parses of typed text do not pass it as True.
                    valueCameFromServer = False

                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                Case 8
                    'UTCTime
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_less.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_lesseq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True


                    If Not (cmb_msdatetime.Items.Contains("    Set to ...")) Then
                        othersAreChanging = True
                        cmb_msdatetime.Items.Add("    Set to ...")
                        cmb_msdatetime.Text = "    Set to ..."
                        othersAreChanging = False
                    End If
                    ' AndAlso stops at the first failure, so CLng runs only on text that isLong
                    ' accepted; the converted date must then lie strictly inside the picker range,
                    ' and pnl_MSDateInterval is shown only when the pickers could not take the
                    ' value.
                    If isLong(valueString) AndAlso _
                    intervalticks_to_datetime(CLng(valueString), dt, int_dec) AndAlso _
                    dt > DateTimePicker.MinimumDateTime AndAlso dt < DateTimePicker.MaximumDateTime Then
                        othersAreChanging = True
                        ' As in the GeneralizedTime case, the date picker receives only the
                        ' calendar day and the time picker the whole value, both written under the
                        ' guard flag.
                        msdatetime_date.Value = New Date(dt.Year, dt.Month, dt.Day)
                        msdatetime_time.Value = dt
                        othersAreChanging = False
                        pnl_MSDateInterval.Visible = False
                    Else
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        pnl_MSDateInterval.Visible = True
                    End If

                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                Case 9
                    'Interval
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_less.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_lesseq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True


                    ' Only zero or negative tick counts are accepted, and Long.MinValue is
                    ' excluded because its negation does not fit in a Long. Example: "-6000000000"
                    ' becomes 6000000000 ticks of 100 ns, that is 600 seconds, so the boxes read 0
                    ' days, 0 hours, 10 minutes and 0 seconds.
                    If isLong(valueString) AndAlso CLng(valueString) <> Long.MinValue AndAlso CLng(valueString) <= 0 Then
                        Try
                            long_dec = CLng(valueString)
                            If long_dec < 0 Then long_dec = -long_dec
                            msi = TimeSpan.FromTicks(long_dec)
                            ' Only the Days, Hours, Minutes and Seconds components are shown, so
                            ' any fraction of a second in the tick count does not appear.
                            txt_msinterval_days.Text = msi.Days
                            txt_msinterval_hours.Text = msi.Hours
                            txt_msinterval_mins.Text = msi.Minutes
                            txt_msinterval_secs.Text = msi.Seconds
                            lbl_MSIntervalInterval.Visible = False
                        Catch
                            lextype = (valueString = "*" OrElse valueString = "")
                            btn_op.Visible = lextype
                            txt_msinterval_days.Text = ""
                            txt_msinterval_hours.Text = ""
                            txt_msinterval_mins.Text = ""
                            txt_msinterval_secs.Text = ""
                            lbl_MSIntervalInterval.Visible = True
                        End Try
                    Else
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        txt_msinterval_days.Text = ""
                        txt_msinterval_hours.Text = ""
                        txt_msinterval_mins.Text = ""
                        txt_msinterval_secs.Text = ""
                        lbl_MSIntervalInterval.Visible = True
                    End If

                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                Case 10, 11
                    'DN-Binary, DN-String
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    ' The pattern is chosen by the form's mode field: when mode is 10 the value
                    ' must look like B:len:hexdata:dn, otherwise S:len:data:dn with data free of
                    ' colons.
                    filterOps = New Regex(IIf(mode = 10, "^B:(?<len>\d+):(?<data>[0-9A-Fa-f]+):(?<dn>.+)$", _
                    "^S:(?<len>\d+):(?<data>[^:]+):(?<dn>.+)$"))
                    match = filterOps.Match(valueString)
                    ' The declared length must equal the number of characters in data:
                    ' "B:8:0123ABCD:CN=x" passes with data "0123ABCD" and dn "CN=x", while
                    ' "B:6:0123ABCD:CN=x" is treated as undecodable.
                    If match.Success AndAlso CInt(match.Groups("len").Value) = Len(match.Groups("data").Value) Then

                        txt_msdnwith_with.Text = match.Groups("data").Value
                        txt_msdnwith_dn.Text = match.Groups("dn").Value


                    Else
                        'invalid or no content
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        txt_msdnwith_with.Text = ""
                        txt_msdnwith_dn.Text = ""
                    End If

                Case 12
                    'obk
                    'DN-Binary + Object-DN
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    ' The value must contain exactly one "#": "srv#obj" fills the remote and
                    ' object boxes, while "a#b#c" or a value with no "#" is treated as
                    ' undecodable.
                    If UBound(Split(valueString, "#")) = 1 Then
                        txt_editnovbacklink_remote.Text = Split(valueString, "#")(0)
                        txt_editnovbacklink_obj.Text = Split(valueString, "#")(1)
                    Else
                        'invalid or no content
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        txt_editnovbacklink_remote.Text = ""
                        txt_editnovbacklink_obj.Text = ""
                    End If

                Case 13
                    'nemail
                    'Tag + String
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    If UBound(Split(valueString, "#")) = 1 Then
                        ' A first part that is an integer from 1 to 6 is compared as a number and
                        ' selects the tag combo item one position lower, so "2#x" shows Items(1);
                        ' any other first part is copied into the combo text as typed. The combo
                        ' is assumed to hold at least six items.
                        If isInt(Split(valueString, "#")(0)) AndAlso Split(valueString, "#")(0) >= 1 AndAlso Split(valueString, "#")(0) <= 6 Then
                            cmb_novemail_tag.Text = cmb_novemail_tag.Items(CInt(Split(valueString, "#")(0)) - 1)
                        Else
                            cmb_novemail_tag.Text = Split(valueString, "#")(0)
                        End If
                        txt_novemail_adr.Text = Split(valueString, "#")(1)
                    Else
                        'invalid or no content
                        'Tagged name
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        cmb_novemail_tag.Text = ""
                        txt_novemail_adr.Text = ""
                    End If
                Case 14
                    'path
                    'string, tag
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"


                    'no option for wildcards here
                    If UBound(Split(valueString, "#")) = 2 Then
                        ' Exactly three "#"-separated parts are required; a middle part from 0 to
                        ' 4 is used directly as the item index, so "vol#2#dir" shows Items(2) and
                        ' needs at least five items, while any other middle part is copied as
                        ' text.
                        txt_novpath_name.Text = Split(valueString, "#")(0)
                        If isInt(Split(valueString, "#")(1)) AndAlso Split(valueString, "#")(1) >= 0 AndAlso Split(valueString, "#")(1) <= 4 Then
                            cmb_novpath_tag.Text = cmb_novpath_tag.Items(Split(valueString, "#")(1))
                        Else
                            cmb_novpath_tag.Text = Split(valueString, "#")(1)
                        End If
                        txt_novpath_str.Text = Split(valueString, "#")(2)
                    Else
                        'invalid or no content
                        'Tagged name
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        txt_novpath_name.Text = ""
                        cmb_novpath_tag.Text = ""
                        txt_novpath_str.Text = ""
                    End If
                Case 15
                    'tnamed
                    'DirectoryString, Time, Distname
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"


                    'no option for wildcards here
                    If UBound(Split(valueString, "#")) = 2 AndAlso isInt(Split(valueString, "#")(1)) AndAlso _
                    isInt(Split(valueString, "#")(2)) Then

                        ' Accepted only with exactly three parts whose second and third are
                        ' integers; the parts go into the boxes as typed, so "cn=x#3#60" gives
                        ' object "cn=x", level "3" and interval "60".
                        txt_novtypedname_obj.Text = Split(valueString, "#")(0)
                        txt_novtypedname_level.Text = Split(valueString, "#")(1)
                        txt_novtypedname_interval.Text = Split(valueString, "#")(2)
                    Else
                        'invalid or no content
                        'Tagged name
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        txt_novtypedname_obj.Text = ""
                        txt_novtypedname_level.Text = ""
                        txt_novtypedname_interval.Text = ""
                    End If

                Case 16
                    'noacl
                    'DirectoryString, Int32, int32, DisName
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    'no wildcards here
                    valData = 0
                    ' valData starts at 0 so that the rights checkboxes further down all end
                    ' unchecked when the value does not decode; strData keeps the raw value for
                    ' splitting.
                    strData = valueString
                    ' Four parts are needed and the first must be an integer:
                    ' "6#subtree#cn=admin#[Entry Rights]" gives valData 6, the subtree scope,
                    ' trustee "cn=admin" and attribute "[Entry Rights]". Any second part other
                    ' than "subtree" leaves the scope box unchecked.
                    If UBound(Split(strData, "#")) = 3 AndAlso _
                    isInt(Split(strData, "#")(0)) Then
                        valData = CInt(Split(strData, "#")(0))
                        chk_nov_acl_scope.Checked = (LCase(Split(strData, "#")(1)) = "subtree")
                        txt_nov_acl_trustee.Text = Split(strData, "#")(2)
                        txt_nov_acl_attr.Text = Split(strData, "#")(3)
                    Else
                        'invalid or no content
                        'Tagged name
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype

                        chk_nov_acl_scope.Checked = False
                        txt_nov_acl_trustee.Text = ""
                        txt_nov_acl_attr.Text = ""
                    End If

                    ' The prompt entry for the well-known combo is added only when missing, under
                    ' the guard flag in the same way as the date combos.
                    If Not (cmb_nov_acl_wk.Items.Contains("Choose wellknown entry or browse")) Then
                        othersAreChanging = True
                        cmb_nov_acl_wk.Items.Add("Choose wellknown entry or browse")
                        cmb_nov_acl_wk.Text = "Choose wellknown entry or browse"
                        othersAreChanging = False

                    End If

                    ' The attribute field decides the rights panel: "[Entry Rights]" selects the
                    ' object-rights panel, any other text, including empty, the attribute-rights
                    ' panel. The other panel is removed from editNovObjectACL before this one is
                    ' added at (1, 3), so the two never share that slot.
                    If txt_nov_acl_attr.Text = "[Entry Rights]" Then
                        'object rights
                        If editNovObjectACL.Controls.Contains(pnl_pa) Then editNovObjectACL.Controls.Remove(pnl_pa)
                        pnl_pa.Visible = False
                        pnl_po.Visible = True
                        editNovObjectACL.Controls.Add(pnl_po, 1, 3)

                        ' Object rights map bits to checkboxes as 1 b, 2 c, 4 d, 8 r, 16 s and 64
                        ' i, with no box for 32; valData 6 checks only c and d.
                        chk_po_b.Checked = ((valData And &H1) <> 0)
                        chk_po_c.Checked = ((valData And &H2) <> 0)
                        chk_po_d.Checked = ((valData And &H4) <> 0)
                        chk_po_r.Checked = ((valData And &H8) <> 0)
                        chk_po_s.Checked = ((valData And &H10) <> 0)
                        chk_po_i.Checked = ((valData And &H40) <> 0)
                    Else
                        'Attribute Rights
                        If editNovObjectACL.Controls.Contains(pnl_po) Then editNovObjectACL.Controls.Remove(pnl_po)
                        pnl_po.Visible = False
                        pnl_pa.Visible = True
                        editNovObjectACL.Controls.Add(pnl_pa, 1, 3)

                        ' Attribute rights use 1 c, 2 r, 4 w, 8 a, 32 s and 64 i, with no box for
                        ' 16; valData 6 checks only r and w.
                        chk_pa_c.Checked = ((valData And &H1) <> 0)
                        chk_pa_r.Checked = ((valData And &H2) <> 0)
                        chk_pa_w.Checked = ((valData And &H4) <> 0)
                        chk_pa_a.Checked = ((valData And &H8) <> 0)
                        chk_pa_s.Checked = ((valData And &H20) <> 0)
                        chk_pa_i.Checked = ((valData And &H40) <> 0)
                    End If

                Case 17
                    'novtimestmap
                    'generalObrTag::time, int32, int32 
                    'to be edited with a button, view printed at time of edit

                    'no wildcards here
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"


                    editInt = valueString
                    ' AndAlso keeps the first part from being parsed unless the value has exactly
                    ' three parts, and the first part must parse as an unsigned integer.
                    ' When the test fails, the pickers show the current local time.
                    If UBound(Split(editInt, "#")) = 2 AndAlso _
                    UInteger.TryParse(Split(editInt, "#")(0), epochSecs) AndAlso _
                    epoch_to_datetime(epochSecs, dt) Then

                        datetime_novtimestmap_date.Value = dt
                        datetime_novtimestamp_time.Value = dt
                        ' After a successful conversion the replica number and event id are copied
                        ' as text without being checked as numbers, so "1000#1#5" gives repnum "1"
                        ' and eventid "5".
                        txt_novtimestamp_repnum.Text = Split(editInt, "#")(1)
                        txt_novtimestamp_eventid.Text = Split(editInt, "#")(2)
                    Else
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        ' Without a decodable value both pickers fall back to the current local
                        ' time, so they do not keep the moment from an earlier value.
                        dt = Now
                        datetime_novtimestmap_date.Value = dt
                        datetime_novtimestamp_time.Value = dt
                        txt_novtimestamp_repnum.Text = ""
                        txt_novtimestamp_eventid.Text = ""
                    End If

                Case 18
                    'sid
                    'convert the \xy to string representation
                    'that is used to edit the data
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    ' The SID value passes two checks joined by AndAlso: the escaped-octet
                    ' pattern, then hexfilter_to_octet with sidoctet_to_sidstring, and only a True
                    ' result from the latter puts editHexString into txt_sid.
                    filterOps = New Regex("^(\\[0-9A-Fa-f]{2})+$", RegexOptions.Compiled)
                    match = filterOps.Match(valueString)
                    editHexString = ""
                    If match.Success AndAlso _
                        sidoctet_to_sidstring(hexfilter_to_octet(valueString), editHexString) Then
                        txt_sid.Text = editHexString
                    Else
                        'invalid or no octet string
                        'malformed hexstring, disable 
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        txt_sid.Text = ""
                    End If
                Case 23
                    'guid
                    'convert the \xy to string representation
                    'that is used to edit the data
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"

                    ' Same two-step decode as the SID case, with guidoctet_to_guidstring producing
                    ' the text shown in txt_guid; any failure clears the box.
                    filterOps = New Regex("^(\\[0-9A-Fa-f]{2})+$", RegexOptions.Compiled)
                    match = filterOps.Match(valueString)
                    editHexString = ""
                    If match.Success AndAlso _
                        guidoctet_to_guidstring(hexfilter_to_octet(valueString), editHexString) Then
                        txt_guid.Text = editHexString
                    Else
                        'invalid or no octet string
                        'malformed hexstring, disable 
                        lextype = (valueString = "*" OrElse valueString = "")
                        btn_op.Visible = lextype
                        txt_guid.Text = ""
                    End If

                ' Object class values are not decoded; the value is copied into cmb_objclass as
                ' typed and lextype stays True.
                Case 2001
                    'objectclass all values
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                    'set the relevant value into the view combo
                    cmb_objclass.Text = valueString
                Case 1001, 1002, 1004, 1005, 1006
                    'uri_
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     "
                    btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"


                    'handle bitwise operations
                    'present state according to the answers
                    'current bit_op is defined by the current value steering the check's in the ui
                    'The current state from the filter is so that the user knows what to expect
                    'if I change the field contents when in bit-wise mode ...
                    If bitWiseHandling Then
                        'set the current state of the bit_op indicators
                        current_rdb_bit_and.Checked = (opMatchRule = ":1.2.840.113556.1.4.803:")
                        ' When bitWiseHandling is on, the three current_rdb radios report which
                        ' comparison the filter text uses: the AND rule, the OR rule, or a plain
                        ' value when neither rule is present.
                        current_rdb_bit_or.Checked = (opMatchRule = ":1.2.840.113556.1.4.804:")
                        current_rdb_value.Checked = Not (current_rdb_bit_and.Checked OrElse current_rdb_bit_or.Checked)
                    End If
                    'the bitchecks are always representing the value field

                    lextype = paint_bitchks(valueString)

                    ' For these editors validity comes only from paint_bitchks, which receives the
                    ' raw value and whose Boolean replaces lextype, so btn_op follows that result
                    ' instead of the wildcard test used by the other cases.
                    btn_op.Visible = lextype

                ' Editor numbers without a case of their own show all nine operator buttons,
                ' approximate included, and leave the value undecoded, so any well-formed filter
                ' counts as valid; the captions keep whatever an earlier parse set.
                Case Else
                    'Any other value
                    btn_op_approx.Visible = False
                    btn_op_gt.Visible = False
                    btn_op_gteq.Visible = False
                    btn_op_less.Visible = False
                    btn_op_lesseq.Visible = False
                    btn_op_eq.Visible = True
                    btn_op_neq.Visible = True
                    btn_op_approx.Visible = True
                    btn_op_exists.Visible = True
                    btn_op_notexists.Visible = True
                    btn_op_gt.Visible = True
                    btn_op_gteq.Visible = True
                    btn_op_less.Visible = True
                    btn_op_lesseq.Visible = True

            End Select

            ' In insert mode the attribute combo keeps its current text; otherwise it follows the
            ' attribute just parsed.
            If Not insertMode Then
                cmb.Text = attrName
            End If
            ' The correct-filter colour is used when the text parsed and the value decoded or was
            ' "*" or empty; every other outcome gets the false-filter colour.
            If lextype Then
                txt_filter.BackColor = lexv.C_defaultColorCorrectFilter
            Else
                txt_filter.BackColor = lexv.C_defaultColorFalseFilter
            End If
        Else
            'no value stuff or malformed value filter, assume facrule
            opStr = "="
            ' The text is not a complete simple filter, so the operator state is reset to a bare
            ' "=" with no negation wrapper or wildcard, the operator button is hidden and the text
            ' is coloured as invalid.
            opStrStart = ""
            opStrEnd = ""
            opData = ""
            valueString = ""
            opWildcard = False
            If Not insertMode Then
                cmb.Text = ""
            End If
            btn_op.Visible = False
            txt_filter.BackColor = lexv.C_defaultColorFalseFilter

            'check for value filter terminator
            'assume terminator if no valid value filter
            filterOps = New Regex("^\(?!?\(?(?<attr>[a-zA-z][\w\d\-]*)((:[\d\.]*:)?)(<=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=).*$", RegexOptions.Compiled)
            ' A looser pattern looks for an attribute and operator at the start of partly typed
            ' text: each opening "(" and the "!" are optional, a matching rule may hold only
            ' digits and dots, and anything may follow the operator. For "(!(cn>=" it captures
            ' attr "cn", so that attribute's editor can be cleared; text without an operator
            ' matches nothing and no editor is touched.
            match = filterOps.Match(txt_filter.Text)
            If match.Success Then

                attrName = match.Groups("attr").Value

                'Try to get a filterchoice for this attribute
                'set up args for lex_type() so that the correct type is always returned
                If Not parentLex.disconnected AndAlso parentLex.gotSchema Then
                    ' Same schema lookup and fallback to editor 4 as in the complete-filter path.
                    If lexv.G_schema(parentLex.schIdx)(6).ContainsKey(attrName) Then
                        filterTypeX = mod_helper_types.lex_type(parentLex.dirType, attrName, lexv.G_schema(parentLex.schIdx)(6)(attrName)(0))
                        filterTypeX = mod_helper_types.lex_type_editbox(filterTypeX, True, parentLex.dirType, attrName)
                    Else
                        filterTypeX = 4
                    End If
                Else
                    filterTypeX = 4
                End If

                ' These cases only empty or reset the controls of the attribute's editor; no value
                ' is parsed, and lextype remains False on this path.
                Select Case filterTypeX
                    Case 1
                        'Boolean
                        rdb_true.Checked = False
                        rdb_false.Checked = False

                    Case 2
                        'INT
                        txt_editint_bin.Text = ""
                        txt_editint_hex.Text = ""
                        txt_editint_dec.Text = ""
                        set_bit_checks("0", True, True)

                    ' btn_op is given lextype, which is still False here, so the operator button
                    ' stays hidden, as set just above.
                    Case 3
                        'LONG
                        btn_op.Visible = lextype
                        txt_editLong_dec.Text = ""
                        txt_editLong_hex.Text = ""
                        txt_editLong_high.Text = ""
                        txt_editLong_low.Text = ""
                    Case 4, 20
                        'String, IA5String
                    Case 5
                        'DirectoryString
                    Case 6, 19, 21, 22  'DN, Attribute Type, httpurl, numeric string
                        editHex.Text = ""
                    ' For the GeneralizedTime and UTCTime editors the fallback panel is shown
                    ' rather than the pickers being cleared.
                    Case 7
                        'GeneralizedTime
                        pnl_date.Visible = True
                    Case 8
                        'UTCTime
                        pnl_MSDateInterval.Visible = True
                    Case 9
                        'Interval
                        txt_msinterval_days.Text = ""
                        txt_msinterval_hours.Text = ""
                        txt_msinterval_mins.Text = ""
                        txt_msinterval_secs.Text = ""
                        lbl_MSIntervalInterval.Visible = True
                    Case 10, 11
                        'DN-Binary
                        'DN-String
                        txt_msdnwith_with.Text = ""
                        txt_msdnwith_dn.Text = ""
                    Case 12
                        'obk
                        txt_editnovbacklink_remote.Text = ""
                        txt_editnovbacklink_obj.Text = ""
                    Case 13
                        'nemail
                        'Tag + String
                        cmb_novemail_tag.Text = ""
                        txt_novemail_adr.Text = ""
                    Case 14
                        'path
                        'string, tag, string
                        txt_novpath_name.Text = ""
                        cmb_novpath_tag.Text = ""
                        txt_novpath_str.Text = ""
                    Case 15
                        'tnamed
                        'DirectoryString, Time, Distname
                        txt_novtypedname_obj.Text = ""
                        txt_novtypedname_level.Text = ""
                        txt_novtypedname_interval.Text = ""
                    Case 16
                        'noacl
                        'DirectoryString, Int32, int32, DisName
                        'Control buttons, view printed at time of edit
                        chk_nov_acl_scope.Checked = False
                        txt_nov_acl_trustee.Text = ""
                        txt_nov_acl_attr.Text = ""
                    ' As in the failed-decode path of the complete filter, the time-stamp pickers
                    ' are reset to the current local time.
                    Case 17
                        'novtimestmap
                        'time, int32, int32 
                        'to be edited with a button, view printed at time of edit
                        dt = Now
                        datetime_novtimestmap_date.Value = dt
                        datetime_novtimestamp_time.Value = dt
                        txt_novtimestamp_repnum.Text = ""
                        txt_novtimestamp_eventid.Text = ""
                    Case 18
                        'sid
                        txt_sid.Text = ""
                    ' paint_bitchks is called with 0 and its result is discarded, so neither
                    ' lextype nor btn_op changes here.
                    Case 1001, 1002, 1004, 1005, 1006
                        'urix
                        paint_bitchks(0)
                End Select
            End If
        End If

        ' The guard is lowered at the end of every pass that got past the early exit, so the next
        ' text change is parsed again.
        othersAreChanging = False

    End Sub


End Class
