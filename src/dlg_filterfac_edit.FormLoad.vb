' Sets up the LDAP filter editor form for one attribute: it works out a syntax mode, lays out the
' table panel pnl_main, shows the editor control and operator buttons for that mode, sizes the
' form and seeds the filter text in txt_filter. In insert mode the attribute, mode and value come
' from a list row (item), and any existing factory filter is shown above. In edit mode the name
' typed in cmb is looked up in the schema. On later runs (firstTime False) the edit path either
' keeps the layout when the mode is unchanged or clears and rebuilds pnl_main. Form fields such as
' mode, yOffset, currentControl, the op* strings and browseResult carry state between runs. Option
' Compare Text makes the string comparisons below case-insensitive.
Option Compare Text

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    Private Sub dlg_filterfac_edit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set by each mode that wants a fixed dialog; the code at the end reads it to choose
        ' between a FixedDialog border and a resizable one with a minimum size.
        Dim fixedSize As Boolean
        ' cmb stays disabled and the wait cursor stays on until the end of the method; the early
        ' exit for an unchanged mode restores both itself.
        cmb.Enabled = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor : pnl_main.Dock = DockStyle.Fill
        Dim newMode As Integer
        Dim sameMode As Boolean
        Dim dlgWidth, dlgHeight, minWidth As Integer
        ' Starts from the stored size. Fixed-size modes overwrite it below, while resizable modes
        ' keep it unless it is under their MinimumSize.
        Me.Size = New Size(G_editWidth, G_editHeight)
        If G_editMax Then Me.WindowState = FormWindowState.Maximized
        relativeDateTime = ""
        If insertMode Then
            valueCameFromServer = True
            ' When bit 32 of the row's Tag is set and bit 16 is clear, the mode is read from the
            ' row directly below, so such a row needs a following row in the ListView.
            If (item.Tag And 32) <> 0 AndAlso (item.Tag And 16) = 0 Then
                ' Element 0 of the size column's Tag holds the raw syntax mode that
                ' lex_type_editbox turns into an editor mode.
                mode = item.ListView.Items(item.Index + 1).SubItems(CLM_SIZE).Tag(0)
            Else
                mode = item.SubItems(CLM_SIZE).Tag(0)
            End If
            ' The same mapping, with the same True argument, is used by the edit path, so both
            ' paths pick cases from one set of mode numbers.
            mode = lex_type_editbox(mode, True, parentLex.dirType, attrName)
            Me.pnl_main.Controls.Add(pnl_top_insert, 0, 0) : pnl_top_insert.Visible = True : pnl_top_insert.Dock = DockStyle.Fill
            ' True when no factory filter exists yet; this decides between the "<empty>" layout
            ' and showing the old filter.
            emtpyOld = G_ldapFactoryFilter = ""
            ' The value is copied into the filter only when none of bits 16 to 128 of the Tag
            ' (mask 240) is set. For example, Tag 1 gives 1 And 240 = 0, so True; Tag 48 gives 48,
            ' so False.
            fillValue = (item.Tag And 240) = 0
            ' othersAreChanging is raised around each programmatic text or combo change in this
            ' method, marking the change as coming from code.
            othersAreChanging = True
            ' Starts with an empty equality, e.g. attrName "cn" gives "(cn=)". A mode case below
            ' may overwrite it when fillValue is set.
            txt_filter.Text = "(" & attrName & "=)"
            othersAreChanging = False
            If emtpyOld Then
                ' With no old filter, row 1 shrinks to 18, row 2 collapses and yOffset is 8.
                ' yOffset is added to every dialog height below.
                lbl_oldfilter.Text = "<empty>" : chk_replace.Enabled = False : pnl_main.RowStyles(1).Height = 18 : pnl_main.RowStyles(2).Height = 0 : yOffset = 8
            Else
                ' minWidth is the form width the chosen mode will end up with, and matches the
                ' widths set in the mode Select below (e.g. mode 2 gives 465). It is used only to
                ' decide whether the old filter label needs a taller row.
                Select Case mode
                    Case 1, 3, 7, 17, 8, 9, 1004
                        minWidth = 355
                    Case 2
                        minWidth = 465
                    Case 18, 23, 2001
                        minWidth = 374
                    Case 1001
                        minWidth = 450
                    Case 1002, 1006
                        minWidth = 360
                    Case 1005
                        minWidth = 445
                    Case Else
                        minWidth = Me.Width
                End Select
                lbl_oldfilter.Text = G_ldapFactoryFilter
                ' Both statements after Then belong to the Then part; only yOffset = 42 is the
                ' Else. Example: mode 1 gives minWidth 355 and a threshold of 275, so a 300-pixel
                ' label sets row 0 to 29 and yOffset to 54.
                If lbl_oldfilter.PreferredWidth > minWidth - 80 Then pnl_main.RowStyles(0).Height = 29 : yOffset = 54 Else yOffset = 42
                lbl_oldfilter.Text = G_ldapFactoryFilter
            End If
        Else    ' not new 
            ' Edit path: the attribute comes from the combo text, not from a list row.
            attrName = cmb.Text
            ' The schema is queried only when connected, with a loaded schema and a known
            ' attribute. Element 0 of the attribute's entry in G_schema(schIdx)(6) feeds lex_type.
            ' In every other case mode 4 is used, which the Select below treats as a plain string.
            If Not parentLex.disconnected AndAlso parentLex.gotSchema AndAlso G_schema(parentLex.schIdx)(6).ContainsKey(attrName) Then
                newMode = lex_type(parentLex.dirType, attrName, G_schema(parentLex.schIdx)(6)(attrName)(0))
                newMode = lex_type_editbox(newMode, True, parentLex.dirType, attrName)
            Else
                newMode = 4
            End If
            ' Compares with the previous mode before overwriting it. When the attribute's syntax
            ' has not changed, the current layout and editor are kept.
            sameMode = newMode = mode : mode = newMode
            If sameMode Then
                Me.Cursor = System.Windows.Forms.Cursors.Default : cmb.Enabled = True
                ' Places the caret after the operator. Example: attrName "cn", opStrStart "" and
                ' opStr "=" give 2 + 0 + 1 + 1 = 4, which in "(cn=)" is between "=" and ")".
                txt_filter.Select() : txt_filter.Select(Len(attrName) + Len(opStrStart) + Len(opStr) + IIf(attrName <> "", 1, 0), 0)
                Exit Sub
            End If
            If firstTime Then
                ' The first run builds on the designer layout: the top edit panel goes into row 0,
                ' row 1 is 18 high and row 2 collapses.
                pnl_main.RowStyles(0).Height = 27 : pnl_main.RowStyles(1).Height = 18 : pnl_main.RowStyles(2).Height = 0 : pnl_main.Controls.Add(pnl_top_edit, 0, 0) : pnl_top_edit.Visible = True : pnl_top_edit.Dock = DockStyle.Fill : yOffset = 14
            Else
                ' Later runs clear everything and re-add the fixed controls to rows 0–4 and 6,
                ' leaving row 5 empty for the editor the mode Select adds.
                pnl_main.Controls.Clear() : Me.pnl_main.Controls.Add(pnl_top_edit, 0, 0) : Me.pnl_main.Controls.Add(line_1, 0, 1) : Me.pnl_main.Controls.Add(pnl_filter_settings, 0, 2) : Me.pnl_main.Controls.Add(txt_filter, 0, 3) : Me.pnl_main.Controls.Add(line_2, 0, 4) : Me.pnl_main.Controls.Add(pnl_bottom, 0, 6)
                pnl_main.RowStyles(0).SizeType = SizeType.Absolute : pnl_main.RowStyles(0).Height = 27
                pnl_main.RowStyles(1).SizeType = SizeType.Absolute : pnl_main.RowStyles(1).Height = 18
                pnl_main.RowStyles(2).SizeType = SizeType.Absolute : pnl_main.RowStyles(2).Height = 0
                ' Rows 3 and 5 split the free height 50/50. Mode cases then override them, and
                ' each case may leave other rows at these defaults.
                pnl_main.RowStyles(3).SizeType = SizeType.Percent : pnl_main.RowStyles(3).Height = 50
                pnl_main.RowStyles(4).SizeType = SizeType.Absolute : pnl_main.RowStyles(4).Height = 13
                pnl_main.RowStyles(5).SizeType = SizeType.Percent : pnl_main.RowStyles(5).Height = 50
                pnl_main.RowStyles(6).SizeType = SizeType.Absolute : pnl_main.RowStyles(6).Height = 30
                ' Undoes a fixed border, disabled maximize/minimize and minimum size that the
                ' previous mode may have applied.
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable : Me.MinimumSize = New Size(0, 0) : Me.MaximizeBox = True : Me.MinimizeBox = True
                If Not IsNothing(currentControl) Then currentControl.Visible = False
                ' Resets the operator state to a plain "=" with no value, so the rebuild at the
                ' end of this method yields "(attr=)".
                valueString = "" : opMatchRule = "" : opStr = "=" : opStrStart = "" : opStrEnd = "" : opWildcard = False
            End If
            ' In edit mode every fill branch below also needs insertMode, so the filter text here
            ' comes only from the rebuild at the end of the method.
            fillValue = valueString <> ""
        End If
        ' Each case sets the title and currentControl, docks its editor into row 5, adjusts row
        ' heights, shows the operators it allows, and sets either a fixed Size (with fixedSize) or
        ' only a MinimumSize.
        Select Case mode                        ' select the control to be used for editing
            Case 1
                Me.Text = "LDAP Filter Editor [Boolean]"
                currentControl = editBool
                pnl_main.Controls.Add(editBool, 0, 5) : pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40 : pnl_main.RowStyles(4).Height = 8 : pnl_main.RowStyles(5).Height = 25 : editBool.Dock = DockStyle.Top : editBool.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(355, 171 + yOffset)
                fixedSize = True
                ' Fill pattern shared by most cases: with opStr "=", empty opStrStart/opStrEnd,
                ' attrName "enabled" and a Tag of "TRUE", the result is "(enabled=TRUE)".
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 2
                Me.Text = "LDAP Filter Editor [Integer]"
                currentControl = editInt
                ' The bit panel of the integer editor is hidden here.
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40 : pnl_main.Controls.Add(editInt, 0, 5) : editInt.Dock = DockStyle.Fill : editInt.Visible = True : pnl_editInt_bits.Visible = False
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_gt.Visible = True : btn_op_gteq.Visible = True : btn_op_less.Visible = True : btn_op_lesseq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(465, 205 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 3
                Me.Text = "LDAP Filter Editor [Long Integer]"
                currentControl = editLong
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40 : pnl_main.Controls.Add(editLong, 0, 5) : editLong.Dock = DockStyle.Fill : editLong.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_gt.Visible = True : btn_op_gteq.Visible = True : btn_op_less.Visible = True : btn_op_lesseq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(355, 250 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 4, 20
                Me.Text = "LDAP Filter Editor [String]"
                currentControl = Nothing
                ' No editor control: rows 4 and 5 collapse, so txt_filter in row 3 takes the free
                ' height.
                pnl_main.RowStyles(4).Height = 0 : pnl_main.RowStyles(5).Height = 0
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True : btn_op_approx.Visible = True
                ' Only this directory type gets a different approximate-match caption.
                If parentLex.dirType = 2 Then btn_op_approx.Text = "approximity  [NORMALLY NOT SUPPORTED FOR ADS]"
                ' Resizable: only a minimum is set, and the form keeps the stored size when it is
                ' larger.
                Me.MinimumSize = New Size(355, 150 + yOffset)
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 5
                Me.Text = "LDAP Filter Editor [DN]"
                currentControl = editDN
                pnl_main.RowStyles(5).SizeType = SizeType.Absolute : pnl_main.RowStyles(5).Height = 25 : pnl_main.Controls.Add(editDN, 0, 5) : editDN.Dock = DockStyle.Fill : editDN.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 180 + yOffset)
                ' DN mode points browseResult at txt_filter itself with browseResultWithFilter
                ' True. The other browsing modes point it at a textbox inside their editor with
                ' the flag False.
                browseResult = txt_filter
                browseResultWithFilter = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 6, 19, 21, 22
                Me.Text = "LDAP Filter Editor [Octet String]"
                currentControl = editHex
                pnl_main.Controls.Add(editHex, 0, 5) : editHex.Dock = DockStyle.Fill : editHex.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 215 + yOffset)
                If fillValue AndAlso insertMode Then     'fill Value
                    ' Octet values are not inserted raw. The Tag goes through octet_to_hexstr and
                    ' then hexstring_to_filter first; SID and GUID below do the same.
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(octet_to_hexstr(item.SubItems(1).Tag)) & ")" & opStrEnd
                End If
            Case 7
                Me.Text = "LDAP Filter Editor [Generalized Time]"
                currentControl = editDate
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40 : pnl_main.Controls.Add(editDate, 0, 5) : editDate.Dock = DockStyle.Fill : editDate.Visible = True
                ' Adds the "    Set to ..." entry and selects it while othersAreChanging is
                ' raised.
                othersAreChanging = True : cmb_datetime.Items.Add("    Set to ...") : cmb_datetime.Text = "    Set to ..." : othersAreChanging = False
                btn_op_eq.Visible = True : btn_op_neq.Visible = True
                btn_op_gteq.Visible = True : btn_op_lesseq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(355, 240 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    ' This case builds the filter from item.Text rather than attrName, as do modes
                    ' 9–17 (except 13's siblings that use attrName) and the fallback case.
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If

            Case 8
                Me.Text = "LDAP Filter Editor [DateTime {MS}]"
                currentControl = editMSDateInterval
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40 : pnl_main.Controls.Add(editMSDateInterval, 0, 5) : editMSDateInterval.Dock = DockStyle.Fill : editMSDateInterval.Visible = True
                othersAreChanging = True : cmb_msdatetime.Items.Add("    Set to ...") : cmb_msdatetime.Text = "    Set to ..." : othersAreChanging = False
                btn_op_eq.Visible = True : btn_op_neq.Visible = True
                btn_op_gteq.Visible = True : btn_op_lesseq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(355, 263 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 9
                Me.Text = "LDAP Filter Editor [Interval {MS}]"
                currentControl = editMSIntervalInterval
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 40
                pnl_main.Controls.Add(editMSIntervalInterval, 0, 5)
                editMSIntervalInterval.Dock = DockStyle.Fill : editMSIntervalInterval.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True
                btn_op_gteq.Visible = True : btn_op_lesseq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                Me.Size = New Size(355, 253 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 10, 11
                ' Mode 10 gets "Binary" in the title, and 11 gets "String".
                Me.Text = "LDAP Filter Editor [DN with " & IIf(mode = 10, "Binary", "String") & " {MS}]"
                currentControl = editMSDNWith
                pnl_main.Controls.Add(editMSDNWith, 0, 5) : editMSDNWith.Dock = DockStyle.Fill : editMSDNWith.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 330 + yOffset)
                browseResult = txt_msdnwith_dn : browseResultWithFilter = False
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 12
                Me.Text = "LDAP Filter Editor [Backlink {Nov}]"
                currentControl = editNovBacklink
                pnl_main.Controls.Add(editNovBacklink, 0, 5) : editNovBacklink.Dock = DockStyle.Fill
                pnl_main.RowStyles(3).Height = 40 : pnl_main.RowStyles(5).Height = 60 : editNovBacklink.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(450, 277 + yOffset)
                browseResult = txt_editnovbacklink_obj : browseResultWithFilter = False
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 13
                Me.Text = "LDAP Filter Editor [EMail Address {Nov}]"
                currentControl = editNovEmail
                pnl_main.RowStyles(5).SizeType = SizeType.Absolute : pnl_main.RowStyles(5).Height = 60
                pnl_main.Controls.Add(editNovEmail, 0, 5)
                editNovEmail.Dock = DockStyle.Fill : editNovEmail.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 235 + yOffset)
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 14
                Me.Text = "LDAP Filter Editor [Path {Nov}]"
                currentControl = editNovPath
                pnl_main.Controls.Add(editNovPath, 0, 5) : editNovPath.Dock = DockStyle.Fill
                pnl_main.RowStyles(3).Height = 30 : pnl_main.RowStyles(5).Height = 70 : editNovPath.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 317 + yOffset)
                browseResult = txt_novpath_name : browseResultWithFilter = False
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 15
                Me.Text = "LDAP Filter Editor [Typed Name {Nov}]"
                currentControl = editNovTypedName
                pnl_main.Controls.Add(editNovTypedName, 0, 5) : editNovTypedName.Dock = DockStyle.Fill
                pnl_main.RowStyles(3).Height = 25 : pnl_main.RowStyles(5).Height = 75 : editNovTypedName.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(355, 302 + yOffset)
                browseResult = txt_novtypedname_obj : browseResultWithFilter = False
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 16
                Me.Text = "LDAP Filter Editor [Object ACL {Nov}]"
                currentControl = editNovObjectACL
                pnl_main.Controls.Add(editNovObjectACL, 0, 5) : editNovObjectACL.Dock = DockStyle.Fill
                pnl_main.RowStyles(3).Height = 25 : pnl_main.RowStyles(5).Height = 75 : editNovObjectACL.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.MinimumSize = New Size(360, 350 + yOffset)
                othersAreChanging = True
                cmb_nov_acl_wk.Items.Add("Choose wellknown entry or browse")
                cmb_nov_acl_wk.Text = "Choose wellknown entry or browse"
                othersAreChanging = False
                browseResult = txt_nov_acl_trustee : browseResultWithFilter = False
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 17
                Me.Text = "LDAP Filter Editor [Timestamp {Nov}]"
                currentControl = editNovTimeStamp
                pnl_main.Controls.Add(editNovTimeStamp, 0, 5) : editNovTimeStamp.Dock = DockStyle.Fill
                pnl_main.RowStyles(3).Height = 25 : pnl_main.RowStyles(5).Height = 75 : editNovTimeStamp.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.Size = New Size(355, 262 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            Case 18
                Me.Text = "LDAP Filter Editor [Security Identifier {MS}]"
                currentControl = editSID
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 78
                pnl_main.Controls.Add(editSID, 0, 5)
                editSID.Dock = DockStyle.Fill : editSID.Visible = True
                othersAreChanging = True
                cmb_sid.Sorted = True
                ' Loads the keys of G_schema(schIdx)(12)(6) in sorted order. Sorted is then turned
                ' off so the placeholder added afterwards stays last instead of being sorted in.
                For Each wk As String In G_schema(parentLex.schIdx)(12)(6).Keys
                    cmb_sid.Items.Add(wk)
                Next
                cmb_sid.Sorted = False
                ' Checked before the placeholder is added, so the combo is hidden when the
                ' dictionary has no keys.
                If cmb_sid.Items.Count = 0 Then cmb_sid.Visible = False
                cmb_sid.Items.Add("Choose wellknown SID or browse") : cmb_sid.Text = "Choose wellknown SID or browse"
                othersAreChanging = False

                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.Size = New Size(374, 243 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(octet_to_hexstr(item.SubItems(1).Tag)) & ")" & opStrEnd
                End If
            Case 23
                Me.Text = "LDAP Filter Editor [GUID]"
                currentControl = editGUID
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 78
                pnl_main.Controls.Add(editGUID, 0, 5)
                editGUID.Dock = DockStyle.Fill : editGUID.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.Size = New Size(374, 243 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & hexstring_to_filter(octet_to_hexstr(item.SubItems(1).Tag)) & ")" & opStrEnd
                End If
            Case 2001
                Me.Text = "LDAP Filter Editor [ObjectClass]"
                currentControl = editObjectClass
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 78
                pnl_main.Controls.Add(editObjectClass, 0, 5)
                editObjectClass.Dock = DockStyle.Fill : editObjectClass.Visible = True
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                Me.Size = New Size(374, 243 + yOffset)
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                End If
            ' The inner Select picks the editor and size per flag attribute. For bitwise modes it
            ' also stores the value/AND/OR radio buttons in the current_rdb_* fields. Mode 1004
            ' sets bitWiseHandling False and leaves those fields as they were.
            Case 1001, 1002, 1004, 1005, 1006
                Select Case mode
                    Case 1001
                        Me.Text = "LDAP Filter Editor [Group Type {MS}]"
                        pnl_main.Controls.Add(editADgroupType, 0, 5)
                        editADgroupType.Dock = DockStyle.Fill : editADgroupType.Visible = True
                        Me.Size = New Size(450, 330 + yOffset)
                        currentControl = editADgroupType
                        current_rdb_value = rdb_groupType_value
                        current_rdb_bit_and = rdb_groupType_and : current_rdb_bit_or = rdb_groupType_or
                        bitWiseHandling = True
                    Case 1002
                        Me.Text = "LDAP Filter Editor [User Account Control {MS}]"
                        pnl_main.Controls.Add(editADuserAccountControl, 0, 5)
                        editADuserAccountControl.Dock = DockStyle.Fill : editADuserAccountControl.Visible = True
                        Me.Size = New Size(360, 488 + yOffset)
                        currentControl = editADuserAccountControl
                        current_rdb_value = rdb_useraccountcontrol_value
                        current_rdb_bit_and = rdb_useraccountcontrol_and : current_rdb_bit_or = rdb_useraccountcontrol_or
                        bitWiseHandling = True
                    Case 1004
                        Me.Text = "LDAP Filter Editor [SAM Account Type {MS}]"
                        pnl_main.Controls.Add(editADsamAccountType, 0, 5)
                        editADsamAccountType.Dock = DockStyle.Fill : editADsamAccountType.Visible = True
                        Me.Size = New Size(355, 370 + yOffset)
                        currentControl = editADsamAccountType
                        bitWiseHandling = False
                    Case 1005
                        Me.Text = "LDAP Filter Editor [System Flags {MS}]"
                        pnl_main.Controls.Add(editADsystemFlags, 0, 5)
                        editADsystemFlags.Dock = DockStyle.Fill : editADsystemFlags.Visible = True
                        Me.Size = New Size(445, 532 + yOffset)
                        currentControl = editADsystemFlags
                        current_rdb_value = rdb_systemFlags_value
                        current_rdb_bit_and = rdb_systemFlags_and : current_rdb_bit_or = rdb_systemFlags_or
                        bitWiseHandling = True
                    Case 1006
                        Me.Text = "LDAP Filter Editor [Search Flags {MS}]"
                        pnl_main.Controls.Add(editADsearchFlags, 0, 5)
                        editADsearchFlags.Dock = DockStyle.Fill : editADsearchFlags.Visible = True
                        Me.Size = New Size(360, 405 + yOffset)
                        currentControl = editADsearchFlags
                        current_rdb_value = rdb_searchFlags_value
                        current_rdb_bit_and = rdb_searchFlags_and : current_rdb_bit_or = rdb_searchFlags_or
                        bitWiseHandling = True
                End Select
                btn_op_eq.Visible = True : btn_op_neq.Visible = True
                btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_eq.Text = "equal  [WILDCARDS (*) NOT SUPPORTED HERE]     " : btn_op_neq.Text = "not equal  [WILDCARDS (*) NOT SUPPORTED HERE]"
                ' Applied after the inner Select, so all five flag modes share a row 3 height of
                ' 48 and a fixed size.
                pnl_main.RowStyles(3).SizeType = SizeType.Absolute : pnl_main.RowStyles(3).Height = 48
                fixedSize = True
                If fillValue AndAlso insertMode Then     'fill Value
                    If bitWiseHandling Then
                        ' Bitwise modes use extensible-match syntax with the rule OID between name
                        ' and operator. Example: attrName "userAccountControl", opStr "=", Tag "2"
                        ' give "(userAccountControl:1.2.840.113556.1.4.803:=2)".
                        txt_filter.Text = "(" & opStrStart & attrName & ":1.2.840.113556.1.4.803:" & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                    Else
                        txt_filter.Text = "(" & opStrStart & attrName & opStr & item.SubItems(1).Tag & ")" & opStrEnd
                    End If
                End If
            ' Fallback for any mode not listed: every operator is offered, line_2 and rows 4–5 are
            ' hidden, and the value is taken from SubItems(1).Text rather than its Tag.
            Case Else
                Me.Text = "LDAP Filter Editor [Unknown Syntax]"
                currentControl = Nothing
                line_2.Visible = False : pnl_main.RowStyles(4).Height = 0 : pnl_main.RowStyles(5).Height = 0
                btn_op_eq.Visible = True : btn_op_neq.Visible = True : btn_op_approx.Visible = True : btn_op_exists.Visible = True : btn_op_notexists.Visible = True
                btn_op_gt.Visible = True : btn_op_gteq.Visible = True : btn_op_less.Visible = True : btn_op_lesseq.Visible = True
                Me.MinimumSize = New Size(355, 200 + yOffset)
                If fillValue AndAlso insertMode Then     'fill Value
                    txt_filter.Text = "(" & opStrStart & item.Text & opStr & item.SubItems(1).Text & ")" & opStrEnd
                End If
        End Select
        ' The position is set only on the first run, so later mode changes do not move a dialog
        ' the user has placed.
        If firstTime Then
            If insertMode Then
                btn_op.Location = New Point(3, yOffset + 12)
                ' Centres on parentLex. Example: parentLex at (100,100), 800×600, with a 355×213
                ' dialog gives X = 322.5 and Y = 293.5. These round half-to-even on conversion to
                ' 322 and 294.
                Me.Location = New Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
            Else
                ' Edit mode offsets the dialog 20 pixels from parentControl and puts btn_op at a
                ' fixed height of 28.
                btn_op.Location = New Point(3, 28)
                Me.Location = New Point(parentControl.Location.X + 20, parentControl.Location.Y + 20)
            End If
        End If
        If fixedSize Then
            ' The outer size is captured before the border change and reapplied, because changing
            ' the border style can alter the form's outer size.
            dlgWidth = Me.Width : dlgHeight = Me.Height
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog : Me.Size = New Size(dlgWidth, dlgHeight)
            Me.MaximizeBox = False : Me.MinimizeBox = False
        Else
            ' Grows each dimension separately up to MinimumSize. Example: a stored height of 150
            ' with a minimum of 150 + 42 becomes 192.
            If Me.MinimumSize.Height > Me.Size.Height Then Me.Size = New Size(Me.Size.Width, Me.MinimumSize.Height)
            If Me.MinimumSize.Width > Me.Size.Width Then Me.Size = New Size(Me.MinimumSize.Width, Me.Size.Height)
        End If
        If Not insertMode Then
            ' Puts the combo caret before the last character of its text, with nothing selected.
            If cmb.Text.Length > 0 Then cmb.Select(cmb.Text.Length - 1, 0)

            ' Rebuilds the filter from the operator state, and it includes opMatchRule between the
            ' name and the operator. After the reset above, attrName "cn" gives "(cn=)".
            txt_filter.Text = "(" & opStrStart & attrName & opMatchRule & opStr & valueString & ")" & opStrEnd
        End If
        ' parentControl stays disabled and keeps a reference to this dialog in childDlg.
        parentControl.Enabled = False : parentControl.childDlg = Me
        ' Clearing firstTime sends later runs through the rebuild branch and skips positioning.
        firstTime = False : cmb.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

End Class
