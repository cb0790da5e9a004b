' Manages the attribute list and toolbar of the attribute dialog. update_attributes keeps the
' in-memory attributes map (a String() or Byte()() per name) in step with value edits, and
' upgrade_rdn keeps the RDN text box in step with its naming attribute. Key, mouse and toolbar
' events are routed to shared helpers such as edit_attribute, insert_empty_member_line,
' remove_lines and the toggle_att_* routines, passing the dialog's view flags (outHex, outMulti,
' outFriendlyNames, outNovDNs, outFilled). Row Tag bit flags decide which rows can be removed,
' grouped or re-sorted. Option Compare Text makes plain string comparisons here case-insensitive,
' so "CN" equals "cn".
Option Compare Text
Imports System.Windows.Forms
Imports System.DirectoryServices.Protocols


Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form


    ' life cycle variables - are treated as global var with scope limited to this dlg

    Public Sub update_attributes(ByVal attrName As String, ByVal oldValue As Object, ByVal newValue As Object)
        ' Replaces, removes or appends one value. A non-empty newValue replaces the first element
        ' equal to oldValue. An empty newValue drops every element equal to oldValue. With no
        ' match, a non-empty newValue is appended. For example, with mail = {"a","b"}: ("a" to
        ' "c") gives {"c","b"}, ("a" to "") gives {"b"}, and ("x" to "d") gives {"a","b","d"}.
        Dim arrBin()() As Byte, arrStr() As String
        Dim valueFound As Boolean = False
        ' A name not yet in the map is only created when newValue is non-empty; an empty newValue
        ' for an unknown name changes nothing.
        If attributes.ContainsKey(attrName) Then
            For t As Integer = 0 To UBound(attributes.Item(attrName))
                If Not mod_helper.values_different(attributes.Item(attrName)(t), oldValue) Then 'Unicode allways returns same !!!!!!!!!!!
                    ' newValue is an Object, so Length is late-bound and works for both a String
                    ' and a Byte().
                    If newValue.Length > 0 Then
                        attributes.Item(attrName)(t) = newValue
                        Exit Sub
                    Else
                        ' The array is rebuilt in its own element type, String() or Byte()(), so
                        ' later type checks on the entry keep working; an entry left with no
                        ' values is removed from the map altogether.
                        If TypeOf attributes.Item(attrName) Is String() = True Then
                            ReDim arrStr(-1)
                            For u As Integer = 0 To UBound(attributes.Item(attrName))
                                If mod_helper.values_different(attributes.Item(attrName)(u), oldValue) Then
                                    ReDim Preserve arrStr(UBound(arrStr) + 1)
                                    arrStr(UBound(arrStr)) = attributes.Item(attrName)(u)
                                End If
                            Next u
                            If arrStr.Length > 0 Then
                                attributes.Item(attrName) = arrStr
                            Else
                                attributes.Remove(attrName)
                            End If
                        Else
                            ReDim arrBin(-1)
                            For u As Integer = 0 To UBound(attributes.Item(attrName))
                                If mod_helper.values_different(attributes.Item(attrName)(u), oldValue) Then
                                    ReDim Preserve arrBin(UBound(arrBin) + 1)
                                    arrBin(UBound(arrBin)) = attributes.Item(attrName)(u)
                                End If
                            Next u
                            If arrBin.Length > 0 Then
                                attributes.Item(attrName) = arrBin
                            Else
                                attributes.Remove(attrName)
                            End If
                        End If
                    End If
                    ' After a removal the loop must stop, because the array being indexed has been
                    ' replaced or removed.
                    Exit For
                End If
            Next t
            ' Reached with a non-empty newValue only when no element matched, because a match with
            ' a non-empty newValue leaves the sub through Exit Sub above.
            If newValue.Length > 0 Then
                If TypeOf attributes.Item(attrName) Is String() = True Then
                    arrStr = attributes.Item(attrName)
                    ReDim Preserve arrStr(UBound(arrStr) + 1)
                    arrStr(UBound(arrStr)) = newValue
                    attributes.Item(attrName) = arrStr
                Else
                    arrBin = attributes.Item(attrName)
                    ReDim Preserve arrBin(UBound(arrBin) + 1)
                    arrBin(UBound(arrBin)) = newValue
                    attributes.Item(attrName) = arrBin
                End If
            End If
        Else
            If newValue.Length > 0 Then
                ' The array type for a new name follows the runtime type of newValue: a String
                ' starts a String(), anything else a Byte()().
                If TypeOf newValue Is String Then
                    attributes.Add(attrName, New String() {newValue})
                Else
                    attributes.Add(attrName, New Byte()() {newValue})
                End If
            End If
        End If
    End Sub
    Public Sub upgrade_rdn(ByVal label As String, ByVal value As String)
        Dim compareLabel As String
        Dim compareValue As String
        ' Escaped "\=" is swapped for a placeholder before splitting, so only unescaped "="
        ' separates label from value; the placeholder is swapped back afterwards.
        Dim rdnNoEsc() As String = Split(Replace(txt_rdn.Text, "\=", "~~e~~"), "=", , CompareMethod.Text)
        ' An RDN with zero or several unescaped "=" is left untouched.
        If rdnNoEsc.Length = 2 Then
            compareLabel = Replace(rdnNoEsc(0), "~~e~~", "\=")
            compareValue = Replace(rdnNoEsc(1), "~~e~~", "\=")
            ' Case-insensitive under Option Compare Text; for example, "cn=John" with label "CN"
            ' and value "Jane" becomes "CN=Jane", with the value passed through escape_rdn.
            If compareLabel = label Then
                ' The flag is raised only for this assignment, so code that checks
                ' othersAreChanging can tell that the text change came from here.
                othersAreChanging = True
                txt_rdn.Text = label & "=" & mod_ldap.escape_rdn(value)
                othersAreChanging = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Keyboard shortcuts for the list. Each one calls the same handler or helper as the matching
    ''' button or menu item, passing Nothing for sender and event args.
    ''' </summary>
    Private Sub att_Key(ByVal sender As Object, ByVal e As KeyEventArgs) Handles att.KeyDown
        Dim value As String = ""
        Select Case e.KeyCode
            Case Keys.C
                ' ModifierKeys must equal Keys.Control exactly, so Ctrl+Shift+C does not copy.
                If Control.ModifierKeys = Keys.Control AndAlso att.SelectedItems.Count = 1 Then
                    Call ctx_att_copy_value_Click(Nothing, Nothing)
                End If
            Case Keys.D ' ctrl + d
                If Control.ModifierKeys = Keys.Control AndAlso att.SelectedItems.Count = 1 Then
                    Call ctx_att_cpy_name_Click(Nothing, Nothing)
                End If
            Case Keys.V
                If Control.ModifierKeys = Keys.Control AndAlso att.SelectedItems.Count = 1 Then
                    pasteAttribute()
                End If
            ' F2 and Enter both open edit_attribute; they differ only in the fifth argument, True
            ' for F2 and False for Enter and double-click.
            Case Keys.F2 ' edit 
                If att.SelectedItems.Count = 1 Then
                    edit_attribute(parentLex, Nothing, Me, att.SelectedItems(0), True, Me.outFriendlyNames, outNovDNs, CLM_SIZE)
                End If
            Case Keys.Space ' mulit
                Call ctx_att_multi_Click(Nothing, Nothing)
            Case Keys.Enter ' edit
                If att.SelectedItems.Count = 1 Then
                    edit_attribute(parentLex, Nothing, Me, att.SelectedItems(0), False, Me.outFriendlyNames, outNovDNs, CLM_SIZE)
                End If
            Case Keys.Insert ' add attribute
                Call btn_add_attribute_Click(Nothing, Nothing)
            Case Keys.Oemplus, Keys.Add ' add mv
                ' "+" adds a value only when Ctrl is not held and the attribute is not
                ' single-valued; with no schema loaded, every attribute counts as multi-valued.
                If att.SelectedItems.Count = 1 AndAlso _
                    Control.ModifierKeys <> Keys.Control AndAlso _
                    (Not gotSchema OrElse Not mod_helper_types.isSingle(parentLex.schIdx, att.SelectedItems(0).Text)) Then
                    ' Set so that att_KeyPress swallows the character that follows this KeyDown.
                    keySuppress = True
                    Call btn_addmember_Click(Nothing, Nothing)
                End If
            Case Keys.Delete ' remove att 
                If att.SelectedItems.Count > 0 Then
                    keySuppress = True
                    Call btn_att_remove_Click(Nothing, Nothing)
                End If
            Case Keys.OemMinus, Keys.Subtract ' remove mv
                ' "-" needs bit 8 set with bits 16 and 32 clear; the group header rows built in
                ' att_ColumnClick carry tag 40, which includes bit 32, so they are rejected.
                If att.SelectedItems.Count = 1 AndAlso (att.SelectedItems(0).Tag And 8) <> 0 AndAlso (att.SelectedItems(0).Tag And 48) = 0 Then
                    keySuppress = True
                    Call btn_att_remove_Click(Nothing, Nothing)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Handles both the list and the form. It swallows exactly one KeyPress after a KeyDown
    ''' shortcut sets keySuppress, then clears the flag.
    ''' </summary>
    Private Sub att_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles att.KeyPress, Me.KeyPress
        If keySuppress = True Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    ''' <summary>
    ''' Same action as Enter: edit_attribute with False as its fifth argument.
    ''' </summary>
    Private Sub att_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles att.MouseDoubleClick
        If att.SelectedItems.Count = 1 Then
            edit_attribute(parentLex, Nothing, Me, att.SelectedItems(0), False, Me.outFriendlyNames, outNovDNs, CLM_SIZE)
        End If
    End Sub

    ''' <summary>
    ''' Enables the toolbar buttons to match the current selection.
    ''' </summary>
    Sub att_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles att.SelectedIndexChanged
        Dim hasCalculated As Boolean = False
        For t As Integer = 0 To att.SelectedItems.Count - 1
            ' 1280 is bits 256 and 1024; the remove button is allowed once any selected row has
            ' both bits clear.
            If (att.SelectedItems(t).Tag And 1280) = 0 Then
                hasCalculated = True
                Exit For
            End If
        Next t
        If att.SelectedItems.Count = 1 Then
            ' Adding a value needs exactly one selected row whose attribute the schema does not
            ' mark single-valued; with several rows selected it is always disabled.
            btn_add_member.Enabled = Not (gotSchema AndAlso isSingle(parentLex.schIdx, att.SelectedItems(0).Text))
            btn_att_remove.Enabled = hasCalculated
        Else
            btn_add_member.Enabled = False
            btn_att_remove.Enabled = (att.SelectedItems.Count > 0 AndAlso hasCalculated)

        End If
    End Sub

    ''' <summary>
    ''' Closes any in-place editor first, since its position depends on the column widths.
    ''' </summary>
    Private Sub att_ColumnWidthChanging(ByVal sender As Object, ByVal e As ColumnWidthChangingEventArgs) Handles att.ColumnWidthChanging
        If inPlaceEdit Then Call close_inplace_edit(Me, True)
        ' Widths are remembered globally only outside multi-edit mode, in one of two arrays
        ' depending on whether schema columns are shown; the size and op columns are never stored.
        If multiEdit = False Then
            For t As Integer = 0 To att.Columns.Count - 1
                If t <> column_size.Index AndAlso t <> column_op_idx.Index Then
                    If attUseSchema = True Then
                        G_attWindowColumnsSchema(t) = att.Columns(t).Width
                    Else
                        G_attWindowColumnsPure(t) = att.Columns(t).Width
                    End If
                End If
            Next t
        End If
    End Sub
    ''' <summary>
    ''' Re-sorts the list and rebuilds it with the mandatory attributes first and the others after.
    ''' </summary>
    Private Sub att_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles att.ColumnClick
        Dim newAtt As ListViewItem = Nothing, storeBase As String = ""
        Dim sortOpt As New ArrayList, sortMand As New ArrayList

        Cursor = Cursors.WaitCursor
        ' Clicking the current sort column reverses the direction; a new column always starts
        ' ascending.
        If e.Column = attSortColumn Then
            attSortAsc = Not attSortAsc
        Else
            attSortColumn = e.Column
            attSortAsc = True
        End If
        att.BeginUpdate()
        For t As Integer = 0 To att.Items.Count - 1
            ' Rows with bit 32 or 512 (544) are not carried over; this drops the old group headers
            ' (tag 40), which are rebuilt below.
            If (att.Items(t).Tag And 544) = 0 Then
                ' Mandatory means schema columns are shown, column 5 holds "x", column 6 is empty,
                ' and the name is not in list 10 of the current schema entry.
                If attUseSchema = True AndAlso att.Items(t).SubItems(5).Text = "x" AndAlso att.Items(t).SubItems(6).Text = "" AndAlso _
                    Not G_schema(parentLex.schIdx)(10).Contains(att.Items(t).Text) Then
                    sortMand.Add(New AttSortWrapper(att.Items(t)))
                Else
                    sortOpt.Add(New AttSortWrapper(att.Items(t)))
                End If
            End If
        Next t
        ' Each group is sorted on its own, so a mandatory row always stays above every optional
        ' row.
        sortMand.Sort(0, sortMand.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))
        sortOpt.Sort(0, sortOpt.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))

        att.Items.Clear()
        For t As Integer = 0 To sortMand.Count - 1
            ' Group headers exist only when sorting by name, because only then do the values of
            ' one attribute sit next to each other.
            If attSortColumn = 0 Then
                If (CType(sortMand.Item(t), AttSortWrapper).sortItem.Tag And 8) <> 0 And (CType(sortMand.Item(t), AttSortWrapper).sortItem.Tag And 16) = 0 Then
                    ' only create have subgroup outline when single points to it
                    If storeBase <> CType(sortMand.Item(t), AttSortWrapper).sortItem.Text AndAlso attSortColumn = 0 Then
                        ' A bold header row is inserted before the first value of each
                        ' multi-valued attribute (bit 8 set, bit 16 clear), and its values are
                        ' indented one level beneath it.
                        newAtt = New ListViewItem(CType(sortMand.Item(t), AttSortWrapper).sortItem.Text, CType(sortMand.Item(t), AttSortWrapper).sortItem.ImageIndex)
                        ' Three blank subitems, plus four more when schema columns are shown.
                        newAtt.SubItems.AddRange(New String() {"", "", ""})
                        If attUseSchema Then newAtt.SubItems.AddRange(New String() {"", "", "", ""})
                        ' Tag 40 sets bits 8 and 32: bit 32 keeps the header out of the next
                        ' re-sort and blocks "-" on it.
                        newAtt.Tag = 40
                        newAtt.Font = C_font_system_bold
                        att.Items.Add(newAtt)
                    End If
                    CType(sortMand.Item(t), AttSortWrapper).sortItem.IndentCount = 1
                End If
                ' storeBase holds the previous row's name, so consecutive values of one attribute
                ' share a single header.
                storeBase = CType(sortMand.Item(t), AttSortWrapper).sortItem.Text
            Else
                CType(sortMand.Item(t), AttSortWrapper).sortItem.IndentCount = 0
            End If
            att.Items.Add(CType(sortMand.Item(t), AttSortWrapper).sortItem)
        Next t
        ' storeBase is not reset here, so an optional row with the same name as the last mandatory
        ' row gets no second header.
        For t As Integer = 0 To sortOpt.Count - 1
            If attSortColumn = 0 Then
                If (CType(sortOpt.Item(t), AttSortWrapper).sortItem.Tag And 8) <> 0 And (CType(sortOpt.Item(t), AttSortWrapper).sortItem.Tag And 16) = 0 Then
                    ' only create have subgroup outline when single points to it
                    If storeBase <> CType(sortOpt.Item(t), AttSortWrapper).sortItem.Text AndAlso attSortColumn = 0 Then
                        newAtt = New ListViewItem(CType(sortOpt.Item(t), AttSortWrapper).sortItem.Text, CType(sortOpt.Item(t), AttSortWrapper).sortItem.ImageIndex)
                        newAtt.SubItems.AddRange(New String() {"", "", ""})
                        If attUseSchema Then newAtt.SubItems.AddRange(New String() {"", "", "", ""})
                        newAtt.Tag = 40
                        newAtt.Font = C_font_system_bold
                        att.Items.Add(newAtt)
                    End If
                    CType(sortOpt.Item(t), AttSortWrapper).sortItem.IndentCount = 1
                End If
                storeBase = CType(sortOpt.Item(t), AttSortWrapper).sortItem.Text
            Else
                CType(sortOpt.Item(t), AttSortWrapper).sortItem.IndentCount = 0
            End If
            att.Items.Add(CType(sortOpt.Item(t), AttSortWrapper).sortItem)
        Next t
        att.EndUpdate()
        Me.Update()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Any toolbar click closes an open in-place editor before the clicked button's own handler
    ''' acts.
    ''' </summary>
    Private Sub tool_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tool.ItemClicked
        If inPlaceEdit Then Call close_inplace_edit(Me, True)
    End Sub

    Private Sub btn_addmember_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_add_member.Click, btn_add_member.Click
        ' When addObjectClass is set, adding a value to objectClass is refused with a beep.
        If addObjectClass AndAlso
         att.SelectedItems.Count = 1 AndAlso att.SelectedItems(0).Text = "objectClass" Then
            Beep()
        Else
            att.BeginUpdate()
            Call insert_empty_member_line(parentLex, Nothing, Me, att, attUseSchema, outHex, outFriendlyNames, outNovDNs, CLM_SIZE, attSortColumn, False)
            att.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' remove_lines does the work; BeginUpdate and EndUpdate keep the list from repainting while
    ''' rows are removed.
    ''' </summary>
    Private Sub btn_att_remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_remove.Click, btn_att_remove.Click
        att.BeginUpdate()
        Call remove_lines(parentLex, Nothing, Me, Nothing, Nothing, Nothing, Me.objClass, gotSchema, attUseSchema, Me.outFilled, CLM_SIZE, Me)
        att.EndUpdate()
    End Sub

    ''' <summary>
    ''' In multi-edit mode the edit box gets the marker "multi" and no class; otherwise it gets the
    ''' full DN built from the RDN text box and ouDN, plus the selected class.
    ''' </summary>
    Private Sub btn_add_attribute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add_attribute.Click
        Dim dlg As dlg_editbox
        If multiEdit Then
            dlg = New dlg_editbox(Me.parentLex, Nothing, Me, "multi", Nothing, "", CLM_SIZE, False, True, True)
        Else
            dlg = New dlg_editbox(Me.parentLex, Nothing, Me, Me.txt_rdn.Text & "," & ouDN, Nothing, Me.cmb_class.Text, CLM_SIZE, False, True, True)
        End If
        ' Shown modeless, so this handler returns at once.
        dlg.Visible = True
    End Sub

    ''' <summary>
    ''' Toggles whether only filled attributes are shown. The selected attribute name is kept in
    ''' focusAtt first, then the objectClass timer handler is called directly to rebuild the list
    ''' now.
    ''' </summary>
    Private Sub btn_filled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filled.Click, ctx_att_filled.Click
        outFilled = Not outFilled
        btn_filled.Checked = outFilled
        If att.SelectedItems.Count = 1 Then focusAtt = att.SelectedItems(0).Text
        Call timer_objectclass_Tick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' One handler serves both buttons: sender picks the flag to flip, and both check marks are
    ''' then resynced.
    ''' </summary>
    Private Sub mnu_view_friendly_novdns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_novdns.Click, btn_friendly.Click
        If sender.Equals(btn_friendly) Then
            outFriendlyNames = Not outFriendlyNames
        Else
            outNovDNs = Not outNovDNs
        End If
        btn_friendly.Checked = outFriendlyNames
        btn_novdns.Checked = outNovDNs
        att.BeginUpdate()
        For Each tmp As ListViewItem In att.Items
            Call toggle_att_dns(tmp, outNovDNs, outFriendlyNames, CLM_SIZE)
        Next tmp
        att.EndUpdate()
        If multiEdit Then
            Dim longestString As Integer
            lst_multi.BeginUpdate()
            For Each tmp As ListViewItem In lst_multi.Items
                ' In multi-edit each row's Tag holds the full DN; friendly names take precedence,
                ' then the novdn form, otherwise the DN itself.
                If outFriendlyNames Then
                    tmp.Text = get_rdn_pure(tmp.Tag)
                Else
                    tmp.Text = IIf(outNovDNs, get_novdn(tmp.Tag), tmp.Tag)
                End If
            Next tmp
            longestString = 0
            ' Each text is measured by putting it in the hidden lbl_dummy and reading
            ' PreferredWidth; the DN column becomes the widest plus 20 pixels.
            For t As Integer = 0 To multiItems.Length - 1
                lbl_dummy.Text = multiItems(t).Text
                If lbl_dummy.PreferredWidth > longestString Then longestString = lbl_dummy.PreferredWidth
            Next t
            clm_dn.Width = longestString + 20
            lst_multi.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Switches hex display on or off and reapplies it to every row.
    ''' </summary>
    Private Sub btn_hex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_hex.Click
        outHex = Not outHex
        btn_hex.Checked = outHex
        att.BeginUpdate()
        For Each tmp As ListViewItem In att.Items
            Call toggle_att_hex(tmp, outHex, CLM_SIZE)
        Next tmp
        att.EndUpdate()
    End Sub

    ''' <summary>
    ''' Switches multi-value display and reapplies it until a whole pass reports no change.
    ''' </summary>
    Private Sub btn_multi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_multi.Click
        outMulti = Not outMulti
        btn_multi.Checked = outMulti
        att.BeginUpdate()
        Dim collExceeded As Boolean = False
        Dim itemsChanged As Boolean
        While Not collExceeded
            itemsChanged = False
            For Each tmp As ListViewItem In att.Items
                If toggle_att_multi(tmp, tmp.Text, outMulti, outHex, attUseSchema, attSortColumn, False, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE) Then
                    itemsChanged = True
                    ' After a row reports a change the scan starts again from the top, because
                    ' toggle_att_multi may have changed att.Items while it was being enumerated.
                    Exit For
                End If
            Next tmp
            collExceeded = Not itemsChanged ' exit when no items changed - could be faulty because on 2nd iteraton all items that changed thought it again
        End While
        att.EndUpdate()
    End Sub
End Class
