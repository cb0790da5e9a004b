' Drives the attribute list pane, the in-place value editor, the address bar with its back/forward
' history and recently-used list, the status bar and the connection menu of the lex form. Many of
' the handlers first end any open in-place edit through close_inplace_edit, passing True from
' Enter, focus loss, scrolling, column resizing and menu use, and False from Escape. Attribute
' rows carry AttTags bit flags in their Tag, and the button states, context menu items and sort
' grouping are all derived from those bits. Navigation shares moveList, moveIdx and moveMax with
' show_object callers through move_add, while mru_add fills both the combo items and its
' autocomplete source. Option Compare Text makes the string equality and InStr tests here
' case-insensitive.
Option Compare Text

Imports System
Imports System.Collections
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols

Partial Public Class lex
  Inherits System.Windows.Forms.Form

#Region "Main Form"

  ' ==================================================================================================================================
  ' ==================================================================================================================================
  ' MAIN FORM
  ' ==================================================================================================================================
  ' ==================================================================================================================================

  ' ----------------------------------------------------------------------------------------------------------------------------------
  ' Main Form Procedures/Functions
  ' ----------------------------------------------------------------------------------------------------------------------------------

  Private Sub att_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles att.SelectedIndexChanged

    Dim idx As Integer
    ' Becomes True when at least one selected row has neither the AddProperty nor the RemProperty
    ' bit set; one such row is enough, so the loop exits early.
    Dim removable As Boolean = False
    ' check if we have a selection and the selected items are removable/filterable/valueable
    For idx = 0 To att.SelectedItems.Count - 1 Step 1
      If (att.SelectedItems(idx).Tag And (AttTags.AddProperty Or AttTags.RemProperty)) = 0 Then
        removable = True
        Exit For
      End If
    Next

    If att.SelectedItems.Count = 1 Then

      focusAtt = att.SelectedItems(0).Text
      ' Adding a value needs write mode, list focus, a row without the Base64 bit and, only when a
      ' schema was loaded, an attribute that isSingle does not report as single-valued; without a
      ' schema that last test is skipped.
      btn_att_add_d.Enabled = lexv.G_readonlyLEX = False AndAlso att.Focused AndAlso Not (gotSchema AndAlso isSingle(schIdx, att.SelectedItems(0).Text)) AndAlso ((att.SelectedItems(0).Tag And AttTags.Base64) = 0)
      btn_att_remove_d.Enabled = lexv.G_readonlyLEX = False AndAlso att.Focused AndAlso removable

    Else

      btn_att_add_d.Enabled = False
      ' With zero or several rows selected adding is never offered, but removing still is when any
      ' selected row passed the removable test above.
      btn_att_remove_d.Enabled = lexv.G_readonlyLEX = False AndAlso att.Focused AndAlso (att.SelectedItems.Count > 0 AndAlso removable)
    End If

    ' The _r buttons always copy the _d buttons, so both button sets share one state.
    btn_att_add_r.Enabled = btn_att_add_d.Enabled
    btn_att_remove_r.Enabled = btn_att_remove_d.Enabled
  End Sub

  Private Sub att_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles att.ColumnWidthChanging

    ' Resizing a column closes the editor with the same True flag that Enter uses, so the text box
    ' is never left floating over a shifted column.
    If inPlaceEdit Then close_inplace_edit(Me, True)
  End Sub

  ''' <summary>
  ''' Keeps the debugger from stepping into this hook callback, which runs for every message the
  ''' list view receives.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub att_Handler(ByRef m As System.Windows.Forms.Message) Handles att_hook.CallBackProc

    ' WM_HSCROLL or WM_VSCROLL message then end inplace edit
    If inPlaceEdit AndAlso (m.Msg = 276 Or m.Msg = 277) Then close_inplace_edit(Me, True)
  End Sub

  ''' <summary>
  ''' Any click on the attribute, list or tree menus ends the in-place edit before the item's own
  ''' action runs.
  ''' </summary>
  Private Sub mnu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnu_att.ItemClicked, mnu_lst_l.ItemClicked, mnu_lst_r.ItemClicked, mnu_trv.ItemClicked
    If inPlaceEdit Then close_inplace_edit(Me, True)
  End Sub

  Private Sub btn_att_reload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_att_reload_d.Click, btn_att_reload_r.Click

    ' The source of the reload follows the pane in charge: the tree's selected node (skipped in
    ' search result mode), else exactly one selected list row, else the last loaded attObj; the
    ' tooltip text fills the same argument slot as attObjClass.
    If attShowTrvItem Then
      If Not IsNothing(trv.SelectedNode) And Not searchResultMode Then kick_att(Nothing, att, CStr(trv.SelectedNode.Tag), trv.SelectedNode.ToolTipText, True)
    ElseIf lst.SelectedIndices.Count = 1 Then
      kick_att(Nothing, att, CStr(lst.Items(lst.SelectedIndices(0)).Tag), lst.Items(lst.SelectedIndices(0)).ToolTipText, True)
    ElseIf attObj <> "" Then
      kick_att(Nothing, att, attObj, attObjClass, True)
    End If
  End Sub

  Private Sub btn_att_filter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_att_filter_d.Click, btn_att_filter_r.Click
    ' Opens the options dialog non-modally on its attribute-filter tab.
    Dim dlg As New dlg_options(Me)

    dlg.tbc.SelectedIndex = CInt(lexc.C_optionsTab_attrfilter)
    dlg.Visible = True
  End Sub

  Private Sub att_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles att.ColumnClick

    Dim i As Integer, sortItem As ListViewItem, max As Integer
    Dim lastText As String = ""


    max = att.Items.Count
    Me.Cursor = Cursors.WaitCursor

    ' A Nothing argument keeps the current column and direction, so the handler can re-apply the
    ' existing order; clicking the same column again flips the direction.
    If Not IsNothing(e) Then
      If e.Column = attSortColumn Then
        ' If it's the same column, reverse the sort order
        attSortAsc = Not (attSortAsc)
      Else
        ' If it's a new column, default to sorting ascending
        attSortColumn = e.Column
        attSortAsc = True
      End If
    End If

    ' A multiple selection is dropped before the rebuild; a single one is kept so it can be
    ' scrolled back into view afterwards.
    If att.SelectedItems.Count > 1 Then att.SelectedItems.Clear()

    att.BeginUpdate()

    Dim sortArray As New ArrayList

    ' fill the sorter array with the values
    For i = 0 To max - 1 Step 1
      ' Existing group header rows are skipped because they are regenerated below; sorting them
      ' too would duplicate them.
      If (att.Items(i).Tag And AttTags.Header) = 0 Then sortArray.Add(New AttSortWrapper(att.Items(i)))
    Next
    ' From here on max counts only real data rows, not headers.
    max = sortArray.Count

    ' sort the array with the right column number and order
    sortArray.Sort(0, sortArray.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))

    ' The wrappers still hold the ListViewItem objects, so clearing the list loses nothing; the
    ' same items are re-added in sorted order.
    att.Items.Clear()

    ' add the array
    For i = 0 To max - 1 Step 1

      ' if att.items.tag is a multivalue attribute shown as array, then add the attribute group header.
      If attSortColumn = 0 Then
        ' Grouping happens only when sorting by the name column and only for multivalue attributes
        ' shown as an array (Multivalue set, MultiLine clear). Sorted rows "member, member" get
        ' one bold "member" header followed by both values indented by 1.
        If ((CType(sortArray(i), AttSortWrapper).sortItem.Tag And AttTags.Multivalue) <> 0) AndAlso _
        ((CType(sortArray(i), AttSortWrapper).sortItem.Tag And AttTags.MultiLine) = 0) Then

          If lastText <> CType(sortArray(i), AttSortWrapper).sortItem.Text Then

            sortItem = New ListViewItem(CType(sortArray(i), AttSortWrapper).sortItem.Text, CType(sortArray(i), AttSortWrapper).sortItem.ImageIndex)
            ' The header is padded with 3 empty subitems, plus 4 more when attUseSchema, so it
            ' lines up with the extra schema columns.
            sortItem.SubItems.AddRange(New String(2) {"", "", ""})
            If attUseSchema Then
              sortItem.SubItems.AddRange(New String(3) {"", "", "", ""})
            End If

            ' Header rows get the Header bit so the next sort skips them, and the Multivalue bit.
            sortItem.Tag = AttTags.Header Or AttTags.Multivalue
            sortItem.Font = lexc.C_font_system_bold
            att.Items.Add(sortItem)
          End If
          CType(sortArray(i), AttSortWrapper).sortItem.IndentCount = 1
        End If
        ' lastText is updated for every row, so any row with a different name starts a new group
        ' on the next multivalue row.
        lastText = CType(sortArray(i), AttSortWrapper).sortItem.Text
      Else
        ' Sorting by any other column shows flat rows: no headers and indentation reset to 0.
        CType(sortArray(i), AttSortWrapper).sortItem.IndentCount = 0
      End If

      att.Items.Add(CType(sortArray(i), AttSortWrapper).sortItem)
    Next

    If att.SelectedItems.Count = 1 Then
      att.SelectedItems(0).EnsureVisible()
    End If

    att.EndUpdate()

    ' Forces a repaint before the wait cursor is removed.
    Me.Update()
    Me.Cursor = Cursors.Default
  End Sub


  ' ----------------------------------------------------------------------------------------------------------------------------------
  ' Attributes - Contextmenu Handlers (disable excessive items in contextmenus based on selection and clicked element)
  ' ----------------------------------------------------------------------------------------------------------------------------------

  Private Sub ctx_att_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_att.Opening
    Dim jumpDn As String = "", anyValue As Boolean = False

    Dim i As Integer

    Dim copyable As Boolean, multivalue As Boolean, addable As Boolean
    Dim hasSid As Boolean = False

    '  reset the context menu visibility
    ctx_att_edit.Visible = False
    ctx_att_quick.Visible = False
    ctx_att_filter.Visible = False
    ctx_att_addcolm.Visible = False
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
    ctx_att_sidresolve.Visible = False
    ctx_att_hex.Visible = False
    ctx_att_multi.Visible = False
    ctx_att_filled.Visible = False

    ' make the resolve item visible if any attribute value is of sort type 18
    For i = 0 To att.Items.Count - 1 Step 1
      ' Only rows that have a subitem at index CLM_SIZE can carry the tag array tested here; the
      ' whole list is scanned, not just the selection, so the resolve item's visibility depends on
      ' every row.
      If att.Items(i).SubItems.Count > CLM_SIZE Then
        If Not IsNothing(att.Items(i).SubItems(CLM_SIZE).Tag) Then
          If att.Items(i).SubItems(CLM_SIZE).Tag(0) = 18 Then hasSid = True
        End If
      End If
    Next

    ' Set before the selection-count branches, so it holds even when those branches return early.
    ctx_att_sidresolve.Visible = hasSid

    ' set the fill mode
    ctx_att_filled.Text = If(outFilled = True, "Show All Attributes", _
                                               "Only Attributes with Values")

    ' no or more than one items were selected
    If att.SelectedItems.Count = 0 Then

      ' With nothing selected, only export, add attribute (in write mode) and the fill toggle are
      ' offered.
      ctx_att_export.Visible = True
      ctx_att_sep2.Visible = lexv.G_readonlyLEX = False
      ctx_att_addattribute.Visible = lexv.G_readonlyLEX = False
      ctx_att_sep4.Visible = True
      ctx_att_filled.Visible = True
      Return

    ElseIf att.SelectedItems.Count > 1 Then

      ' With several rows selected, remove is shown in write mode without the per-row removable
      ' check used for a single selection; edit, jump and copy stay hidden.
      ctx_att_addcolm.Visible = True
      ctx_att_filterdisplay.Visible = True
      ctx_att_filterdisplay.Text = "Filter Display for this Attributes"
      ctx_att_sep1.Visible = True
      ctx_att_export.Visible = True
      ctx_att_sep2.Visible = lexv.G_readonlyLEX = False
      ctx_att_addattribute.Visible = lexv.G_readonlyLEX = False
      ctx_att_removeatt.Text = "Remove Attributes"
      ctx_att_removeatt.Visible = lexv.G_readonlyLEX = False
      ctx_att_empty_value.Visible = lexv.G_readonlyLEX = False
      ctx_att_sep4.Visible = True
      ctx_att_filled.Visible = True
      Return
    End If

    ' only one attribute is selected
    ctx_att_removeatt.Text = "Remove Attribute"

    ' multivalue is True whenever the MultiLine bit is clear, which also covers attributes with
    ' one value.
    multivalue = ((att.SelectedItems(0).Tag And AttTags.MultiLine) = 0)
    ' Values flagged Base64, NonPrintable or OpDirXml cannot be copied, and such rows also never
    ' get a jump or hex option.
    copyable = ((att.SelectedItems(0).Tag And (AttTags.Base64 Or AttTags.NonPrintable Or AttTags.OpDirXml)) = 0)
    addable = ((att.SelectedItems(0).Tag And AttTags.Base64) = 0)

    If att.SelectedItems.Count > 0 Then
      If multivalue Then
        ' check for the entries to be jumpable
        If copyable AndAlso containsDN(att.SelectedItems(0), Nothing, Nothing, gotSchema, schIdx, jumpDn) Then

          ' Jump appears only when containsDN finds a DN in the selected row.
          ctx_att_jump.Visible = True
        End If
      End If
    End If

    ctx_att_addcolm.Visible = True
    ctx_att_filter.Visible = True
    ctx_att_filterdisplay.Visible = True
    ctx_att_filterdisplay.Text = "Filter Display for this Attribute"
    ctx_att_sep1.Visible = True
    ctx_att_export.Visible = True
    ctx_att_sep2.Visible = Not (lexv.G_readonlyLEX)

    ' check the selecteditems for editability
    For i = 0 To att.SelectedItems.Count - 1 Step 1

      ' The same removable test as att_SelectedIndexChanged, applied here to the single selected
      ' row.
      If (att.SelectedItems(i).Tag And (AttTags.AddProperty Or AttTags.RemProperty)) = 0 Then
        anyValue = True
        Exit For
      End If
    Next

    ctx_att_addattribute.Visible = lexv.G_readonlyLEX = False

    ' add a value only for non-single non-RDN only in modify mode
    ctx_att_addmember.Visible = addable AndAlso (lexv.G_readonlyLEX = False) AndAlso ((att.SelectedItems(0).Tag And AttTags.OpDirXml) = 0) AndAlso Not (gotSchema AndAlso isSingle(schIdx, att.SelectedItems(0).Text))

    ' Emptying a value is offered in write mode for any row, but removing it only when the row is
    ' removable.
    ctx_att_removeatt.Visible = anyValue AndAlso (lexv.G_readonlyLEX = False)
    ctx_att_empty_value.Visible = lexv.G_readonlyLEX = False
    ctx_att_quick.Visible = lexv.G_readonlyLEX = False
    ctx_att_edit.Visible = lexv.G_readonlyLEX = False
    ctx_att_sep3.Visible = True
    ctx_att_cpy_name.Visible = True
    ctx_att_copy_value.Visible = copyable

    ' the hex/char option is only available if we have a hidden value
    If multivalue Then
      ' The hex/ASCII switch needs a single-row display, a copyable value and the Value bit; its
      ' label is chosen from the row's current Hex bit.
      If copyable AndAlso ((att.SelectedItems(0).Tag And AttTags.Value) <> 0) Then
        ctx_att_sep4.Visible = True
        ctx_att_hex.Visible = True

        If (att.SelectedItems(0).Tag And AttTags.Hex) <> 0 Then
          ctx_att_hex.Text = "Show Data as Hex Values"
        Else
          ctx_att_hex.Text = "Show Data as ASCII String"
        End If
      End If
    End If

    ' set the multiline options
    If (att.SelectedItems(0).Tag And AttTags.Multivalue) <> 0 Then
      ' The label reflects the current MultiLine bit, so choosing the item switches to the other
      ' display.
      ctx_att_sep4.Visible = True
      ctx_att_multi.Visible = True

      If (att.SelectedItems(0).Tag And AttTags.MultiLine) <> 0 Then
        ctx_att_multi.Text = "Show Multivalue as Array"
      Else
        ctx_att_multi.Text = "Show Multivalue as Single Line"
      End If
    End If

    ' The fill toggle is offered for a single selection only when schema columns are in use.
    If attUseSchema Then
      ctx_att_sep4.Visible = True
      ctx_att_filled.Visible = True
    End If
  End Sub

  Private Sub ctx_att_hex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_hex.Click

    ' The current Hex bit is passed so toggle_att_hex can switch to the other representation.
    If att.SelectedItems.Count = 1 Then toggle_att_hex(att.SelectedItems(0), ((att.SelectedItems(0).Tag And AttTags.Hex) <> 0), CLM_SIZE)
  End Sub

  Private Sub ctx_att_multi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_multi.Click

    ' Only rows with the Multivalue bit can switch; the current MultiLine state and the form's
    ' display options are passed so the rows can be rebuilt consistently.
    If att.SelectedItems.Count = 1 AndAlso ((att.SelectedItems(0).Tag And AttTags.Multivalue) <> 0) Then toggle_att_multi(att.SelectedItems(0), att.SelectedItems(0).Text, ((att.SelectedItems(0).Tag And AttTags.MultiLine) <> 0), outHex, attUseSchema, attSortColumn, True, outNovDNs, outFriendlyNames, Me, CLM_SIZE)
  End Sub


  ' ----------------------------------------------------------------------------------------------------------------------------------
  ' Attributes - InPlace Edit
  ' ----------------------------------------------------------------------------------------------------------------------------------

  Private Sub txt_edit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_edit.KeyDown

    ' Enter and Escape also raise a KeyPress with their own character; keySuppress makes
    ' txt_edit_KeyPress swallow that one keystroke after the editor closes.
    Select Case e.KeyCode
      Case Keys.Escape
        close_inplace_edit(Me, False)
        keySuppress = True

      Case Keys.Enter
        close_inplace_edit(Me, True)
        keySuppress = True
    End Select
  End Sub

  Private Sub txt_edit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_edit.KeyPress

    ' The flag is cleared after one use, so only the key that closed the editor is swallowed.
    If keySuppress Then
      e.Handled = True
      keySuppress = False
    End If

    ' In numeric mode only digits, control characters and one leading minus are accepted. With
    ' text "-5" and the caret at 0 with no selection, every key is rejected, so nothing can be
    ' typed in front of the minus.
    If inPlaceNumeric Then

      ' Do we already have a leading minus sign
      If CType(sender, TextBox).SelectionStart = 0 And CType(sender, TextBox).SelectionLength = 0 And Microsoft.VisualBasic.Left(CType(sender, TextBox).Text, 1) = "-" Then
        e.Handled = True
      ElseIf Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(8) Then
        ' A minus is accepted only at position 0: text "12" with the caret at 0 becomes "-12",
        ' while a minus at position 2 is rejected.
        If CType(sender, TextBox).SelectionStart <> 0 OrElse e.KeyChar <> "-" Then e.Handled = True
      End If
    End If
  End Sub

  Private Sub txt_edit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_edit.Leave

    ' Leaving the text box ends the edit with the same True flag as Enter.
    If inPlaceEdit Then close_inplace_edit(Me, True)
  End Sub


  ' ----------------------------------------------------------------------------------------------------------------------------------
  ' Address Bar
  ' ----------------------------------------------------------------------------------------------------------------------------------

  Private Sub cmb_adr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_adr.KeyDown

    ' Enter navigates to Tag, not Text, because TextChanged may show a shortened form while Tag
    ' keeps the full entry. KeyDown runs before the key changes the text, so Tag briefly gets the
    ' old text until cmb_adr_TextChanged updates it.
    Select Case e.KeyCode
      Case Keys.Enter
        show_object(CStr(Me.cmb_adr.Tag))
      Case Else
        adrChanged = True
        Me.cmb_adr.Tag = Me.cmb_adr.Text
    End Select
  End Sub

  Private Sub cmb_adr_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_adr.DropDownClosed

    If IsNothing(cmb_adr.SelectedItem) Then Exit Sub

    ' The picked entry is compared with the object currently shown: the old tree node's Tag in
    ' tree mode, otherwise lstOldDn.
    If attShowTrvItem Then
      If cmb_adr.SelectedItem = oldNode.Tag Then Exit Sub
    Else
      If cmb_adr.SelectedItem = lstOldDn Then Exit Sub
    End If
  End Sub

  Private Sub cmb_adr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_adr.TextChanged
    Dim value As String, enumValue As String
    Dim pos As Integer, pos2 As Integer, tmpValue As String

    ' Guards against re-entry, because this handler assigns cmb_adr.Text itself further down.
    If adrOthersChanging Then Exit Sub

    ' Text without "=" may be a bare RDN value that autocomplete offered (mru_add adds
    ' get_rdn_pure forms). If it matches, the full entries are searched for one whose first RDN
    ' value equals it.
    If InStr(cmb_adr.Text, "=") = 0 Then
      If cmb_adr.AutoCompleteCustomSource.Contains(cmb_adr.Text) Then

        For Each enumValue In cmb_adr.AutoCompleteCustomSource

          ' Escaped commas are masked so the first real comma ends the first RDN. For "cn=Doe\,
          ' John,ou=x": pos becomes 4, pos2 is 17, Mid gives "Doe~~c~~ John", and unmasking gives
          ' "Doe, John".
          tmpValue = Replace(enumValue, "\,", "~~c~~")
          pos = InStr(tmpValue, "=")

          If pos > 0 Then

            pos += 1
            pos2 = InStr(tmpValue, ",")
            If pos2 > 0 Then
              value = Mid(tmpValue, pos, pos2 - pos)
            Else
              ' With no comma, the entry has a single RDN and its whole remainder is the value.
              value = Mid(tmpValue, pos)
            End If
            value = Replace(value, "~~c~~", ",")

            If value = cmb_adr.Text Then

              adrChanged = False

              ' Puts the escaped commas back before the entry is displayed.
              tmpValue = Replace(tmpValue, "~~c~~", "\,")

              ' With outNovDNs the display uses get_novdn, while Tag below keeps the unconverted
              ' entry that navigation uses.
              tmpValue = IIf(outNovDNs, get_novdn(tmpValue), tmpValue)

              ' The flag makes the TextChanged raised by this assignment return at once.
              adrOthersChanging = True
              cmb_adr.Text = tmpValue
              cmb_adr.Tag = enumValue
              adrChanged = False
              adrOthersChanging = False

              Return
            End If
          End If
        Next enumValue
      Else
        ' With no matching entry, the typed text itself becomes the target.
        cmb_adr.Tag = cmb_adr.Text
      End If
    Else
      cmb_adr.Tag = cmb_adr.Text
    End If
  End Sub

  Private Sub btn_goto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_goto.Click

    If attShowTrvItem Then
      ' Navigation is skipped when the target equals the object already shown, either the tree
      ' node's Tag or lstOldDn.
      If CStr(cmb_adr.Tag) = oldNode.Tag Then Exit Sub
    Else
      If CStr(cmb_adr.Tag) = lstOldDn Then Exit Sub
    End If
    show_object(CStr(cmb_adr.Tag))
  End Sub

  Private Sub btn_goto_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_goto.MouseEnter

    btn_goto.Image = My.Resources.Cmd_Goto_Bold
  End Sub

  Private Sub btn_goto_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_goto.MouseLeave

    btn_goto.Image = My.Resources.Cmd_Goto_Dark
  End Sub

  Private Sub btn_back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_back.Click

    ' Positions in moveList start at 1, so reaching 1 swaps the back button for its disabled twin;
    ' after stepping back, forward is always available.
    moveIdx -= 1

    mnu_adr.SuspendLayout()
    If moveIdx = 1 Then

      btn_back.Visible = False
      btn_back_disabled.Visible = True
    End If

    btn_fwd.Visible = True
    btn_fwd_disabled.Visible = False
    mnu_adr.ResumeLayout()

    show_object(CStr(moveList(moveIdx)))
  End Sub

  Private Sub btn_back_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_back.MouseEnter

    btn_back.Image = My.Resources.Cmd_BackDark
  End Sub

  Private Sub btn_back_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_back.MouseLeave

    btn_back.Image = My.Resources.Cmd_BackBold
  End Sub

  Private Sub btn_fwd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fwd.Click

    moveIdx += 1

    mnu_adr.SuspendLayout()
    ' Reaching moveMax means there is nothing newer, so forward is swapped for its disabled twin.
    If moveIdx = moveMax Then

      btn_fwd.Visible = False
      btn_fwd_disabled.Visible = True
    End If

    btn_back.Visible = True
    btn_back_disabled.Visible = False
    mnu_adr.ResumeLayout()

    show_object(CStr(moveList(moveIdx)))
  End Sub

  Private Sub btn_fwd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fwd.MouseEnter

    btn_fwd.Image = My.Resources.Cmd_FwdDark
  End Sub

  Private Sub btn_fwd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fwd.MouseLeave

    btn_fwd.Image = My.Resources.Cmd_FwdBold
  End Sub

  Public Sub mru_add(ByVal objDn As String)
    Dim mruEntry As String

    ' Duplicate DNs are ignored; entries are keyed by the current time.
    If Not mruList.ContainsValue(objDn) Then
      mruList.Add(Now, objDn)

      If mruList.Count > lexv.G_mruListMax Then

        ' When the list grows past G_mruListMax, the entry at index 0 is removed and the combo
        ' items and autocomplete source are rebuilt, since the removed DN's two autocomplete
        ' strings must go as well.
        mruList.RemoveAt(0)

        cmb_adr.Items.Clear()
        cmb_adr.AutoCompleteCustomSource.Clear()
        For Each mruEntry In mruList.Values

          cmb_adr.Items.Add(mruEntry)
          cmb_adr.AutoCompleteCustomSource.Add(mruEntry)
          ' Each DN contributes both its full form and its get_rdn_pure form; the latter is what
          ' cmb_adr_TextChanged resolves back to a full entry.
          cmb_adr.AutoCompleteCustomSource.Add(get_rdn_pure(mruEntry))
        Next
      Else


        cmb_adr.Items.Add(objDn)
        cmb_adr.AutoCompleteCustomSource.Add(objDn)
        cmb_adr.AutoCompleteCustomSource.Add(get_rdn_pure(objDn))
      End If
    End If
  End Sub

  Public Sub move_add(ByVal objDn As String)
    Dim i As Integer

    ' Nothing is recorded in search result mode, or when the DN equals the entry at the current
    ' position.
    If searchResultMode Then Exit Sub
    If objDn = moveList(moveIdx) Then Exit Sub

    ' Navigating after going back discards the forward entries. With moveIdx 2 and moveMax 4, keys
    ' 4 and 3 are removed and the new DN is stored at 3, which becomes both moveIdx and moveMax.
    If moveIdx < moveMax Then
      For i = moveMax To moveIdx + 1 Step -1
        moveList.Remove(i)
      Next i
    End If

    moveIdx += 1
    moveMax = moveIdx

    moveList.Add(moveMax, objDn)

    mnu_adr.SuspendLayout()
    ' Back appears only once there is more than one entry; forward is always disabled after a new
    ' entry.
    If moveIdx > 1 Then

      btn_back.Visible = True
      btn_back_disabled.Visible = False
    End If

    btn_fwd.Visible = False
    btn_fwd_disabled.Visible = True
    mnu_adr.ResumeLayout()

  End Sub

  ' ----------------------------------------------------------------------------------------------------------------------------------
  ' Status Bar
  ' ----------------------------------------------------------------------------------------------------------------------------------

  Private Sub btn_abort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_abort.Click

    ' Marks the cache-filling worker as canceled and pauses with delay100(10) before the status UI
    ' is reset.
    If Not IsNothing(th_fill_cache) Then
      th_fill_cache.canceled = True
      delay100(10)
    End If

    btn_abort.Visible = False
    lbl_status1.Text = ""
    pgb_status1.Visible = False
    btn_abort.Visible = False
    Me.Update()

    ' Focus returns to whichever pane currently drives the attribute display.
    If attShowTrvItem Then
      trv.Focus()
    Else
      lst.Focus()
    End If
  End Sub

  Private Sub pic_ssl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_ssl.DoubleClick

    If Not IsNothing(ldapCert) Then
      ' A Tag of "SSL" shows the certificate with display_Cert; otherwise the certificate dialog
      ' is opened modally for the connected server.
      If pic_ssl.Tag = "SSL" Then
        display_Cert(ldapCert, Me)
      Else
        Dim SSLcert As New dlg_msgbox_cert(Me, ldapCert, ldapConInfo.ldapServer, False, True)
        SSLcert.ShowDialog()
      End If
    End If
  End Sub

  Private Sub lbl_ro_status_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_ro_status.DoubleClick
    Dim dlg As dlg_options

    ' The options dialog opens on the general tab only when cliRO is not set.
    If Not cliRO Then
      dlg = New dlg_options(Me)
      dlg.tbc.SelectedIndex = CInt(lexc.C_optionsTab_general)
      dlg.Visible = True
    End If
  End Sub

  Private Sub mnu_top_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_top.MenuActivate

    If inPlaceEdit Then close_inplace_edit(Me, True)
  End Sub

  Private Sub mnu_con_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_con.DropDownOpening

    ' cliForce disables new and connect here, and both click handlers check it again before
    ' acting.
    mnu_con_new.Enabled = Not (cliForce)
    mnu_con_connect.Enabled = Not (cliForce)

    mnu_con_save.Enabled = Not (disconnected)
    mnu_con_disconnect.Enabled = Not (disconnected)
    mnu_con_info.Enabled = Not (disconnected)
    ' Attributes needs a connection and either a focused tree with a selected node or a focused
    ' list with one selected row, or several rows when not read-only.
    mnu_con_attributes.Enabled = Not (disconnected) AndAlso ((trv.Focused AndAlso Not (IsNothing(trv.SelectedNode))) OrElse (lst.Focused AndAlso (lst.SelectedIndices.Count = 1 OrElse (lst.SelectedIndices.Count > 0 AndAlso Not (lexv.G_readonlyLEX)))))
    mnu_con_rootdse.Enabled = Not (disconnected)
    mnu_con_schema.Enabled = Not (disconnected)
  End Sub

  Private Sub mnu_con_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_connect.Click

    If Not cliForce Then ' administrative LEX lockdown?
      ' The first profile and first object are cleared before connect() runs on this form.
      firstProf = ""
      ldapFirstObj = ""
      connect()
    Else
      Dim nonconnect As New dlg_msgbox("LEX Connections", "New connections are administratively forbidden", "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, False, True, Me, 325, 110, 60)
      nonconnect.ShowDialog()
    End If
  End Sub

  Private Sub mnu_con_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_con_new.Click

    If Not cliForce Then ' administrative LEX lockdown?
      ' A separate lex form is created under nextParent and marked disconnected before its own
      ' connect() is called.
      Dim lx As New lex(nextParent, False, False, Nothing, Nothing)
      lx.disconnected = True
      lx.connect()
    Else
      Dim nonconnect As New dlg_msgbox("LEX Connections", "New connections are administratively forbidden", "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, False, True, Me, 325, 110, 60)
      nonconnect.ShowDialog()
    End If
  End Sub

#End Region

End Class
