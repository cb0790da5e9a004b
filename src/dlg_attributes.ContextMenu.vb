' Builds and runs the right-click menu of the attribute list `att`. On opening, it reads each
' selected row's `Tag` bit flags and the form's mode fields (`multiEdit`, `addObjectClass`,
' `gotSchema`, `attUseSchema`, `outFilled`) to choose which entries are visible and what they say.
' The click handlers then act on the selection: edits go through `mod_edit.edit_attribute`, erase
' and empty-value marking call `mod_edit.remove_lines` and then restyle the matching rows, and
' copying fills the shared `G_clipboard` arrays as well as the system clipboard. Hex and
' multivalue display toggles are delegated to `mod_helper_types`.
Option Compare Text

Imports System.DirectoryServices.Protocols
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing.Printing

Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every entry is hidden first, so each opening starts from the same state. The selection count
    ''' then decides which entries are turned back on.
    ''' </summary>
    Private Sub ctx_att_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_att.Opening
        Dim modifiableAttribute As Boolean
        Dim modifiableObjectClass As Boolean

        modifiableAttribute = False
        modifiableObjectClass = False

        ctx_att_quick.Visible = False
        ctx_att_edit.Visible = False
        ctx_att_sep1.Visible = False
        ctx_add_attribute.Visible = False
        ctx_add_member.Visible = False
        ctx_remove.Visible = False
        ctx_erase_member.Visible = False
        ctx_erase_multi.Visible = False
        ctx_empty_value.Visible = False

        ctx_att_sep2.Visible = False
        ctx_att_cpy_name.Visible = False
        ctx_att_copy_value.Visible = False

        ctx_att_sep3.Visible = False
        ctx_att_hex.Visible = False
        ctx_att_multi.Visible = False
        ctx_att_filled.Visible = False

        ' The filter entry's label names the state it will switch to, based on the current
        ' `outFilled`.
        If outFilled Then
            ctx_att_filled.Text = "Show all attributes"
        Else
            ctx_att_filled.Text = "Only attributes with values"
        End If

        ' This is true if at least one selected row has neither &H100 nor &H400 set. For example,
        ' tags &H100 and &H0 give true because of the second row.
        For idx As Integer = 0 To att.SelectedItems.Count - 1
            If (att.SelectedItems(idx).Tag And &H500) = 0 Then
                modifiableAttribute = True
                Exit For
            End If
        Next

        ' This is the same at-least-one test for bit &H800. Rows marked by `ctx_erase_multi_Click`
        ' carry exactly this bit.
        For idx As Integer = 0 To att.SelectedItems.Count - 1
            If (att.SelectedItems(idx).Tag And &H800) = 0 Then
                modifiableObjectClass = True
                Exit For
            End If
        Next

        ' With nothing selected, only "add attribute" and the filter toggle are offered.
        If att.SelectedItems.Count = 0 Then
            ctx_add_attribute.Visible = True
            ctx_att_sep3.Visible = True
            ctx_att_filled.Visible = True
            Exit Sub
        ElseIf att.SelectedItems.Count > 1 Then
            ' With several rows selected, the single-row entries (edit, quick edit, copy, hex,
            ' multivalue) stay hidden.
            ctx_add_attribute.Visible = True
            ctx_remove.Text = "Remove attributes"
            ctx_remove.Visible = modifiableAttribute
            ctx_erase_multi.Text = "Erase attributes on all objs"
            ' This is shown only when `multiEdit` is on and at least one selected row lacks bit
            ' &H800.
            ctx_erase_multi.Visible = Not (multiEdit = False OrElse modifiableObjectClass = False)
            ' Setting an empty value is offered only outside multi-edit and add-objectclass modes.
            ctx_empty_value.Visible = Not (multiEdit OrElse addObjectClass)
            ctx_att_sep3.Visible = True
            ctx_att_filled.Visible = True
            Exit Sub
        End If
        ' From here on, exactly one row is selected.
        ctx_add_attribute.Visible = True
        ctx_att_sep1.Visible = True
        ctx_remove.Text = "Remove attribute"
        ctx_remove.Visible = modifiableAttribute
        ctx_erase_multi.Text = "Erase attribute on all objs"
        ctx_erase_multi.Visible = Not (multiEdit = False OrElse modifiableObjectClass = False)

        ' This needs `multiEdit`, none of bits 8, 16 and 32 (&H38), and a schema check that passes
        ' if there is no schema, if the name is absent from schema table 6, or if that entry's
        ' element 1 is false. `OrElse` short-circuits, so the table is never indexed when
        ' `gotSchema` is false or the key is missing.
        ctx_erase_member.Visible = multiEdit AndAlso (att.SelectedItems(0).Tag And &H38) = 0 AndAlso (Not gotSchema OrElse Not lexv.G_schema(parentLex.schIdx)(6).ContainsKey(att.SelectedItems(0).Text) OrElse Not lexv.G_schema(parentLex.schIdx)(6)(att.SelectedItems(0).Text)(1))
        ctx_empty_value.Visible = Not (multiEdit OrElse addObjectClass)

        Dim modifiableAttributeValue As Boolean = (att.SelectedItems(0).Tag And &H10) = 0
        ' This is true only when none of &H40, &H80, &H100 and &H200 (&H3C0) is set on the row.
        Dim attributeMultiValued As Boolean = (att.SelectedItems(0).Tag And &H3C0) = 0

        ctx_add_attribute.Visible = True
        ctx_att_sep1.Visible = True
        ' "Add member" uses the same schema condition as "erase member" above.
        ctx_add_member.Visible = attributeMultiValued AndAlso (Not gotSchema OrElse Not lexv.G_schema(parentLex.schIdx)(6).ContainsKey(att.SelectedItems(0).Text) OrElse Not lexv.G_schema(parentLex.schIdx)(6)(att.SelectedItems(0).Text)(1))
        ctx_att_quick.Visible = True
        ctx_att_edit.Visible = True
        ctx_att_sep2.Visible = True
        ctx_att_cpy_name.Visible = True
        ctx_att_copy_value.Visible = True

        ' The hex entry needs bits 16 and &H3C0 clear and bit 2 set. Bit 4 then picks the label,
        ' so a tag of 2 reads "ASCII string" and a tag of 6 reads "hex values".
        If modifiableAttributeValue Then
            If attributeMultiValued AndAlso (att.SelectedItems(0).Tag And 2) <> 0 Then

                ctx_att_sep3.Visible = True
                ctx_att_hex.Visible = True
                If Not (att.SelectedItems(0).Tag And 4) = 0 Then
                    ctx_att_hex.Text = "Show data as hex values"
                Else
                    ctx_att_hex.Text = "Show data as ASCII string"
                End If
            End If
        End If
        ' Bit 8 offers the multivalue layout toggle, and bit 16 chooses its label. A row with bit
        ' 16 set never shows the hex entry, because of the check above.
        If Not (att.SelectedItems(0).Tag And 8) = 0 Then

            ctx_att_sep3.Visible = True
            ctx_att_multi.Visible = True
            If Not (att.SelectedItems(0).Tag And 16) = 0 Then
                ctx_att_multi.Text = "Show multivalue as array"
            Else
                ctx_att_multi.Text = "Show multivalue as single line"
            End If
        End If
        ' For a single row, the filter toggle appears only in schema mode.
        If attUseSchema Then
            ctx_att_sep3.Visible = True
            ctx_att_filled.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' This differs from `ctx_att_quick_Click` only in the fifth argument, which is `False` here
    ''' and `True` there.
    ''' </summary>
    Private Sub ctx_att_edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_edit.Click
        If att.SelectedItems.Count <> 1 Then Exit Sub

        mod_edit.edit_attribute(parentLex, Nothing, Me, att.SelectedItems(0), False, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    ''' <summary>
    ''' Selected names are gathered before `remove_lines` runs, so the rows can be found again by
    ''' name afterwards.
    ''' </summary>
    Private Sub ctx_erase_multi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_erase_multi.Click
        Dim item As ListViewItem
        ' The case-insensitive table keeps a name selected on several rows only once.
        Dim col As New Collections.Hashtable(mod_helper.ciComparer)
        att.BeginUpdate()
        For Each item In att.SelectedItems
            If Not col.ContainsKey(item.Text) Then col.Add(item.Text, 0)
        Next
        mod_edit.remove_lines(parentLex, Nothing, Me, Nothing, Nothing, Nothing, objClass, gotSchema, attUseSchema, outFilled, CLM_SIZE, Me)
        att.SelectedItems.Clear()
        ' For each name, only the first row whose text matches is reselected, so at most one row
        ' per name gets marked.
        For Each attName As String In col.Keys
            For Each item In att.Items
                If StrComp(attName, item.Text, CompareMethod.Text) = 0 Then
                    item.Selected = True
                    Exit For
                End If
            Next
        Next
        ' A tag of 2048 is &H800. On the next opening these rows fail the &H800 test but still
        ' pass the &H500 test (&H800 And &H500 = 0), so "remove" stays available.
        For Each item In att.SelectedItems
            item.Tag = 2048
            item.SubItems(1).Text = "*** WILL BE ERASED ***"
            item.SubItems(CLM_SIZE).Text = CStr(0)
            item.Font = lexc.C_font_system_bold
            item.ForeColor = lexv.G_changedColor
        Next
        att.EndUpdate()
    End Sub

    ''' <summary>
    ''' The row is deselected but keeps focus, and `HideSelection` is switched off, so it stays
    ''' visible while the modeless edit box is open.
    ''' </summary>
    Private Sub ctx_erase_member_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_erase_member.Click
        If att.SelectedItems.Count <> 1 Then Exit Sub

        Dim item As ListViewItem = att.Items(att.SelectedIndices(0))
        With item
            .Selected = False
            .Focused = True
        End With
        att.HideSelection = False
        att.Update()
        With New dlg_editbox(parentLex, Nothing, Me, "multi", item, "Unknown objectclass", CLM_SIZE, True, True, True)
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' This follows the same flow as erasing but marks rows with 4096 (&amp;H1000). That value
    ''' shares no bit with any mask tested on opening, so these rows are treated as plain editable
    ''' rows.
    ''' </summary>
    Private Sub ctx_empty_value_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_empty_value.Click
        Dim item As ListViewItem
        Dim col As New Collections.Hashtable(mod_helper.ciComparer)
        att.BeginUpdate()
        For Each item In att.SelectedItems
            If Not col.ContainsKey(item.Text) Then col.Add(item.Text, 0)
        Next
        mod_edit.remove_lines(parentLex, Nothing, Me, Nothing, Nothing, Nothing, objClass, gotSchema, attUseSchema, outFilled, CLM_SIZE, Me)
        att.SelectedItems.Clear()
        For Each attName As String In col.Keys
            For Each item In att.Items
                If StrComp(attName, item.Text, CompareMethod.Text) = 0 Then
                    item.Selected = True
                    Exit For
                End If
            Next
        Next
        For Each item In att.SelectedItems
            item.Tag = 4096
            item.SubItems(1).Text = "*** SET EMPTY VALUE ***"
            item.SubItems(CLM_SIZE).Text = CStr(0)
            item.Font = lexc.C_font_system_bold
            item.ForeColor = lexv.G_changedColor
        Next
        att.EndUpdate()
    End Sub

    ''' <summary>
    ''' This reuses the toolbar button's handler and passes no sender or event arguments.
    ''' </summary>
    Private Sub ctx_add_attribute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_add_attribute.Click

        Call btn_add_attribute_Click(Nothing, Nothing)
    End Sub

    Private Sub ctx_att_quick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_quick.Click
        If att.SelectedItems.Count <> 1 Then Exit Sub

        mod_edit.edit_attribute(parentLex, Nothing, Me, att.SelectedItems(0), True, outFriendlyNames, outNovDNs, CLM_SIZE)
    End Sub

    ''' <summary>
    ''' Bit 8 is checked again here, and the current layout state taken from bit 16 is passed along
    ''' so the helper can flip it.
    ''' </summary>
    Private Sub ctx_att_multi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_multi.Click
        If att.SelectedItems.Count = 1 Then
            If Not (att.SelectedItems(0).Tag And 8) = 0 Then
                mod_helper_types.toggle_att_multi(att.SelectedItems(0), att.SelectedItems(0).Text, (Not (att.SelectedItems(0).Tag And 16) = 0), outHex, attUseSchema, attSortColumn, True, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE)
            End If
        End If
    End Sub


    ''' <summary>
    ''' This assumes at least one selected row, and the menu shows this entry only when exactly one
    ''' is selected.
    ''' </summary>
    Private Sub ctx_att_cpy_name_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_cpy_name.Click
        System.Windows.Forms.Clipboard.Clear()
        System.Windows.Forms.Clipboard.SetText(att.SelectedItems(0).Text)
    End Sub

    Private Sub ctx_att_copy_value_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_copy_value.Click
        Dim attUsingContinuation As String
        Dim i As Integer
        Dim multipleValues As Boolean
        Dim item As ListViewItem

        multipleValues = False
        If att.SelectedItems.Count = 1 Then
            ' `i` is still 0 here, so this reads the first row. Copying proceeds only if none of
            ' bits &H80 to &H400 (&H780) is set.
            multipleValues = (att.SelectedItems(i).Tag And &H780) = 0
        ElseIf att.SelectedItems.Count > 1 Then
            ' A multi-row copy needs every row to have the same name and &H780 clear. Rows named
            ' cn, cn and sn fail the check, so nothing is copied.
            multipleValues = (att.SelectedItems(0).Tag And &H780) = 0
            attUsingContinuation = att.SelectedItems(0).Text
            For i = 1 To att.SelectedItems.Count - 1
                ' Under `Option Compare Text`, this name comparison ignores case.
                If att.SelectedItems(i).Text <> attUsingContinuation OrElse (att.SelectedItems(i).Tag And &H780) <> 0 Then
                    multipleValues = False
                    Exit For
                End If
            Next
        End If
        If multipleValues Then
            Dim attText As String = ""
            G_clipboardAttName = att.SelectedItems(0).Text
            If att.SelectedItems.Count > 1 Then
                G_clipboard = {}
                G_clipboardRaw = {}
                ' The type is taken from the first selected row only, and it applies to all copied
                ' values.
                G_clipboardAttType = att.SelectedItems(0).SubItems(CLM_SIZE).Tag(0)
                For i = 0 To att.SelectedItems.Count - 1
                    With att.SelectedItems(i)
                        ' Each array starts as {} with `UBound` -1, so the first `ReDim` gives one
                        ' element and each later row adds one.
                        ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                        ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                        G_clipboard(UBound(G_clipboard)) = mod_helper_types.value_string(parentLex, .Text, .SubItems(1).Tag, CInt(.Tag), .SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                        G_clipboardRaw(UBound(G_clipboardRaw)) = .SubItems(1).Tag
                        ' Display strings are joined with CRLF. The raw tags are kept separately
                        ' in `G_clipboardRaw`.
                        attText &= IIf(i = 0, "", vbCrLf) & G_clipboard(UBound(G_clipboard))
                    End With
                Next
            Else
                item = att.SelectedItems(0)
                ' For a row with bit 32 set, values are read from the rows that follow it, for as
                ' long as their text equals the stored name.
                If (item.Tag And 32) <> 0 Then ' se il multivalore è continuato
                    G_clipboard = {}
                    G_clipboardRaw = {}
                    Dim pos As Integer = item.Index + 1
                    i = pos
                    ' The walk starts at `item.Index + 1` and stops at the first row with a
                    ' different name or at the end of the list.
                    Do While i < item.ListView.Items.Count AndAlso item.ListView.Items(i).Text = G_clipboardAttName
                        item = item.ListView.Items(i)
                        G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                        ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                        ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                        G_clipboard(UBound(G_clipboard)) = mod_helper_types.value_string(parentLex, item.Text, item.SubItems(1).Tag, CInt(item.Tag), item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                        G_clipboardRaw(UBound(G_clipboardRaw)) = item.SubItems(1).Tag
                        attText &= IIf(i = pos, "", vbCrLf) & G_clipboard(UBound(G_clipboard))
                        i += 1
                    Loop
                ElseIf (item.Tag And 16) = 0 Then
                    ' With bit 16 clear, the row holds one value. A missing size-column tag yields
                    ' a single empty entry with type 0.
                    G_clipboard = New String(0) {}
                    G_clipboardRaw = New Object(0) {}
                    If IsNothing(item.SubItems(CLM_SIZE).Tag) Then
                        G_clipboardAttType = 0
                        G_clipboard(0) = ""
                        G_clipboardRaw(0) = ""
                        attText = ""
                    Else
                        G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                        G_clipboard(0) = mod_helper_types.value_string(parentLex, item.Text, item.SubItems(1).Tag, CInt(item.Tag), item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                        G_clipboardRaw(0) = item.SubItems(1).Tag
                        attText = G_clipboard(0)
                    End If
                Else
                    ' With bit 16 set, `SubItems(1).Tag` is an array, and each element is
                    ' converted and copied in order.
                    ReDim G_clipboard(UBound(item.SubItems(1).Tag))
                    ReDim G_clipboardRaw(UBound(item.SubItems(1).Tag))
                    G_clipboardAttType = item.SubItems(CLM_SIZE).Tag(0)
                    For i = 0 To UBound(item.SubItems(1).Tag)
                        G_clipboard(i) = mod_helper_types.value_string(parentLex, item.Text, item.SubItems(1).Tag(i), CInt(item.Tag), item.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                        G_clipboardRaw(i) = item.SubItems(1).Tag(i)
                        attText &= IIf(i = 0, "", vbCrLf) & G_clipboard(i)
                    Next i
                End If
            End If
            ' The system clipboard is cleared even when the text is empty, so copying an empty
            ' value leaves it empty while `G_clipboard` still holds one blank entry.
            Clipboard.Clear()
            If Not IsNothing(attText) Then
                If attText.Length > 0 Then
                    Clipboard.SetText(attText)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The current hex state, read from bit 4, is passed so the helper can switch to the other
    ''' form.
    ''' </summary>
    Private Sub ctx_att_hex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctx_att_hex.Click
        If (att.SelectedItems(0).Tag And &H2) <> 0 Then
            mod_helper_types.toggle_att_hex(att.SelectedItems(0), (Not (att.SelectedItems(0).Tag And 4) = 0), CLM_SIZE)
        End If
    End Sub


End Class
