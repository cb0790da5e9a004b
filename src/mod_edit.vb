Option Compare Text

Imports System.DirectoryServices.Protocols

Module mod_edit

	Public Sub edit_attribute(parentLex As lex, parentAtt As lexatt, ByVal parentDlg As dlg_attributes, ByVal item As ListViewItem, ByVal quick As Boolean, ByVal lstFriendly As Boolean, ByVal lstNovDNs As Boolean, ByVal CLM_SIZE As Integer)

        Dim local_LEXType As Integer
        Dim local_objDN As String = ""
        Dim local_objClass As String = ""
        Dim dlg As dlg_editbox
        Dim itemList As ListView

        ' This is True when no dialog is passed. In that case the DN and class come from the main
        ' view.
        Dim workOnDlg As Boolean = IsNothing(parentDlg)

        If IsNothing(parentAtt) Then
            'edit the objectCLASS
            If workOnDlg Then
                local_objDN = parentLex.attObj
                local_objClass = parentLex.attObjClass
            ElseIf parentDlg.multiEdit Then
                local_objDN = "multi"
                local_objClass = "Unknown objectclass"
            Else
                If parentDlg.addObjectClass Then
                    local_objDN = parentDlg.lbl.Text
                ElseIf parentDlg.txt_rdn.Text <> "" AndAlso Right(parentDlg.txt_rdn.Text, 1) <> "=" Then
                    local_objDN = parentDlg.txt_rdn.Text & parentDlg.lbl.Text
                Else
                    local_objDN = "CN= ??? " & parentDlg.lbl.Text
                End If
                local_objClass = IIf(parentDlg.cmb_class.Text <> "", parentDlg.cmb_class.Text, "Unknown objectclass")
            End If
        Else
            'lex Or dlg attributes
            local_objDN = parentAtt.objDN
            local_objClass = parentAtt.objClass
            If parentAtt.attUseSchema Then
                If (item.Tag And 256) Then
                    'empty attribute are always up to date
                End If
            End If
        End If

        itemList = item.ListView

        'check if editable
        If (item.Tag And 16) Then Exit Sub
        If (item.Tag And 32) Then Exit Sub
        local_LEXType = get_items_lextype(parentAtt, item, CLM_SIZE)

        If Not quick Then
            itemList.HideSelection = False
            itemList.Update()
            ' The edit dialog is shown non-modal, so this sub returns at once.
            dlg = New dlg_editbox(parentLex, parentAtt, parentDlg, local_objDN, item, local_objClass, CLM_SIZE, False, True, True)
            If (item.Tag And 512) Then
                dlg.Text = "Add new attribute value" & IIf(local_LEXType = 5, "s (separated by semicolons)", "")
            End If
            dlg.Visible = True
        Else
            'edit the quick way
            Select Case local_LEXType
                ' These types are edited in the list. All other types use the dialog.
                Case 2, 3, 4, 5, 20
                    edit_quick(parentLex, parentAtt, parentDlg, item)
                Case Else
                    item.Selected = False
                    item.Focused = True
                    itemList.HideSelection = False
                    itemList.Update()
                    dlg = New dlg_editbox(parentLex, parentAtt, parentDlg, local_objDN, item, local_objClass, CLM_SIZE, False, True, True)
                    dlg.Visible = True
            End Select
            ' This refreshes the dialog's tool buttons after the edit has started.
            If Not IsNothing(parentDlg) Then parentDlg.att_SelectedIndexChanged(Nothing, Nothing)
        End If

	End Sub

	Public Sub edit_quick(parentLex As lex, parentAtt As lexatt, ByVal parentDlg As dlg_attributes, ByVal item As ListViewItem)

		Dim workOnLex As Boolean
		Dim workOnAtt As Boolean
		Dim LEXType As Integer

		workOnLex = IsNothing(parentAtt) AndAlso IsNothing(parentDlg)
		workOnAtt = IsNothing(parentDlg)
		If workOnLex Then
			If Not place_edit_box_lex(parentLex, item) Then Exit Sub
			' The original font and color are saved before the row is marked bold, so a cancelled
			' edit can restore them.
			parentLex.quickEditColor = item.ForeColor
			parentLex.quickEditFont = item.Font
			item.Font = C_font_system_bold
			item.ForeColor = G_changedColor
			item.ListView.HideSelection = True
			LEXType = get_items_lextype(parentAtt, item, parentLex.CLM_SIZE)
			' Types 2 and 3 are flagged as numeric for the in-place box.
			parentLex.inPlaceNumeric = LEXType = 2 OrElse LEXType = 3
			parentLex.txt_edit.Text = item.SubItems(1).Text
			' A placeholder row (bit 512) gets Nothing as its old value. StrComp treats Nothing
			' like an empty string, so leaving the box empty counts as no change, and
			' close_inplace_edit then removes the placeholder through cleanLines.
			parentLex.txt_edit.Tag = IIf((item.Tag And 512) = 0, item.SubItems(1).Text, Nothing)
			parentLex.txt_edit.Visible = True
			parentLex.txt_edit.Focus()
			parentLex.txt_edit.Select()
			parentLex.txt_edit.SelectAll()
			parentLex.inPlaceEdit = True
		ElseIf workOnAtt Then
			If Not place_edit_box_att(parentAtt, item) Then Exit Sub
			parentAtt.quickEditColor = item.ForeColor
			parentAtt.quickEditFont = item.Font
			If parentAtt.cmpMode Then
				' On close the row's first column is used as the attribute name for the write, so
				' in compare mode it is first replaced by the name from get_items_attributename.
				item.Text = get_items_attributename(parentAtt, item)
			End If
			item.Font = C_font_system_bold
			item.ForeColor = G_changedColor
			item.ListView.HideSelection = True
			LEXType = get_items_lextype(parentAtt, item, parentAtt.CLM_SIZE)
			parentAtt.inPlaceNumeric = LEXType = 2 OrElse LEXType = 3
			parentAtt.txt_edit.Text = item.SubItems(1).Text
			parentAtt.txt_edit.Tag = item.SubItems(1).Text
			parentAtt.txt_edit.Visible = True
			parentAtt.txt_edit.Focus()
			parentAtt.txt_edit.Select()
			parentAtt.txt_edit.SelectAll()
			parentAtt.inPlaceEdit = True
		Else
			If Not place_edit_box_dlg(parentDlg, item) Then Exit Sub
			parentDlg.quickEditColor = item.ForeColor
			parentDlg.quickEditFont = item.Font
			' The CancelButton is cleared so Escape does not close the dialog while the box is
			' open. close_inplace_edit puts btn_cancel back.
			parentDlg.CancelButton = Nothing
			item.Font = C_font_system_bold
			item.ForeColor = G_changedColor
			item.ListView.HideSelection = True
			LEXType = get_items_lextype(parentAtt, item, parentDlg.CLM_SIZE)
			parentDlg.inPlaceNumeric = LEXType = 2 OrElse LEXType = 3
			' Rows with bit 32768 start with an empty box. The Tag still holds the shown text, and
			' close_inplace_edit compares against it.
			parentDlg.txt_edit.Text = IIf(item.Tag And 32768, "", item.SubItems(1).Text)
			parentDlg.txt_edit.Tag = item.SubItems(1).Text
			parentDlg.txt_edit.Visible = True
			parentDlg.txt_edit.Focus()
			parentDlg.txt_edit.Select()
			parentDlg.txt_edit.SelectAll()
			parentDlg.inPlaceEdit = True
			parentDlg.inPlacePos = item.Position.Y
		End If

	End Sub

    Public Sub close_inplace_edit(parent As Control, ByVal writeIt As Boolean)

        Dim result As DialogResult
        Dim oldValue As String
        Dim parentAtt As lexatt
        Dim parentDlg As dlg_attributes
        Dim parentLex As lex = Nothing
        Dim dummy As Boolean = True
        Dim attrName As String
        Dim defaultColor As Color

        ' Any parent that is neither lex nor lexatt is cast to dlg_attributes, and any other type
        ' makes DirectCast throw.
        If TypeOf parent Is lex Then
            'close typed Lex
            parentLex = DirectCast(parent, lex)
            parentLex.inPlaceEdit = False
            parentLex.att.Cursor = Cursors.WaitCursor
            oldValue = parentLex.txt_edit.Tag
            parentLex.txt_edit.Visible = False
            ' The font and value are cleared up front. Every branch below either sets the value
            ' again, removes the row, or reloads the view.
            parentLex.att.SelectedItems(0).Font = Nothing
            parentLex.att.SelectedItems(0).SubItems(1).Text = ""
            'write and check success
            If writeIt AndAlso StrComp(parentLex.txt_edit.Text, oldValue) <> 0 AndAlso write_attribute(parentLex.ldapCon, parentLex.attObj, parentLex.att.SelectedItems(0).Text, parentLex.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, dummy, oldValue, parentLex.txt_edit.Text, parentLex, True, False, result) Then
                'edit ok, make changes on listview 
                If dummy Then
                    'sucess, reload required (multi line or close hit)
                    reload_lex(parentLex)
                Else
                    parentLex.att.SelectedItems(0).SubItems(1).Text = parentLex.txt_edit.Text
                    parentLex.att.SelectedItems(0).SubItems(1).Tag = parentLex.txt_edit.Text
                    ' The size column shows the character count of the new text.
                    parentLex.att.SelectedItems(0).SubItems(parentLex.CLM_SIZE).Text = parentLex.txt_edit.Text.Length
                    'reset flags
                    parentLex.att.SelectedItems(0).Tag = parentLex.att.SelectedItems(0).Tag And (Not 128)
                    parentLex.att.SelectedItems(0).Tag = parentLex.att.SelectedItems(0).Tag And (Not 64)
                    parentLex.att.SelectedItems(0).Tag = parentLex.att.SelectedItems(0).Tag And (Not 512)
                    parentLex.att.SelectedItems(0).Tag = parentLex.att.SelectedItems(0).Tag And (Not 1024)
                End If
            ElseIf CBool(parentLex.att.SelectedItems(0).Tag And 512) Then
                cleanLines(parentLex.att, parentLex.att.SelectedItems(0).Text)
            Else
                'no change --> set back font and color
                parentLex.att.SelectedItems(0).Font = parentLex.quickEditFont
                parentLex.att.SelectedItems(0).ForeColor = parentLex.quickEditColor
                parentLex.att.SelectedItems(0).SubItems(1).Text = oldValue 'oldValue was set only if attribute is not empty
            End If
            parentLex.att.Cursor = Cursors.Default
            parentLex.att.HideSelection = False
            parentLex.att.Select()
        ElseIf TypeOf parent Is lexatt Then
            'close typed att
            parentAtt = DirectCast(parent, lexatt)
            parentAtt.inPlaceEdit = False
            parentLex = parentAtt.parentLex
            parentAtt.att.Cursor = Cursors.WaitCursor
            oldValue = parentAtt.txt_edit.Tag
            parentAtt.txt_edit.Visible = False
            parentAtt.att.SelectedItems(0).Font = Nothing
            parentAtt.att.SelectedItems(0).SubItems(1).Text = ""
            'write and check success
            If writeIt AndAlso StrComp(parentAtt.txt_edit.Text, oldValue) <> 0 AndAlso write_attribute(parentAtt.ldapCon, parentAtt.objDN, parentAtt.att.SelectedItems(0).Text, parentAtt.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, dummy, oldValue, parentAtt.txt_edit.Text, parentAtt, True, False, result) Then
                'edit ok, make changes on listview
                If parentAtt.cmpMode OrElse dummy Then
                    'sucess, reload required (multi line or close hit)
                    reload_att(parentAtt)
                Else
                    parentAtt.att.SelectedItems(0).SubItems(1).Text = parentAtt.txt_edit.Text
                    parentAtt.att.SelectedItems(0).SubItems(1).Tag = parentAtt.txt_edit.Text
                    parentAtt.att.SelectedItems(0).SubItems(parentAtt.CLM_SIZE).Text = parentAtt.txt_edit.Text.Length
                    'reset flags
                    parentAtt.att.SelectedItems(0).Tag = parentAtt.att.SelectedItems(0).Tag And (Not 128)
                    parentAtt.att.SelectedItems(0).Tag = parentAtt.att.SelectedItems(0).Tag And (Not 64)
                    parentAtt.att.SelectedItems(0).Tag = parentAtt.att.SelectedItems(0).Tag And (Not 512)
                    parentAtt.att.SelectedItems(0).Tag = parentAtt.att.SelectedItems(0).Tag And (Not 1024)
                End If
                ' When this view shows the same object as the main view, the main view is reloaded
                ' as well, so both show the written value.
                If Not IsNothing(parentAtt.parentLex) Then
                    If parentAtt.objDN = parentAtt.parentLex.attObj Then
                        'att==lex, reload parentLex
                        reload_lex(parentAtt.parentLex)
                    End If
                End If
            ElseIf CBool(parentAtt.att.SelectedItems(0).Tag And 512) Then
                cleanLines(parentAtt.att, parentAtt.att.SelectedItems(0).Text)
            Else
                parentAtt.att.SelectedItems(0).Font = parentAtt.quickEditFont
                parentAtt.att.SelectedItems(0).ForeColor = parentAtt.quickEditColor
                parentAtt.att.SelectedItems(0).SubItems(1).Text = oldValue  'oldValue was set only if attribute is not empty
                ' Rows with bit 256 get back their "---" text, with no indent and no icon.
                If CBool(parentAtt.att.SelectedItems(0).Tag And 256) Then
                    parentAtt.att.SelectedItems(0).Text = "---"
                    parentAtt.att.SelectedItems(0).IndentCount = 0
                    parentAtt.att.SelectedItems(0).ImageIndex = -1
                End If
            End If
            parentAtt.att.Cursor = Cursors.Default
            parentAtt.att.HideSelection = False
            parentAtt.att.Select()
        Else
            'close typed dialogAtt
            parentDlg = DirectCast(parent, dlg_attributes)
            parentDlg.inPlaceEdit = False
            parentLex = parentDlg.parentLex
            parentDlg.att.Cursor = Cursors.WaitCursor
            oldValue = parentDlg.txt_edit.Tag
            parentDlg.txt_edit.Visible = False
            ' 38912 is 2048 Or 4096 Or 32768. A cancelled edit, or a row with none of these bits,
            ' gets its saved font and color back. Otherwise the row is styled by whether it is a
            ' MUST attribute.
            If Not writeIt OrElse CBool(parentDlg.att.SelectedItems(0).Tag And 38912) = False Then
                parentDlg.att.SelectedItems(0).Font = parentDlg.quickEditFont
                parentDlg.att.SelectedItems(0).ForeColor = parentDlg.quickEditColor
                parentDlg.att.SelectedItems(0).SubItems(1).Text = ""
            Else
                If parentDlg.mustAttributes.ContainsKey(parentDlg.att.SelectedItems(0).Text) Then
                    parentDlg.att.SelectedItems(0).Font = C_font_system_bold
                    parentDlg.att.SelectedItems(0).ForeColor = G_ColorNewObj
                Else
                    parentDlg.att.SelectedItems(0).Font = Nothing
                    ' defaultColor is never assigned, so this sets Color.Empty.
                    parentDlg.att.SelectedItems(0).ForeColor = defaultColor
                End If
                parentDlg.att.SelectedItems(0).SubItems(1).Text = ""
            End If
            'write and check success
            If writeIt AndAlso StrComp(parentDlg.txt_edit.Text, oldValue) <> 0 Then
                attrName = parentDlg.att.SelectedItems(0).Text
                parentDlg.att.SelectedItems(0).SubItems(1).Text = parentDlg.txt_edit.Text
                parentDlg.att.SelectedItems(0).SubItems(1).Tag = parentDlg.txt_edit.Text
                parentDlg.att.SelectedItems(0).SubItems(parentDlg.CLM_SIZE).Text = parentDlg.txt_edit.Text.Length
                'reset flags as in write_attribute
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 128)
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 64)
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 512)
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 1024)
                ' Besides the flags cleared in the other views, the dialog also clears 2048 and
                ' 32768.
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 2048)
                parentDlg.att.SelectedItems(0).Tag = parentDlg.att.SelectedItems(0).Tag And (Not 32768)
                parentDlg.update_attributes(attrName, oldValue, parentDlg.txt_edit.Text)
                parentDlg.upgrade_rdn(attrName, parentDlg.txt_edit.Text)
                If LCase(attrName) = "objectclass" Then
                    'update cls.txt immediately to get the MUST list
                    parentDlg.timer_objectclass_Tick(Nothing, Nothing)
                End If
            ElseIf CBool(parentDlg.att.SelectedItems(0).Tag And 512) Then
                cleanLines(parentDlg.att, parentDlg.att.SelectedItems(0).Text)
            Else
                parentDlg.att.SelectedItems(0).SubItems(1).Text = oldValue 'oldValue was set only if attribute is not empty
            End If
            parentDlg.att_SelectedIndexChanged(Nothing, Nothing)    'update toolbuttons
            parentDlg.att_SelectedIndexChanged(Nothing, Nothing)    'update toolbuttons
            parentDlg.att.Cursor = Cursors.Default
            parentDlg.att.HideSelection = False
            parentDlg.att.Select()
            ' This restores the CancelButton cleared in edit_quick.
            parentDlg.CancelButton = parentDlg.btn_cancel
        End If

    End Sub

	Public Function place_edit_box_lex(parentLex As lex, ByVal item As ListViewItem) As Boolean

		Dim attList As ListView
		Dim LISTITEM_Y_MOD As Integer
		Dim posX1 As Integer
		Dim posX2 As Integer
		Dim posX3 As Integer
		Dim vscrollbarWidth As Integer
		Dim boxwidth As Integer
		Dim splitConMod As Integer

		attList = parentLex.att
		'the point of the upper left corner of the list
		posX1 = attList.Items(0).Position.X
		'right border of the list
		vscrollbarWidth = IIf(scroll_bar_visible(attList), SystemInformation.VerticalScrollBarWidth, 0)
		LISTITEM_Y_MOD = parentLex.mnu_top.Height
		'left border for the in-place-editbox (this is the left side of the colum)
		posX2 = posX1 + attList.Columns(0).Width
		' When the first column is scrolled out of view, the box starts near the left edge.
		If posX2 < 0 Then posX2 = 4
		'right border for the in-place-editbox
		posX3 = posX1 + attList.Columns(0).Width + attList.Columns(1).Width - 4
		' The right edge is clipped to the visible area, leaving the scroll bar and an 8 pixel
		' margin free. Example: width 500, scroll bar 17, columns 150 and 400, no scrolling: posX2
		' = 150, posX3 = 546 clipped to 475, box width 325.
		If posX3 > attList.Width - vscrollbarWidth - 8 Then posX3 = attList.Width - vscrollbarWidth - 8
		boxwidth = posX3 - posX2

		If parentLex.searchResultMode Then LISTITEM_Y_MOD = parentLex.pnl_specialHeader.Height Else LISTITEM_Y_MOD = parentLex.mnu_top.Height
		If parentLex.att_bottom Then
			' Location is relative to the form, so the splitter position, the top header (menu or
			' search-result panel) and, when shown, the address bar are added to the row's
			' position.
			parentLex.txt_edit.Location = New Point(attList.Location.X + posX2, _
				item.Position.Y + attList.Location.Y + parentLex.mySplitterDown + 6 + LISTITEM_Y_MOD + (IIf(parentLex.adressBar, parentLex.mnu_adr.Height, 0)))
		Else
			splitConMod = IIf(parentLex.trv_exploded, parentLex.mySplitterLeft + 4, 0)
			parentLex.txt_edit.Location = New Point(attList.Location.X + posX2 + splitConMod + parentLex.mySplitterRight + 6, _
				item.Position.Y + attList.Location.Y + 2 + LISTITEM_Y_MOD + (IIf(parentLex.adressBar, parentLex.mnu_adr.Height, 0)))
		End If
		parentLex.txt_edit.Width = boxwidth

		Return True

	End Function

	Public Function place_edit_box_att(parentatt As lexatt, ByVal item As ListViewItem) As Boolean

		Dim attList As ListView
		Dim posX1 As Integer
		Dim posX2 As Integer
		Dim posX3 As Integer
		Dim vscrollbarWidth As Integer
		Dim boxwidth As Integer
		Dim splitConMod As Integer

		attList = parentatt.att
		'offset of the right list in split view
		splitConMod = IIf(parentatt.att.Equals(parentatt.attRe), parentatt.pnl_split.SplitterDistance + parentatt.pnl_split.SplitterWidth, 0)
		'the point of the upper left corner of the list
		posX1 = attList.Items(0).Position.X
		'right border of the list
		vscrollbarWidth = IIf(scroll_bar_visible(attList), SystemInformation.VerticalScrollBarWidth, 0)
		'left border for the in-place-editbox (this is the left side of the colum)
		posX2 = posX1 + attList.Columns(0).Width
		If posX2 < 0 Then posX2 = 0
		'right border for the in-place-editbox
		posX3 = posX1 + attList.Columns(0).Width + attList.Columns(1).Width - 4
		If posX3 > attList.Width - vscrollbarWidth - 8 Then posX3 = attList.Width - vscrollbarWidth - 8
		boxwidth = posX3 - posX2
		parentatt.txt_edit.Location = New Point(attList.Location.X + splitConMod + posX2 + 4, item.Position.Y + parentatt.pnl_split.Location.Y + attList.Location.Y)
		parentatt.txt_edit.Width = boxwidth

		Return True

	End Function

	Public Function place_edit_box_dlg(parentdlg As dlg_attributes, ByVal item As ListViewItem) As Boolean

		Dim attList As ListView
		Dim posX1 As Integer
		Dim posX2 As Integer
		Dim posX3 As Integer
		Dim vscrollbarWidth As Integer
		Dim boxwidth As Integer

		attList = parentdlg.att
		'the point of the upper left corner of the list
		posX1 = attList.Items(0).Position.X
		'right border of the list
		vscrollbarWidth = IIf(scroll_bar_visible(attList), SystemInformation.VerticalScrollBarWidth, 0)
		'left border for the in-place-editbox (this is the left side of the colum)
		posX2 = posX1 + attList.Columns(0).Width
		If posX2 < 0 Then posX2 = 0
		'right border for the in-place-editbox
		posX3 = posX1 + attList.Columns(0).Width + attList.Columns(1).Width - 4
		If posX3 > attList.Width - vscrollbarWidth - 8 Then posX3 = attList.Width - vscrollbarWidth - 8
		boxwidth = posX3 - posX2
		parentdlg.txt_edit.Location = New Point(attList.Location.X + posX2 + 4, item.Position.Y + attList.Location.Y)
		parentdlg.txt_edit.Width = boxwidth

		Return True

	End Function

	Public Sub insert_empty_member_line(parentLex As lex, parentAtt As lexatt, ByVal parentdlg As dlg_attributes, ByVal att As ListView, ByVal longOut As Boolean, _
			ByVal outHex As Boolean, ByVal friendlyNamesOut As Boolean, ByVal lstattNovDNsOut As Boolean, _
			ByVal CLM_SIZE As Integer, ByVal attSortColumn As Integer, ByVal markIt As Boolean)

        Dim i As Integer
        Dim index As Integer
        Dim newLine0 As ListViewItem
        Dim newLine1 As ListViewItem
        Dim newLine2 As ListViewItem
        Dim LEXType As Integer

        newLine1 = Nothing

        ' Only a single selected row is handled.
        If att.SelectedItems.Count <> 1 Then Exit Sub
        ' The selected row is already empty, so it is edited directly and no new line is added.
        If (att.SelectedItems(0).Tag And 128) OrElse (att.SelectedItems(0).Tag And 256) Then
            LEXType = get_items_lextype(parentAtt, att.SelectedItems(0), CLM_SIZE)
            'update image index and indent
            If att.SelectedItems(0).Tag And 8 Then
                att.SelectedItems(0).ImageIndex = get_items_imageindex(parentAtt, att.SelectedItems(0))
                att.SelectedItems(0).IndentCount = 1
            End If
            att.HideSelection = True
            att.Update()
            ' Type 5 values open the dialog, which accepts several values separated by semicolons.
            ' Other types are edited in place.
            edit_attribute(parentLex, parentAtt, parentdlg, att.SelectedItems(0), LEXType <> 5, friendlyNamesOut, lstattNovDNsOut, CLM_SIZE)
        Else
            'register attribut with expanded lines
            If Not parentLex.attExpandedLines.ContainsKey(att.SelectedItems(0).Text) Then parentLex.attExpandedLines.Add(att.SelectedItems(0).Text, 0)
            If att.SelectedItems(0).Tag And 16 Then
                'expand multi line first, then continue on first subline
                index = att.SelectedItems(0).Index + 1
                toggle_att_multi(att.SelectedItems(0), get_items_attributename(parentAtt, att.SelectedItems(0)), True, outHex, longOut, attSortColumn, False, lstattNovDNsOut, friendlyNamesOut, parentLex, CLM_SIZE)
                newLine2 = att.Items(index)
            ElseIf att.SelectedItems(0).Tag And 32 Then
                index = att.SelectedItems(0).Index + 1
                ' And binds tighter than OrElse, so this reads as (Tag And 128) OrElse (Tag And
                ' 256).
                If att.Items(index).Tag And 128 OrElse att.Items(index).Tag And 256 Then
                    'we catched an empty sub-line of a multi with a selected top.
                    LEXType = get_items_lextype(parentAtt, att.Items(index), CLM_SIZE)
                    If att.Items(index).Tag And 8 Then
                        att.Items(index).ImageIndex = att.SelectedItems(0).ImageIndex
                        att.Items(index).IndentCount = 1
                    End If
                    att.SelectedItems.Clear()
                    att.Items(index).Selected = True
                    att.Items(index).Focused = True
                    att.HideSelection = True
                    att.Update()
                    edit_attribute(parentLex, parentAtt, parentdlg, att.Items(index), LEXType <> 5, friendlyNamesOut, lstattNovDNsOut, CLM_SIZE)
                    Exit Sub
                Else
                    newLine2 = att.Items(index)
                End If
            Else
                'use selected as template
                newLine2 = att.SelectedItems(0)
            End If

            ' The new empty line goes in at the template's index, directly above it.
            i = newLine2.Index

            'test for existing empty line
            If noNewEmptyExists(newLine2, newLine1) Then
                'add newLine1 (empty)
                newLine1 = New ListViewItem(newLine2.Text, newLine2.ImageIndex)
                newLine1.IndentCount = newLine2.IndentCount
                ' 128 marks the row as empty and 512 as a placeholder that exists only in the
                ' list. Both are cleared once a value is written.
                newLine1.Tag = newLine2.Tag Or 128 Or 512
                If markIt Then
                    newLine1.Font = C_font_system_bold
                    newLine1.ForeColor = G_changedColor
                End If
                newLine1.SubItems.Add("")
                newLine1.SubItems(1).Tag = ""
                For index = 2 To newLine2.SubItems.Count - 1
                    newLine1.SubItems.Add(newLine2.SubItems(index))
                Next index
                ' The new line has no value yet, so its size column stays blank.
                newLine1.SubItems(CLM_SIZE).Text = ""
                att.Items.Insert(i, newLine1)
                ' Turning a single-valued row into a group needs a header row. One is added only
                ' when the list is sorted by column 0 and the template is not yet a member line
                ' (bit 8).
                If CBool(newLine2.Tag And 8) = False AndAlso attSortColumn = 0 Then
                    'add newLine0 (header line with empty values above newLine1)
                    newLine0 = New ListViewItem(newLine2.Text, newLine2.ImageIndex)
                    ' 40 is 32 Or 8, an expanded header row that is itself part of the group.
                    newLine0.Tag = 40
                    newLine0.Font = C_font_system_bold
                    For index = 1 To newLine2.SubItems.Count - 1
                        newLine0.SubItems.Add("")
                    Next index
                    ' The header is inserted at the same index i, so the order becomes header, new
                    ' empty line, template line.
                    att.Items.Insert(i, newLine0)
                    newLine1.IndentCount = 1 : newLine2.IndentCount = 1
                End If
                newLine2.Tag = newLine2.Tag Or 8
                newLine1.Tag = newLine1.Tag Or 8
            End If

            'select new (second) empty line
            att.SelectedItems.Clear()
            newLine1.Selected = True
            newLine1.Focused = True
            att.HideSelection = True
            att.Update()
            ' The type is read from the template, because the new line copies its columns.
            LEXType = get_items_lextype(parentAtt, newLine2, CLM_SIZE)
            edit_attribute(parentLex, parentAtt, parentdlg, newLine1, LEXType <> 5, friendlyNamesOut, lstattNovDNsOut, CLM_SIZE)

        End If

	End Sub

	Public Sub remove_lines(parentLex As lex, parentAtt As lexatt, ByVal parentDlg As dlg_attributes, ByVal ldapCon As LdapConnection, ByVal ldapConInfo As LdapConnectionInfo, _
			       ByVal objDN As String, ByVal objClass As String, ByVal gotSchema As Boolean, ByVal longOut As Boolean, ByVal outFilled As Boolean, ByVal CLM_SIZE As Integer, ByVal parentForm As Form)

		Dim attList As ListView
		Dim item As ListViewItem
		Dim i As Integer
		Dim dummy As Boolean
		Dim dlgmsgbox As dlg_msgbox
		Dim ok As Boolean
		Dim handled As Boolean
		Dim found As Boolean
		Dim result As DialogResult
		Dim LEXType As Integer
		Dim attFound As Boolean
		Dim item1 As ListViewItem
		Dim SyntaxName As String
		Dim SearchName As String
		Dim isMUST As Boolean
		Dim isMAY As Boolean
		Dim isOperational As Boolean
		Dim binZero As Boolean
        Dim schIdx As Integer
        Dim cmpMode As Boolean
        ' dummy records that the warning was confirmed during this call, so a selection of several
        ' rows asks only once.
        dummy = False

        schIdx = parentLex.schIdx

        cmpMode = False
        If IsNothing(parentAtt) AndAlso IsNothing(parentDlg) Then
            attList = parentLex.att
        ElseIf IsNothing(parentDlg) Then
            attList = parentAtt.att
            cmpMode = parentAtt.cmpMode
        Else
            attList = parentDlg.att
        End If
        If attList.SelectedItems.Count = 0 Then Exit Sub
        For Each item In attList.SelectedItems
            handled = True
            ok = True
            If IsNothing(parentDlg) Then
                ' 1280 is 1024 Or 256. Such rows are left alone, and handled stays False.
                If (item.Tag And 1280) = 0 Then
                    i = item.Index
                    ' 48 is 16 Or 32, a header row, so the whole attribute is removed.
                    If item.Tag And 48 Then
                        If lexv.G_attrRemoveWarn AndAlso dummy = False Then
                            dlgmsgbox = New dlg_msgbox("Warning", _
                                    "You are about to remove attribute data from the directory." & vbCrLf & vbCrLf & _
                                    "LEX cannot undo this step!" & vbCrLf & vbCrLf & _
                                    "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                                    True, False, parentForm, 365, 140, 0)
                            dlgmsgbox.ShowDialog()
                            ' Ticking the box turns this warning off for all later removals.
                            lexv.G_attrRemoveWarn = Not dlgmsgbox.chk_warning.Checked
                            ' Answering No also stops the remaining selected rows.
                            If dlgmsgbox.DialogResult <> DialogResult.Yes Then Exit Sub
                            dummy = True
                        End If
                        If remove_attribute(ldapCon, objDN, item.Text, ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, ok, True, Nothing, parentForm, False, result) Then
                            ' In compare mode the list is reloaded and no further selected rows
                            ' are processed.
                            If cmpMode Then
                                parentAtt.reload_att()
                                Exit Sub
                            ElseIf ok Then
                                If IsNothing(parentAtt) Then
                                    reload_lex(parentLex)
                                Else
                                    parentAtt.reload_att()
                                End If
                            Else
                                'remove covered lines to avoid double lines
                                attFound = True
                                ' The scan restarts after each removal, so no row is skipped when
                                ' the indexes shift.
                                While attFound
                                    attFound = False
                                    For Each item1 In attList.Items
                                        If item.Text = item1.Text Then
                                            item1.Remove()
                                            attFound = True
                                            Exit For
                                        End If
                                    Next
                                End While
                            End If
                        End If
                    ElseIf item.Tag And 192 Then
                        If lexv.G_attrRemoveWarn AndAlso dummy = False Then
                            dlgmsgbox = New dlg_msgbox("Warning", _
                                    "You are about to remove attribute data from the directory." & vbCrLf & vbCrLf & _
                                    "LEX cannot undo this step!" & vbCrLf & vbCrLf & _
                                    "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                                    True, False, parentForm, 365, 140, 0)
                            dlgmsgbox.ShowDialog()
                            lexv.G_attrRemoveWarn = Not dlgmsgbox.chk_warning.Checked
                            If dlgmsgbox.DialogResult <> DialogResult.Yes Then Exit Sub
                            dummy = True
                        End If
                        dlgmsgbox = New dlg_msgbox("Warning", _
                                "The attribute  <" & tailorString(item.Text, 170) & ">  will be entirely" & vbCrLf & _
                                    "removed, because it's an empty attribute or" & vbCrLf & _
                                    "there was an error while reading its content." & vbCrLf & vbCrLf & _
                                    "LEX cannot undo this step!" & vbCrLf & vbCrLf & _
                                    "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                                    False, False, parentForm, 365, 155, 0)
                        dlgmsgbox.ShowDialog()
                        If dlgmsgbox.DialogResult = DialogResult.Yes Then
                            If remove_attribute(ldapCon, objDN, item.Text, ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, ok, True, Nothing, parentForm, False, result) Then
                                If cmpMode Then
                                    parentAtt.reload_att()
                                    Exit Sub
                                ElseIf ok Then
                                    If IsNothing(parentAtt) Then
                                        reload_lex(parentLex)
                                    Else
                                        parentAtt.reload_att()
                                    End If
                                Else
                                    'remove covered lines to avoid double lines
                                    attFound = True
                                    While attFound
                                        attFound = False
                                        For Each item1 In attList.Items
                                            If item.Text = item1.Text Then
                                                item1.Remove()
                                                attFound = True
                                                Exit For
                                            End If
                                        Next
                                    End While
                                End If
                            End If
                        End If
                    ElseIf item.Tag And 512 Then
                        ' A placeholder row exists only in the list, so nothing is sent to the
                        ' directory.
                        item.Remove()
                    ElseIf CBool(item.Tag And 128) = False Then
                        If lexv.G_attrRemoveWarn AndAlso dummy = False Then
                            dlgmsgbox = New dlg_msgbox("Warning", _
                                    "You are about to remove attribute data from the directory." & vbCrLf & vbCrLf & _
                                    "LEX cannot undo this step!" & vbCrLf & vbCrLf & _
                                    "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, _
                                    True, False, parentForm, 365, 140, 0)
                            dlgmsgbox.ShowDialog()
                            lexv.G_attrRemoveWarn = Not dlgmsgbox.chk_warning.Checked
                            If dlgmsgbox.DialogResult <> DialogResult.Yes Then Exit Sub
                            dummy = True
                        End If
                        ' False and the stored value are passed, so only this one value is
                        ' removed, not the whole attribute.
                        If remove_attribute(ldapCon, objDN, item.Text, ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, ok, False, item.SubItems(1).Tag, parentForm, False, result) Then
                            If cmpMode Then
                                parentAtt.reload_att()
                                Exit Sub
                            ElseIf ok Then
                                If IsNothing(parentAtt) Then
                                    reload_lex(parentLex)
                                Else
                                    parentAtt.reload_att()
                                End If
                            Else
                                item.Remove()
                                ' cleanLines dissolves the group when only one value line is left.
                                cleanLines(attList, item.Text)
                            End If
                        End If
                    End If
                Else
                    handled = False
                End If
            Else
                'check if single line is deleted, and remove locally
                If (item.Tag And 1280) = 0 Then
                    i = item.Index
                    ' For a header row in the dialog, the attribute is dropped from the dialog's
                    ' set and all its rows are removed. Nothing goes to the directory.
                    If item.Tag And 48 Then
                        If parentDlg.attributes.Contains(item.Text) Then parentDlg.attributes.Remove(item.Text)
                        attFound = True
                        While attFound
                            attFound = False
                            For Each item1 In attList.Items
                                If item.Text = item1.Text Then
                                    item1.Remove()
                                    attFound = True
                                    Exit For
                                End If
                            Next
                        End While
                    ElseIf item.Tag And 512 Then
                        item.Remove()
                    ElseIf CBool(item.Tag And 128) = False Then
                        If item.Tag And 2 Then
                            ' Binary rows (bit 2) get an empty byte array as the new value, all
                            ' others an empty string.
                            parentDlg.update_attributes(item.Text, item.SubItems(1).Tag, New Byte() {})
                        Else
                            parentDlg.update_attributes(item.Text, item.SubItems(1).Tag, "")
                        End If
                        parentDlg.upgrade_rdn(item.Text, "")
                        If LCase(item.Text) = "objectclass" Then
                            parentDlg.timer_objectclass_Tick(Nothing, Nothing) 'single line not filled with existing objClass
                        Else
                            item.Remove()
                            cleanLines(attList, item.Text)
                        End If
                    End If
                Else
                    handled = False
                End If
            End If

            If handled Then
                'now reload attributes affected
                found = False
                For Each item1 In attList.Items
                    If item1.Text = item.Text Then
                        found = True
                        Exit For
                    End If
                Next
                ' When no row of the attribute is left and outFilled is False, an empty row is put
                ' back at the old index.
                If Not found AndAlso Not outFilled Then
                    If gotSchema Then
                        ' In the main view nothing is put back for rootDSE or an empty class.
                        If Not (TypeOf parentForm Is lex) OrElse (objClass <> "rootDSE" AndAlso objClass <> "") Then
                            If lexv.G_schema(schIdx)(6).Contains(item.Text) Then
                                ' Schema entry 0 is the syntax name passed to lex_type, entry 1
                                ' the binary flag and entry 2 the MAY flag.
                                SearchName = lexv.G_schema(schIdx)(6)(item.Text)(0)
                                LEXType = lex_type(parentLex.dirType, item.Text, SearchName)
                                SyntaxName = syntax_Name(SearchName)
                                binZero = lexv.G_schema(schIdx)(6)(item.Text)(1)
                                If lexv.G_schema(schIdx)(5).Contains(objClass) Then
                                    isMUST = lexv.G_schema(schIdx)(5)(objClass)(1).Contains(item.Text)
                                Else
                                    isMUST = False
                                End If
                                isMAY = lexv.G_schema(schIdx)(6)(item.Text)(2)
                                isOperational = lexv.G_schema(schIdx)(7).Contains(item.Text)
                            Else
                                'get info anyway
                                SearchName = "???"
                                LEXType = lex_type(parentLex.dirType, item.Text, "???")
                                SyntaxName = "???"
                                binZero = False
                                isMUST = False
                                isMAY = False
                                isOperational = False
                            End If
                            item1 = New ListViewItem()
                            item1.ImageIndex = attributeIcon(LEXType)
                            If IsNothing(parentDlg) Then item1.ForeColor = G_noFilledColor
                            item1.Text = item.Text
                            item1.SubItems.Add("")
                            ' With longOut a syntax column comes first, so the size column is
                            ' index 3 instead of 2. CLM_SIZE must match this layout.
                            If longOut Then item1.SubItems.Add(SyntaxName)
                            item1.SubItems.Add("")
                            If longOut Then
                                item1.SubItems.Add(IIf(binZero, "x", ""))
                                If Not IsNothing(parentDlg) AndAlso parentDlg.multiEdit Then
                                    ' MUST depends on the class, and multi-edit works with
                                    ' "Unknown objectclass".
                                    item1.SubItems.Add("?")
                                Else
                                    item1.SubItems.Add(IIf(isMUST, "x", ""))
                                End If
                                item1.SubItems.Add(IIf(isMAY, "x", ""))
                                item1.SubItems.Add(IIf(isOperational, "x", ""))
                            End If
                            ' 1152 is 1024 Or 128, an empty row that later removals skip.
                            item1.Tag = 1152
                            ' The size column's Tag holds {LEXType, syntax name}. updateLines
                            ' reads the type from element 0.
                            item1.SubItems(CLM_SIZE).Tag = New Object() {LEXType, SearchName}
                            attList.Items.Insert(i, item1)
                            item1.Focused = True
                            item1.Selected = True
                            ' This skips the focus handling below, because the new row already has
                            ' focus.
                            Continue For
                        End If
                    End If
                End If
                ' For a member line (bit 8, not a header), focus moves one row up.
                If CBool(item.Tag And 8) AndAlso (item.Tag And 48) = 0 Then
                    i -= 1
                End If
                If i < 0 Then
                    'we removed the first line
                    i = 0
                End If
                If i > attList.Items.Count - 1 Then
                    i = attList.Items.Count - 1
                End If
                ' Count - 1 is -1 when the list is empty, so in that case no row gets focus.
                If i >= 0 Then
                    attList.Items.Item(i).Focused = True
                    attList.Items.Item(i).Selected = True
                End If
            End If
        Next
        If Not IsNothing(parentDlg) Then parentDlg.att_SelectedIndexChanged(Nothing, Nothing)    'update toolbuttons
    End Sub

	Public Sub set_empty_attributes(parentLex As lex, parentAtt As lexatt, ByVal CLM_SIZE As Integer)

        Dim listIndex As Hashtable
        Dim attrList As ListView
        Dim attrName As String
        Dim dlg As dlg_msgbox
        Dim i As Integer
        Dim ldapCon As LdapConnection
        Dim objDN As String
        Dim parentForm As Form

        If IsNothing(parentAtt) Then
            parentForm = parentLex
            attrList = parentLex.att
            ldapCon = parentLex.ldapCon
            objDN = parentLex.attObj
        Else
            parentForm = parentAtt
            attrList = parentAtt.att
            ldapCon = parentAtt.ldapCon
            objDN = parentAtt.objDN
        End If
        If attrList.SelectedItems.Count = 0 Then Exit Sub
        If lexv.G_attrSetEmptyWarn Then
            dlg = New dlg_msgbox("Warning", "You are about to set an empty value to " & IIf(attrList.SelectedItems.Count > 1, "attributes", "an attribute") & _
                    ", this might remove existing data from the directory." & vbCrLf & vbCrLf & _
                         "LEX cannot undo this step!" & vbCrLf & vbCrLf & _
                         "Do you want to proceed?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, True, False, parentForm, 365, 140, 0)
            dlg.ShowDialog()
            lexv.G_attrSetEmptyWarn = Not dlg.chk_warning.Checked
            If dlg.DialogResult <> DialogResult.Yes Then Exit Sub
        End If

        listIndex = New Hashtable

		Dim result As DialogResult
		Dim ok As Boolean

		ok = True

		'the first selected occurence of equal attribute names is kept, the other lines are removed
		For i = 0 To attrList.SelectedItems.Count - 1
			If Not listIndex.ContainsKey(attrList.SelectedItems(i).Text) Then
				listIndex.Add(attrList.SelectedItems(i).Text, attrList.SelectedItems(i).Index)
				' A header row becomes the single empty row, so it takes the type information from
				' its first subline.
				If CBool(attrList.SelectedItems(i).Tag And 32) Then
					attrList.SelectedItems(i).SubItems(CLM_SIZE).Tag = attrList.Items(attrList.SelectedItems(i).Index + 1).SubItems(CLM_SIZE).Tag
				End If
				attrList.SelectedItems(i).Font = Nothing
				attrList.SelectedItems(i).ForeColor = G_changedColor
                ' The Tag is replaced, not ORed. All member and header bits go, and only the empty
                ' flag 128 remains.
                attrList.SelectedItems(i).Tag = 128
				attrList.SelectedItems(i).SubItems(1).Text = ""
				attrList.SelectedItems(i).SubItems(CLM_SIZE).Text = 0
				attrList.SelectedItems(i).IndentCount = 0
			End If
		Next

		' Walking backwards keeps the indexes stored in listIndex valid while later rows are
		' removed.
		For i = attrList.Items.Count - 1 To 0 Step -1
			If listIndex.ContainsKey(attrList.Items(i).Text) Then
				If i <> listIndex(attrList.Items(i).Text) Then
					attrList.Items(i).Remove()
				End If
			End If
		Next

		For Each attrName In listIndex.Keys
			result = DialogResult.Retry
			' Retry repeats the same attribute, Abort skips all attributes that are left, and any
			' other failure moves on to the next attribute.
			Do While result = DialogResult.Retry
				If write_empty_attribute(ldapCon, objDN, attrName, parentLex.ldapConInfo.ldapControls, parentForm, listIndex.Count > 1, result) Then
					Exit Do
				Else
					ok = False
					If result = DialogResult.Abort Then Exit For
				End If
			Loop
		Next

		' After any failure the view is reloaded, so it matches the directory again.
		If Not ok Then
			If IsNothing(parentAtt) Then
				' The reload reads the pane that has the focus; under Mono the focus is not yet back
				' from the error message at this point.
				parentLex.att.Focus()
				parentLex.mnu_view_reload_Click(Nothing, Nothing)
			Else
				parentAtt.reload_att()
			End If
		ElseIf IsNothing(parentLex) AndAlso parentAtt.cmpMode Then
			'reload timestamps and values for multi-set empty
			parentAtt.reload_att()
		End If

	End Sub

	''' <summary>
	''' The loop variable is the ByRef parameter itself. On False, emptyItem is the existing
	''' placeholder row. On True it is left on the last row scanned, so callers must not use it.
	''' </summary>
	Public Function noNewEmptyExists(ByVal itemToCheck As ListViewItem, ByRef emptyItem As ListViewItem) As Boolean
		'returns true if no empty line exists yet, otherwise false and the empty line is returned as well

		For Each emptyItem In itemToCheck.ListView.Items
			If emptyItem.Text = itemToCheck.Text AndAlso (emptyItem.Tag And 512) <> 0 Then
				Return False
			End If
		Next

		Return True

	End Function


    Public Function updateLines(ByVal parentLex As lex, ByVal parentList As ListView, ByVal attrName As String, ByVal oldValue As Object, ByVal newValue As Object, _
                                ByVal addFlag As Integer, ByVal friendlyNamesOut As Boolean, ByVal outHex As Boolean, ByVal lstattNovDNsOut As Boolean, ByVal CLM_SIZE_LOCAL As Integer, _
                                ByVal newColor As Boolean, ByVal mustColor As Boolean) As Boolean

        'this function shall update a certain value within the lexview
        'on a failure, we don't make any change
        'this function checks the listview-content with 'oldValue' and updates to 'newValue'
        Dim item As ListViewItem = Nothing
        Dim found As Boolean = False
        Dim subs() As String
        Dim newString As String = Nothing
        Dim aSubItem As ListViewItem.ListViewSubItem
        Dim defaultColor As Color
        Dim dateValue As DateTime


        For Each item In parentList.Items
            ' 304 is 256 Or 32 Or 16, so header rows and empty-attribute rows are never updated.
            If item.Text = attrName AndAlso (item.Tag And 304) = 0 Then
                ' Member lines are matched by old value and single rows by name alone. The first
                ' match wins.
                If CBool(item.Tag And 8) Then
                    If values_different(oldValue, item.SubItems(1).Tag) Then
                        'same attribute, not right value skip
                        Continue For
                    Else
                        found = True
                        Exit For
                    End If
                Else
                    found = True
                    Exit For
                End If
            End If
        Next
        If found Then
            'right now we have to find out what kind of editor was active, textbox, datepicker, checkbox, etc... 
            'so we watch for the lextype.
            Select Case item.SubItems(CLM_SIZE_LOCAL).Tag(0)
                Case 7
                    If timestring_to_datetime(CStr(newValue), dateValue, False, parentLex) Then
                        newString = CStr(dateValue)
                    Else
                        newString = CStr(newValue)
                    End If
                Case 8
                    newString = intervalticks_to_datetime_string(CStr(newValue))
                Case 5
                    If friendlyNamesOut AndAlso G_AttShortDNsList.ContainsKey(item.Text) Then
                        newString = get_rdn_pure(CStr(newValue))
                    Else
                        newString = IIf(lstattNovDNsOut, get_novdn(CStr(newValue)), newValue)
                    End If
                Case 6, 19, 21, 22
                    newString = IIf(outHex, octet_to_hexstr_blank_max(CType(newValue, Byte())), octet_to_ascii_max(CType(newValue, Byte())))
                    ' Binary types set bit 2, and also bit 4 when the value is shown as text
                    ' instead of hex.
                    item.Tag = item.Tag Or 2 Or IIf(outHex, 0, 4)
                Case 9
                    newString = intervalticks_to_interval_string(CLng(newValue))
                Case 17
                    ' The value must have three parts separated by "#", with an epoch number
                    ' first. Anything else is shown unchanged.
                    subs = Split(CStr(newValue), "#")
                    If UBound(subs) = 2 AndAlso epoch_to_datetime(CUInt(subs(0)), dateValue) Then
                        newString = CStr(dateValue) & " #" & subs(1) & "#" & subs(2)
                    Else
                        newString = CStr(newValue)
                    End If
                Case 18
                    If Not sidoctet_to_sidstring(CType(newValue, Byte()), newString) Then
                        newString = octet_to_hexstr_blank_max(CType(newValue, Byte()))
                    End If
                Case 23
                    If Not guidoctet_to_guidstring(CType(newValue, Byte()), newString) Then
                        newString = octet_to_hexstr_blank_max(CType(newValue, Byte()))
                    End If
                Case Else
                    newString = CStr(newValue)
            End Select
            'remove all old flags which can make trouble with add
            item.Tag = item.Tag And (Not 128)
            item.Tag = item.Tag And (Not 64)
            item.Tag = item.Tag And (Not 512)
            item.Tag = item.Tag And (Not 1024)
            item.Tag = item.Tag And (Not 2048)
            item.Tag = item.Tag And (Not 32768)
            'add flag regarding lexcomponent
            item.Tag = item.Tag Or addFlag
            item.SubItems(1).Text = newString
            item.SubItems(1).Tag = newValue
            ' Length is late bound: it counts characters for a string and bytes for a byte array.
            item.SubItems(parentLex.CLM_SIZE).Text = newValue.Length
            If mustColor Then
                item.Font = C_font_system_bold
                item.ForeColor = G_ColorNewObj
            Else
                item.Font = Nothing
                If newColor Then
                    item.ForeColor = G_changedColor
                Else
                    item.ForeColor = defaultColor
                End If
            End If
            'test if bit should be marked
            Select Case addFlag
                ' Flags 8192 and 16384 also append a note to the shown text, which then differs
                ' from the value kept in the Tag.
                Case 8192
                    item.Font = C_font_system_bold
                    item.ForeColor = G_changedColor
                    aSubItem = item.SubItems(1)
                    aSubItem.Text = aSubItem.Text & " (BITS WILL BE ADDED)"
                Case 16384
                    item.Font = C_font_system_bold
                    item.ForeColor = G_changedColor
                    aSubItem = item.SubItems(1)
                    aSubItem.Text = aSubItem.Text & " (BITS WILL BE REMOVED)"
            End Select
            item.Selected = True
            item.Focused = True
            item.ListView.HideSelection = True
        End If
        Return found
    End Function

    Public Function cleanLines(ByVal parentList As ListView, ByVal attrName As String) As Boolean

        'this function removes a placed empty line of the attribute
        'if only one value line is left, the marker line is removed and the value line is unindented
        Dim item As ListViewItem
        Dim item1 As ListViewItem = Nothing
        Dim item2 As ListViewItem = Nothing
        Dim itemE As ListViewItem = Nothing
        Dim valueCount As Integer = 0

        For Each item In parentList.Items
            ' item1 is the placeholder (512) and item2 the expanded header (32). valueCount counts
            ' the value rows, leaving out the placeholder and headers. Example: with a header, two
            ' values and a placeholder, the placeholder goes and the header stays.
            If item.Text = attrName Then
                If item.Tag And 512 Then
                    item1 = item
                ElseIf item.Tag And 32 Then
                    item2 = item
                ElseIf CBool(item.Tag And 16) = False Then
                    valueCount += 1
                    itemE = item
                End If
            End If
        Next

        If Not IsNothing(item1) Then
            item1.Remove()
            ' Removing a row can drop the selection, so the focused row is selected again.
            If Not IsNothing(parentList.FocusedItem) Then parentList.FocusedItem.Selected = True
        End If
        ' With one value left the group is dissolved: the header is removed, bit 8 cleared and the
        ' indent reset.
        If valueCount = 1 AndAlso Not IsNothing(item2) Then
            item2.Remove()
            itemE.Tag = itemE.Tag And (Not 8)
            itemE.IndentCount = 0
        End If

        'was a marker and no more value line, then we can't clean up
        If Not IsNothing(item2) AndAlso valueCount = 0 Then Return False

        Return True

    End Function

	Public Sub reload_lex(parentLex As lex)

		Dim topindex As Integer
		Dim worker As get_att_worker

        ' A hidden main view is not reloaded.
        If Not parentLex.Visible Then Exit Sub

		' TopItem exists only when the list has rows. Its index is passed on so the scroll
		' position is kept.
		If parentLex.att.Items.Count > 0 Then
			topindex = parentLex.att.TopItem.Index
		Else
			topindex = 0
		End If
		worker = New get_att_worker(parentLex, Nothing, parentLex.attObj, parentLex.attObjClass, True, False, False, topindex, False)
		' RunWorkerAsync returns at once, so the list is not rebuilt yet when this sub ends.
		worker.workerThread.RunWorkerAsync()
	End Sub

	Public Sub reload_att(parentAtt As lexatt)

		Dim topindex As Integer
		Dim worker As get_att_worker

		If parentAtt.attLi.Items.Count > 0 Then
			topindex = parentAtt.attLi.TopItem.Index
		Else
			topindex = 0
		End If
		' The reload uses the left list's object. The last argument is True when the right list is
		' the one being edited.
		worker = New get_att_worker(parentAtt.parentLex, parentAtt, parentAtt.objDNLi, parentAtt.objClassLi, True, parentAtt.cmpMode, False, topindex, _
		                                parentAtt.att.Equals(parentAtt.attRe))
		worker.workerThread.RunWorkerAsync()

	End Sub

	Public Function pure_edit_single(parentLex As lex, ByVal objDN As String, ByVal objClass As String, ByVal attrName As String, ByVal CLM_SIZE As Integer, ByVal allowEmpty As Boolean) As dlg_editbox

		'----------------------------------------------------------------------
		' directly works on directory and returns a dlg with one single attribute
		' only used from Search
		'----------------------------------------------------------------------

		Dim dlgmsgbox As dlg_msgbox
		Dim dialogEdit As dlg_editbox
		Dim errmsg As String
		Dim LEXtype As Integer
		Dim ldapSch As String
		Dim srequest As SearchRequest = Nothing
		Dim sdr As SearchResponse = Nothing
		Dim hashtAttVals As New Hashtable(ciComparer)
		Dim binZero As Boolean
		Dim item As ListViewItem
		Dim dirAtt As DirectoryAttribute
		Dim myVals() As Object
		Dim ok As Boolean
		Dim saclOk As Boolean
        Dim sdf As SecurityDescriptorFlagControl
        Dim gotDacl As Boolean
        Dim gotSacl As Boolean
        Dim gotOG As Boolean
        Dim secFlags As SecurityMasks
        Dim dlgMsg As dlg_msgbox
        Dim resultSID As String
        Dim curSID As Security.Principal.SecurityIdentifier
        Dim primaryGroupSid As Security.Principal.SecurityIdentifier
        Dim dlgMsg1 As dlg_msgbox

		ReDim myVals(-1)
		errmsg = ""

		ok = True
		saclOk = True

		Try

            ' A base-scope search for only the requested attribute returns at most one entry.
            srequest = New SearchRequest(objDN, _
                 "(objectClass=*)", _
                  SearchScope.Base, _
                  New String() {attrName})
            add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
            sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
            If sdr.ResultCode <> ResultCode.Success Then
                errmsg = tidyError(sdr)
                Exit Try
            End If
			If sdr.Entries.Count = 0 Then
				errmsg = "Object <" & objDN & "> not found"
				Exit Try
			End If

            ' Option Compare Text makes this comparison ignore case, so any spelling of
            ' ntSecurityDescriptor matches. An entry with no attributes means the descriptor was
            ' withheld as a whole, so its parts are probed one by one below.
            If sdr.Entries(0).Attributes.Count = 0 AndAlso attrName.ToLower() = "ntsecurityDescriptor" Then
                'there is no attribute - probably a maxrights problem
                secFlags = SecurityMasks.None
                Try
                    'see if we have a right to access the current dacl
                    srequest = New SearchRequest(objDN, _
                        "(objectClass=*)", _
                        SearchScope.Base, _
                        New String() {attrName})
                    add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
                    sdf = New SecurityDescriptorFlagControl(SecurityMasks.Dacl)
                    ' The control is not critical, so a server that does not support it still
                    ' answers the search instead of failing it.
                    sdf.IsCritical = False
                    srequest.Controls.Add(sdf)
                    sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
                    gotDacl = (sdr.ResultCode = ResultCode.Success AndAlso sdr.Entries.Count > 0 AndAlso sdr.Entries(0).Attributes.Count > 0)
                    If Not gotDacl Then
                        ' no right to see the dacl, but maybe we can take ownership
                        dlgMsg = New dlg_msgbox("LEX Error", "Could not access the current permission settings fo this object. You might have the privilege to take ownership to re-gain control of the permission settings, but that cannot be determined." & vbCrLf & vbCrLf & "Do you want to take ownership?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, parentLex, 380, 135, 55)
                        ' Ownership is offered only when the DACL could not be read. On success
                        ' the DACL read is tried once more.
                        If dlgMsg.ShowDialog() = DialogResult.Yes Then
                            'try to set owner to current user
                            curSID = Nothing : primaryGroupSid = Nothing : resultSID = ""
                            If get_my_sid(parentLex, curSID, primaryGroupSid, resultSID) AndAlso _
                                set_ad_owner(parentLex, objDN, curSID, primaryGroupSid, resultSID) Then
                                'if success, retry to read the dacl, else leave as is with no access
                                srequest = New SearchRequest(objDN, _
                                    "(objectClass=*)", _
                                    SearchScope.Base, _
                                    New String() {attrName})
                                add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
                                sdf = New SecurityDescriptorFlagControl(SecurityMasks.Dacl)
                                sdf.IsCritical = False
                                srequest.Controls.Add(sdf)
                                sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
                                gotDacl = (sdr.ResultCode = ResultCode.Success AndAlso sdr.Entries.Count > 0 AndAlso sdr.Entries(0).Attributes.Count > 0)
                            Else
                                dlgMsg1 = New dlg_msgbox("LEX Error", "Could not take ownership." & vbCrLf & vbCrLf & "Error message was:", resultSID, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 380, 190, 65)
                                ' This is shown without ShowDialog, so the error stays open while
                                ' the SACL and owner probes go on.
                                dlgMsg1.Visible = True
                            End If
                        End If
                    End If
                    'see if we have a right to access the sacl
                    srequest = New SearchRequest(objDN, _
                        "(objectClass=*)", _
                        SearchScope.Base, _
                        New String() {attrName})
                    add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
                    sdf = New SecurityDescriptorFlagControl(SecurityMasks.Sacl)
                    sdf.IsCritical = False
                    srequest.Controls.Add(sdf)
                    sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
                    gotSacl = (sdr.ResultCode = ResultCode.Success AndAlso sdr.Entries.Count > 0 AndAlso sdr.Entries(0).Attributes.Count > 0)
                    'see if we have a right to access owner or group
                    srequest = New SearchRequest(objDN, _
                        "(objectClass=*)", _
                        SearchScope.Base, _
                        New String() {attrName})
                    add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
                    sdf = New SecurityDescriptorFlagControl(SecurityMasks.Owner Or SecurityMasks.Group)
                    sdf.IsCritical = False
                    srequest.Controls.Add(sdf)
                    sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
                    gotOG = (sdr.ResultCode = ResultCode.Success AndAlso sdr.Entries.Count > 0 AndAlso sdr.Entries(0).Attributes.Count > 0)
                    'finally set the flags accordingly to the access rights
                    ok = gotDacl
                    saclOk = gotSacl
                    If gotDacl Then secFlags = secFlags Or SecurityMasks.Dacl
                    If gotSacl Then secFlags = secFlags Or SecurityMasks.Sacl
                    If gotOG Then secFlags = secFlags Or SecurityMasks.Owner Or SecurityMasks.Group
                    'now construct a request with only the rights to edit inside
                    srequest = New SearchRequest(objDN, _
                        "(objectClass=*)", _
                        SearchScope.Base, _
                        New String() {attrName})
                    add_ldapcontrols(srequest, parentLex.ldapConInfo.ldapControls)
                    ' The final read asks only for the descriptor parts the probes above could
                    ' read. If none could be read, the mask stays SecurityMasks.None.
                    sdf = New SecurityDescriptorFlagControl(secFlags)
                    sdf.IsCritical = False
                    srequest.Controls.Add(sdf)
                    sdr = CType(parentLex.ldapCon.SendRequest(srequest), SearchResponse)
                Catch ex As Exception
                End Try
            End If
            For Each dirAtt In sdr.Entries(0).Attributes.Values
                If dirAtt.Count > 0 Then
                    If TypeOf dirAtt(0) Is Byte() Then
                        get_attribute_octets(dirAtt, myVals, True)
                        binZero = True
                    Else
                        get_attribute_values(dirAtt, myVals, True)
                        binZero = False
                    End If
                End If
                hashtAttVals.Add(dirAtt.Name, myVals)
            Next
			If Not hashtAttVals.ContainsKey(attrName) Then
				errmsg = "Attribute <" & attrName & "> not found"
				Exit Try
			End If

		Catch ex As Exception
			errmsg = tidyError(ex)
		End Try

		If errmsg = "" Then

			If lexv.G_schema(parentLex.schIdx)(6).ContainsKey(attrName) Then
				ldapSch = lexv.G_schema(parentLex.schIdx)(6)(attrName)(0)
				LEXtype = lex_type(parentLex.dirType, attrName, ldapSch)
			ElseIf binZero Then
				ldapSch = "???"
				LEXtype = 6
			Else
				ldapSch = "???"
				LEXtype = lex_type(parentLex.dirType, attrName, "???")
			End If
			item = New ListViewItem(attrName)
            item.Tag = 0
            ' Six empty columns make indexes 1 to 6 valid, so CLM_SIZE must not exceed 6.
            item.SubItems.AddRange(New String() {"", "", "", "", "", ""})
            ' Only the first value is handed to the editor.
            item.SubItems(1).Tag = hashtAttVals(attrName)(0)
			item.SubItems(CLM_SIZE).Tag = New Object() {LEXtype, ldapSch}
			dialogEdit = New dlg_editbox(parentLex, Nothing, Nothing, objDN, item, objClass, CLM_SIZE, False, ok, saclOk)
			Return dialogEdit
		Else
			dlgmsgbox = New dlg_msgbox("LEX Error", _
					 "Could not read data from the directory. Maybe you have no rights to access the permission configuration." & vbCrLf & vbCrLf & _
					 "Error message was:", errmsg, _
					 MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 380, 190, 65)
			dlgmsgbox.ShowDialog()
			' Callers get Nothing after the error message and must check for it.
			Return Nothing
		End If
	End Function

End Module
