' Handles the attribute form's context-menu actions, in-place value editing and layout events.
' Copying turns the selected attribute rows into shared globals (formatted values, raw values and
' attribute type), plus newline-joined text for the Windows clipboard. Hex and multi-value toggles
' act on one list and, where the code calls for it, are mirrored onto the other list. The in-place
' editor commits on leave or Enter and cancels on Escape, with keySuppress carrying the key
' handled in KeyDown over to KeyPress. Once paintComplete is set, the resize, splitter and column
' events keep column 1 filling the spare width and record window size, splitter position and
' column widths in globals.
Option Compare Text

Partial Public Class lexatt
    Inherits System.Windows.Forms.Form


    '/////////////////////////////////////////////
    '// Copy values to clipboard
    '/////////////////////////////////////////////
    Private Sub ctx_att_copy_value_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctx_att_copy_value.Click
        ' str_clip collects the text for the Windows clipboard; De holds the attribute name that
        ' every selected row must share.
        Dim str_clip, De As String
        Dim i, j As Integer
        Dim lvi As ListViewItem

        '/////////////////////////////////////////////
        '// check pre-conditions
        '/////////////////////////////////////////////

        If att.SelectedItems.Count = 1 Then

            ' i is still 0 here, so this tests the single selected row; any bit of the mask 1920
            ' in its Tag ends the copy silently, with no message shown.
            If att.SelectedItems(i).Tag And 1920 Then
                ' protected, computed or marked item
                Exit Sub
            End If

        ElseIf att.SelectedItems.Count > 1 Then
            De = att.SelectedItems(0).Text

            For i = 0 To att.SelectedItems.Count - 1
                ' And binds tighter than Or, so this reads Text <> De Or (Tag And 1920). Under
                ' Option Compare Text the name test is case-insensitive, and one differing row or
                ' one flagged row rejects the whole selection.
                If att.SelectedItems(i).Text <> De Or att.SelectedItems(i).Tag And 1920 Then
                    ' only one attribute selected can be copied
                    Dim dlg_msgb As New dlg_msgbox("LEX Clipboard", "You can only copy values from ONE attribute into the clipboard.", "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 115, LoadPOS.DEFAULT)
                    dlg_msgb.ShowDialog()
                    Exit Sub
                End If
            Next

            For i = 0 To att.SelectedItems.Count - 1
                ' A row with bit 32 is a multi-value header; a multi-row selection containing one
                ' is refused, and only a lone header selection takes the header path below.
                If att.SelectedItems(i).Tag And 32 Then
                    ' multivalue marked!
                    Dim dlg_msgb As New dlg_msgbox("LEX Clipboard", "You can only mark the header line of a multivalue OR several data lines, not both.", "", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, False, False, Me, 325, 115, LoadPOS.DEFAULT)

                    dlg_msgb.ShowDialog()

                    Exit Sub
                End If
            Next

        End If

        '/////////////////////////////////////////////
        '// Process copy operation to values to clipboard
        '/////////////////////////////////////////////

        str_clip = ""

        ' The first selected row's name goes to the shared global; in the header path it also
        ' bounds the walk over the rows that follow.
        G_clipboardAttName = att.SelectedItems(0).Text
        If att.SelectedItems.Count > 1 Then 'several attributes selected (single or multi-value)
            ' ReDim to -1 gives empty arrays, so the loop can grow them one slot at a time with
            ' UBound + 1.
            ReDim G_clipboard(-1)
            ReDim G_clipboardRaw(-1)
            ' The type is read from the first selected row only; the checks above ensure all rows
            ' share its attribute name.
            G_clipboardAttType = att.SelectedItems(0).SubItems(CLM_SIZE).Tag(0)
            For i = 0 To att.SelectedItems.Count - 1
                lvi = att.SelectedItems(i)
                ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                ' Each row adds its formatted value to G_clipboard and its raw SubItems(1).Tag to
                ' G_clipboardRaw at the same index, so the two arrays stay equal in length; only
                ' the formatted form reaches the text.
                G_clipboard(UBound(G_clipboard)) = value_string(parentLex, lvi.Text, lvi.SubItems(1).Tag, lvi.Tag, lvi.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                G_clipboardRaw(UBound(G_clipboardRaw)) = lvi.SubItems(1).Tag
                ' Lines are joined with vbNewLine, with none before the first: rows "a", "b" and
                ' "c" give "a" & vbNewLine & "b" & vbNewLine & "c".
                str_clip = str_clip & IIf(i = 0, "", vbNewLine) & G_clipboard(UBound(G_clipboard))
            Next
        Else ' single multi-value attribute selected?

            lvi = att.SelectedItems(0)

            ' A selected header row (bit 32) is expanded to the data rows that follow it in the
            ' list.
            If lvi.Tag And 32 Then
                ReDim G_clipboard(-1)
                ReDim G_clipboardRaw(-1)
                ' The walk starts on the row after the header and stops at the list end or at the
                ' first row whose name differs. For example, a header at index 4 with rows 5 to 7
                ' of the same name and row 8 of another gives three values, and j = 5 keeps a
                ' newline off row 5.
                j = lvi.Index + 1
                i = j
                Do While i < lvi.ListView.Items.Count AndAlso lvi.ListView.Items(i).Text = G_clipboardAttName
                    lvi = lvi.ListView.Items(i)
                    ' This is reassigned on each row, so the last collected row sets the type; if
                    ' no row follows the header, the arrays stay empty and the type keeps its
                    ' earlier value.
                    G_clipboardAttType = lvi.SubItems(CLM_SIZE).Tag(0)
                    ReDim Preserve G_clipboard(UBound(G_clipboard) + 1)
                    ReDim Preserve G_clipboardRaw(UBound(G_clipboardRaw) + 1)
                    G_clipboard(UBound(G_clipboard)) = value_string(parentLex, lvi.Text, lvi.SubItems(1).Tag, lvi.Tag, lvi.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(UBound(G_clipboardRaw)) = lvi.SubItems(1).Tag
                    str_clip = str_clip & IIf(i = j, "", vbNewLine) & G_clipboard(UBound(G_clipboard))
                    i = i + 1
                Loop
            ElseIf (lvi.Tag And 16) = 0 Then ' single value attribute selected?

                ReDim G_clipboard(0)
                ReDim G_clipboardRaw(0)
                ' Without a size tag there is no type to read, so the globals hold one empty entry
                ' with type 0 and the Windows clipboard is only cleared.
                If IsNothing(lvi.SubItems(CLM_SIZE).Tag) Then
                    ' computed, missing, rendered empty...
                    G_clipboardAttType = 0
                    G_clipboard(0) = ""
                    G_clipboardRaw(0) = ""
                    str_clip = ""
                Else
                    G_clipboardAttType = lvi.SubItems(CLM_SIZE).Tag(0)
                    G_clipboard(0) = value_string(parentLex, lvi.Text, lvi.SubItems(1).Tag, lvi.Tag, lvi.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(0) = lvi.SubItems(1).Tag
                    str_clip = G_clipboard(0)
                End If
            Else ' multi-value rendered one line
                ' Here SubItems(1).Tag is itself an array of values, so both global arrays are
                ' sized to match it and each element is formatted on its own.
                ReDim G_clipboard(UBound(lvi.SubItems(1).Tag))
                ReDim G_clipboardRaw(UBound(lvi.SubItems(1).Tag))
                G_clipboardAttType = lvi.SubItems(CLM_SIZE).Tag(0)
                For i = 0 To UBound(lvi.SubItems(1).Tag)
                    G_clipboard(i) = value_string(parentLex, lvi.Text, lvi.SubItems(1).Tag(i), lvi.Tag, lvi.SubItems(CLM_SIZE).Tag(0), outFriendlyNames, outNovDNs, True)
                    G_clipboardRaw(i) = lvi.SubItems(1).Tag(i)
                    str_clip = str_clip & IIf(i = 0, "", vbNewLine) & G_clipboard(i)
                Next
            End If
        End If

        ' copy text to Windows clipboard
        Clipboard.Clear()
        ' dont copy empty strings
        If Not IsNothing(str_clip) AndAlso str_clip.Length > 0 Then
            ' Clipboard.Clear runs in every case, so an empty result still leaves the Windows
            ' clipboard cleared; Clipboard.SetText rejects an empty string.
            Clipboard.SetText(str_clip)
        End If

    End Sub

    '/////////////////////////////////////////////
    '// Toggle hex - lower left attribute window
    '/////////////////////////////////////////////
    Private Sub ctx_att_hex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctx_att_hex.Click
        Dim lvi As ListViewItem
        ' Bit 2 allows the toggle and the value of bit 4 is passed on; the left list is always
        ' checked, the right one only in comparison mode, each by its own Tag.
        If attLi.SelectedItems(0).Tag And 2 Then ' can be toggled
            lvi = attLi.SelectedItems(0)
            toggle_att_hex(lvi, attLi.SelectedItems(0).Tag And 4, CLM_SIZE)
        End If
        If cmpMode Then
            If attRe.SelectedItems(0).Tag And 2 Then ' can be toggled
                lvi = attRe.SelectedItems(0)
                toggle_att_hex(lvi, attRe.SelectedItems(0).Tag And 4, CLM_SIZE)
            End If
        End If
    End Sub

    '/////////////////////////////////////////////
    '// Toggle multi value attribute - 
    '/////////////////////////////////////////////
    Private Sub ctx_att_multi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctx_att_multi.Click
        Dim inspectedAttName As String
        Dim lvi As ListViewItem

        '/////////////////////////////////////////////
        '// inspected item
        '/////////////////////////////////////////////

        If attLi.Focused Then

            ' Bit 8 allows the toggle and the value of bit 16 is passed on; the focused list
            ' leads, and its attribute name is reused so the other list toggles the same
            ' attribute.
            If attLi.SelectedItems(0).Tag And 8 Then ' can be toggled

                inspectedAttName = get_items_attributename(Me, attLi.SelectedItems(0))
                lvi = attLi.SelectedItems(0)
                ' Not (Not attUseSchemaLi OrElse cmpMode) equals attUseSchemaLi AndAlso Not
                ' cmpMode, so in comparison mode this argument is always False.
                toggle_att_multi(lvi, inspectedAttName, attLi.SelectedItems(0).Tag And 16, outHex, Not (Not attUseSchemaLi OrElse cmpMode), attSortColumn, True, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE)

                If cmpMode Then
                    If attRe.SelectedItems(0).Tag And 8 Then ' can be toggled
                        ' othersAreChanging is True only while the mirrored list is being toggled,
                        ' and is reset right after that call.
                        othersAreChanging = True
                        lvi = attRe.SelectedItems(0)
                        toggle_att_multi(lvi, inspectedAttName, attRe.SelectedItems(0).Tag And 16, outHex, Not (Not attUseSchemaRe OrElse cmpMode), attSortColumn, True, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE)
                        othersAreChanging = False
                    End If

                    ' clear all bullets for other side
                    compare_objects(Me)

                End If
            End If
        Else
            '/////////////////////////////////////////////
            '// other item
            '/////////////////////////////////////////////
            If attRe.SelectedItems(0).Tag And 8 Then ' can be toggled

                ' This branch runs whenever attLi lacks focus and, unlike the one above, mirrors
                ' onto attLi and calls compare_objects without testing cmpMode.
                inspectedAttName = get_items_attributename(Me, attRe.SelectedItems(0))
                lvi = attRe.SelectedItems(0)
                toggle_att_multi(lvi, inspectedAttName, attRe.SelectedItems(0).Tag And 16, outHex, Not (Not attUseSchemaRe OrElse cmpMode), attSortColumn, True, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE)

                If attLi.SelectedItems(0).Tag And 8 Then ' can be toggled
                    othersAreChanging = True
                    lvi = attLi.SelectedItems(0)
                    toggle_att_multi(lvi, inspectedAttName, attLi.SelectedItems(0).Tag And 16, outHex, Not (Not attUseSchemaLi OrElse cmpMode), attSortColumn, True, outNovDNs, outFriendlyNames, parentLex, CLM_SIZE)
                    othersAreChanging = False
                End If

                ' clear all bullets for other side
                compare_objects(Me)

            End If
        End If
    End Sub

    '/////////////////////////////////////////////
    '// In place edit - lost focus
    '/////////////////////////////////////////////
    Private Sub txt_edit_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_edit.Leave
        If inPlaceEdit Then
            ' Losing focus commits the edit (True), just as Enter does; only Escape passes False.
            close_inplace_edit(Me, True)
        End If
    End Sub

    '/////////////////////////////////////////////
    '// In place edit - special keys
    '/////////////////////////////////////////////
    Private Sub txt_edit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_edit.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                close_inplace_edit(Me, False)
                ' KeyPress still follows KeyDown for Escape and Enter, so this flag tells
                ' txt_edit_KeyPress to swallow that one character.
                keySuppress = True
            Case Keys.Enter
                close_inplace_edit(Me, True)
                keySuppress = True
        End Select
    End Sub

    '/////////////////////////////////////////////
    '// In place edit - control field type
    '/////////////////////////////////////////////
    Private Sub txt_edit_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_edit.KeyPress
        If keySuppress Then
            ' handled above, supress here!
            e.Handled = True
            ' The flag is cleared after one use, so only the keystroke that closed the editor is
            ' swallowed.
            keySuppress = False
        End If
        ' With the caret at 0, no selection and a leading "-", every key is blocked, because
        ' anything typed would land before the minus; otherwise any character that is neither
        ' digit nor control is blocked, except "-".
        If inPlaceNumeric Then
            ' control field type:
            ' allow just one minus at left most char
            If DirectCast(sender, TextBox).SelectionStart = 0 And DirectCast(sender, TextBox).SelectionLength = 0 And Microsoft.VisualBasic.Left(DirectCast(sender, TextBox).Text, 1) = "-" Then
                ' catch: no more minus
                e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) And Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(8) Then
                ' "-" passes only at caret 0. For example, "12" with the caret at 0 accepts "-" to
                ' give "-12", and typing "5" at position 0 afterwards is refused by the first
                ' test.
                If DirectCast(sender, TextBox).SelectionStart = 0 AndAlso e.KeyChar = "-" Then
                    ' minus is allowed (at left-most char)
                Else
                    ' all others:
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    '/////////////////////////////////////////////
    '// Resize form, resize in place editor
    '/////////////////////////////////////////////
    Private Sub lexatt_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If inPlaceEdit Then
            ' The editor box follows the selected row on every resize, even before paintComplete
            ' is set.
            place_edit_box_att(Me, att.SelectedItems(0))
        End If
        If Not paintComplete Then Exit Sub

        '
        ' just for comparison screen for expanding ascii column
        '
        If Not cmpMode Then Exit Sub
        Dim i As Integer
        ' Column 1 gets what is left after the other columns and, when the vertical bar shows, the
        ' bar width plus 5. For example, with a list 600 wide, other columns of 100, 80 and 60 and
        ' a bar of 17: 22 + 240 = 262, so column 1 becomes 338.
        Dim intWidth As Integer = IIf(scroll_bar_visible(attRe), SystemInformation.VerticalScrollBarWidth + 5, 0)

        For i = 0 To attRe.Columns.Count - 1
            If i = 1 Then Continue For
            intWidth = intWidth + attRe.Columns(i).Width
        Next
        attRe.Columns(1).Width = attRe.Width - intWidth

    End Sub

    ' handled differently
    Private Sub lexatt_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged

        Dim i As Integer
        ' The old widthOut is kept so that a change made by auto_adjust_width can be detected.
        Dim intWidthOut As Integer = widthOut

        If Not paintComplete Then Exit Sub

        '
        ' resize form in ascii property: just widen last column no scroll bar
        '
        ' only left item
        If outText And autoWidth Then

            auto_adjust_width() 'expands widthOut

            If widthOut <> intWidthOut Then 'increase?
                ' re-display text
                timer_redraw_ascii.Stop()
                ' Stopping and re-enabling restarts the timer's full interval, so a quick run of
                ' size changes ends in one redraw after the last of them.
                timer_redraw_ascii.Enabled = False
                timer_redraw_ascii.Enabled = True
                timer_redraw_ascii.Start()
            End If


        End If

        '
        ' just for comparison screen
        '
        If paintComplete Then
            If cmpMode Then
                ' Comparison and single windows keep separate globals; only a Normal window stores
                ' its size, Maximized sets only the flag, and a minimized window clears the flag
                ' while keeping the stored size.
                If Me.WindowState = FormWindowState.Normal Then 'changed?
                    'update global settings
                    G_cmpWindowMax = False
                    G_cmpWindowWidth = Width
                    G_cmpWindowHeight = Height
                ElseIf Me.WindowState = FormWindowState.Maximized Then
                    G_cmpWindowMax = True
                Else
                    G_cmpWindowMax = False
                End If
            Else
                If Me.WindowState = FormWindowState.Normal Then 'changed?
                    'update global settings
                    G_attWindowMax = False
                    G_attWindowWidth = Width
                    G_attWindowHeight = Height
                ElseIf Me.WindowState = FormWindowState.Maximized Then
                    G_attWindowMax = True
                Else
                    G_attWindowMax = False
                End If
            End If

            ' just for comparison screen, -1 because of last column
            Dim intWidth As Integer = IIf(scroll_bar_visible(attLi), SystemInformation.VerticalScrollBarWidth + 5, 0)

            ' This fitting of attLi column 1 runs in both modes, unlike the attRe fitting in
            ' lexatt_Resize.
            For i = 0 To attLi.Columns.Count - 1
                If i = 1 Then Continue For
                intWidth = intWidth + attLi.Columns(i).Width
            Next

            attLi.Columns(1).Width = attLi.Width - intWidth

        End If

    End Sub

    '/////////////////////////////////////////////
    '// Split Panel moved
    '/////////////////////////////////////////////
    Private Sub pnl_split_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles pnl_split.SplitterMoved
        '
        ' just for comparison screen, -1 because of last column
        '
        If Not paintComplete Then Exit Sub

        '
        ' just for comparison screen for expanding ascii column
        '
        If Not cmpMode Then Exit Sub

        Dim i As Integer

        ' The new splitter position is stored, then column 1 of both lists is refitted, because
        ' the splitter changes both list widths.
        G_cmpWindowSplitter = pnl_split.SplitterDistance

        Dim intWidth As Integer = IIf(scroll_bar_visible(attLi), SystemInformation.VerticalScrollBarWidth + 5, 0)

        For i = 0 To attLi.Columns.Count - 1
            If i = 1 Then Continue For
            intWidth = intWidth + attLi.Columns(i).Width
        Next

        attLi.Columns(1).Width = attLi.Width - intWidth

        intWidth = IIf(scroll_bar_visible(attRe), SystemInformation.VerticalScrollBarWidth + 5, 0)

        For i = 0 To attRe.Columns.Count - 1
            If i = 1 Then Continue For
            intWidth = intWidth + attRe.Columns(i).Width
        Next

        attRe.Columns(1).Width = attRe.Width - intWidth

    End Sub

    ''' <summary>
    ''' One handler serves both lists, yet it stores only attLi widths and only outside comparison
    ''' mode; ListView also raises this event for widths set in code, such as the column 1 fitting
    ''' above.
    ''' </summary>
    Private Sub att_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles attLi.ColumnWidthChanged, attRe.ColumnWidthChanged
        If Not paintComplete Then Exit Sub 'just callback encountered

        ' Any open in-place edit is committed before widths are recorded, since its box was placed
        ' for the old column layout.
        If inPlaceEdit Then close_inplace_edit(Me, True)

        Dim i As Integer

        If Not cmpMode Then

            For i = 0 To attLi.Columns.Count - 1 'changed column?

                If attUseSchemaLi Then
                    ' Every attLi column is copied, not just the changed one, into the schema or
                    ' the plain width array, chosen by attUseSchemaLi.
                    G_attWindowColumnsSchema(i) = attLi.Columns(i).Width
                Else
                    G_attWindowColumnsPure(i) = attLi.Columns(i).Width
                End If

            Next
        End If

    End Sub

End Class
