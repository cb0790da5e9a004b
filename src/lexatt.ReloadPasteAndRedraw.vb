' Option Compare Text makes the plain string comparisons in this file case-insensitive. The rest
' of the lexatt form code keeps the add and remove buttons in step with the selections of the two
' attribute lists on a repeating timer. It reloads those lists through a background worker and
' pastes clipboard values into one attribute over LDAP. It also formats the combined text view.
' pasteAttribute ends by calling reload_att, which refuses to start while attWorking is set.
' redraw_ascii runs only once attLi holds items, so it is started through the one-shot
' timer_redraw_ascii.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Public Class lexatt
    Inherits System.Windows.Forms.Form


    'Handle for the connection instance to LDAP, handed over by the parent window

    Private Sub timer_ro_buttons_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_ro_buttons.Tick
        ' canDelete is computed for the left list, then reset and reused for the right list, so
        ' the two sides never share a result.
        Dim canDelete As Boolean = False
        Dim i As Integer
        Dim sAttName_left As String
        Dim sAttName_right As String

        'left side to start with
        For i = 0 To attLi.SelectedItems.Count - 1
            ' An item counts as removable only if neither the &H100 nor the &H400 bit of its Tag
            ' is set. For example, a Tag of &H140 gives &H100 here and is not removable, while
            ' &H040 gives 0 and is. A single removable item is enough to enable removal.
            If (attLi.SelectedItems(i).Tag And &H500) = 0 Then
                'found at least one editable item
                canDelete = True
                Exit For
            End If
        Next

        btn_add_attribute_li.Enabled = Not G_readonlyLEX

        ' Adding a member needs exactly one selected item whose Tag has the &H40 bit clear. The
        ' schema test then disables it only when a schema is loaded, the attribute is listed in
        ' G_schema(schIdx)(6) and that entry's element (1) is True. This is the same flag that
        ' makes pasteAttribute skip its merge prompt.
        If attLi.SelectedItems.Count = 1 Then
            sAttName_left = get_items_attributename(Me, attLi.SelectedItems(0))

            btn_add_member_li.Enabled = If(Not G_readonlyLEX AndAlso (attLi.SelectedItems(0).Tag And &H40) = 0,
                                           If(Not gotSchemaLi OrElse Not G_schema(schIdx)(6).ContainsKey(sAttName_left) OrElse Not G_schema(schIdx)(6)(sAttName_left)(1),
                                           True,
                                           False),
                                        False)

            btn_att_remove_li.Enabled = If(Not G_readonlyLEX AndAlso canDelete,
                                        True,
                                        False)
        Else
            ' With zero or several selected items, adding a member is always disabled. Removal
            ' still depends on at least one removable item among the selection.
            btn_add_member_li.Enabled = False
            btn_att_remove_li.Enabled = If(Not G_readonlyLEX AndAlso attLi.SelectedItems.Count <> 0 AndAlso canDelete,
                                        True,
                                        False)
        End If

        'right side
        canDelete = False
        For i = 0 To attRe.SelectedItems.Count - 1
            If (attRe.SelectedItems(i).Tag And &H500) = 0 Then
                'found at least one editable item
                canDelete = True
                Exit For
            End If
        Next

        btn_add_attribute_re.Enabled = Not G_readonlyLEX

        If attRe.SelectedItems.Count = 1 Then
            sAttName_right = get_items_attributename(Me, attRe.SelectedItems(0))

            btn_add_member_re.Enabled = If(Not G_readonlyLEX AndAlso (attRe.SelectedItems(0).Tag And &H40) = 0,
                                           If(Not gotSchemaRe OrElse Not G_schema(schIdx)(6).ContainsKey(sAttName_right) OrElse Not G_schema(schIdx)(6)(sAttName_right)(1),
                                           True,
                                           False),
                                        False)

            btn_att_remove_re.Enabled = If(Not G_readonlyLEX AndAlso canDelete,
                                        True,
                                        False)
        Else
            btn_add_member_re.Enabled = False
            btn_att_remove_re.Enabled = If(Not G_readonlyLEX AndAlso attRe.SelectedItems.Count <> 0 AndAlso canDelete,
                                        True,
                                        False)
        End If

        ' When filter blinking is on, each tick swaps the filter button image between the bold and
        ' plain icons for each side whose filter mode is not none. The right side is only
        ' considered in compare mode. blinkIsRed flips on every tick even if no image changed.
        If G_filterBlink Then
            If ldapConInfoLi.ldapAttrFilterMode <> ldapFltMode.none Then
                btn_filter_l.Image =
                    If(blinkIsRed,
                       My.Resources.Cmd_FilterBold,
                       My.Resources.Cmd_Filter)
            End If

            If cmpMode AndAlso ldapConInfoRe.ldapAttrFilterMode <> ldapFltMode.none Then
                btn_filter_r.Image =
                    If(blinkIsRed,
                       My.Resources.Cmd_FilterBold,
                       My.Resources.Cmd_Filter)
            End If
            blinkIsRed = Not blinkIsRed
        End If
    End Sub

    Private Sub timer_redraw_ascii_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_redraw_ascii.Tick
        ' Stopping first makes this timer fire once per start, so redraw_ascii runs a single time
        ' after the delay and not on every interval.
        timer_redraw_ascii.Stop()
        timer_redraw_ascii.Enabled = False
        redraw_ascii()
    End Sub

    Public Sub reload_att()
        ' The guard stops a second get_att_worker from starting while one is still filling the
        ' lists.
        If attWorking Then Exit Sub

        If inPlaceEdit Then
            close_inplace_edit(Me, True)
        End If

        Dim lastPos As Integer
        ' The index of the top visible row is handed to the worker so the scroll position can be
        ' restored. An empty list uses 0 because TopItem is Nothing when there are no items.
        If att.Items.Count > 0 Then
            lastPos = att.TopItem.Index
        Else
            lastPos = 0
        End If
        Dim ga As get_att_worker = New get_att_worker(parentLex, Me, objDNLi, objClassLi, True, cmpMode, False, lastPos, att.Equals(attRe))

        ' The lists and text view are cleared before the worker starts, so its results fill empty
        ' controls. The right list is only cleared in compare mode.
        attLi.Items.Clear()
        If cmpMode Then
            attRe.Items.Clear()
        End If
        txtatt.Text = ""
        ga.workerThread.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' The paste needs a non-empty clipboard, either the internal G_clipboardRaw array or system
    ''' text, and exactly one selected item in att. The attribute name of that item replaces
    ''' G_clipboardAttName as the target. With no item or several selected, nothing is written.
    ''' </summary>
    Private Sub pasteAttribute(ByVal ldapCon As LdapConnection, ByVal objDN As String, _
                                   ByVal schIdx As Integer, ByVal gotSchema As Boolean, ByVal dirType As Integer, ByVal linkedAttrsHandling As Boolean)
        Dim writeResult As DialogResult
        'check whether there is a matching attribute in the clipboard
        Dim clipBoardAttr As String = G_clipboardAttName

        Dim msgboxEdit As dlg_msgbox_multiedit = New dlg_msgbox_multiedit(Me)
        Dim res As DialogResult
        Dim i As Integer
        Dim searchReq As SearchRequest = Nothing
        Dim searchResp As SearchResponse = Nothing
        Dim hasAttribute As Boolean = False
        Dim avalue As Object = Nothing

        Dim targetListView As ListView

        Dim aValues(-1) As String, abValues(-1)() As Byte
        Dim modValues As Collections.Hashtable



        targetListView = If(att.Equals(attLi), attRe, attLi)

        'Check clipboard type
        If clipBoardisLexed() Then
            'lexed
            If G_clipboardRaw.Length = 0 Then
                Exit Sub
            End If
        Else
            'not lexed
            If My.Computer.Clipboard.GetText().Length = 0 Then
                Exit Sub
            End If
        End If


        'get the attribute to be searched for in the target
        If att.SelectedItems.Count = 1 Then
            clipBoardAttr = get_items_attributename(Me, att.SelectedItems(0))

            ' This base-scope search asks only for attribute types, which is enough to learn
            ' whether the object already holds the attribute without fetching its values.
            searchReq = New SearchRequest(objDN, "(objectClass=*)", System.DirectoryServices.Protocols.SearchScope.Base, clipBoardAttr)
            searchReq.TypesOnly = True
            searchResp = ldapCon.SendRequest(searchReq)

            If searchResp.Entries.Count > 0 Then
                If searchResp.Entries(0).Attributes.Count > 0 Then
                    hasAttribute = True
                End If
            End If

            If hasAttribute Then
                'check whether the attribute is singlevalued
                If gotSchema AndAlso G_schema(schIdx)(6).Contains(clipBoardAttr) AndAlso G_schema(schIdx)(6)(clipBoardAttr)(1) Then
                    res = Windows.Forms.DialogResult.OK
                Else
                    msgboxEdit.lbl.Text = _
                        "The attribute you want to paste already contains a value. For single valued attributes, the old values will be overwritten by the new ones. " & vbCrLf & vbCrLf & _
                        "Please configure the write behaviour for multivalued attributes:"
                    msgboxEdit.rdb_merge.Checked = G_clipboardMerge
                    msgboxEdit.rdb_replace.Checked = Not G_clipboardMerge
                    res = msgboxEdit.ShowDialog()
                    ' The choice is remembered for the next paste: OK is stored as merge and any
                    ' other result as replace. Cancel leaves at the next check, but the remembered
                    ' choice has already been updated.
                    G_clipboardMerge = (res = Windows.Forms.DialogResult.OK)
                End If
            Else
                res = Windows.Forms.DialogResult.OK
            End If

            If res = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' Update repaints at once so the waiting cursor shows before the write, which runs on
            ' this thread.
            att.Cursor = Cursors.AppStarting
            Cursor = Cursors.AppStarting
            Update()

            modValues = New Collections.Hashtable(ciComparer)

            If clipBoardisLexed() Then
                'Lexed clipboard
                avalue = G_clipboardRaw(0)


                ' The first clipboard element decides the type for all of them. Strings go into
                ' aValues and anything else into abValues, element by element. For example, three
                ' strings become aValues(0) to aValues(2). If the first element is empty,
                ' modValues stays empty.
                If avalue.Length > 0 Then
                    If TypeOf avalue Is String Then
                        'string value -> rendered into listview
                        ReDim aValues(UBound(G_clipboardRaw))
                        For i = 0 To UBound(G_clipboardRaw)
                            aValues(i) = G_clipboardRaw(i)
                        Next
                        modValues.Add(clipBoardAttr, aValues)
                    Else
                        'binary data
                        ReDim abValues(UBound(G_clipboardRaw))
                        For i = 0 To UBound(G_clipboardRaw)
                            abValues(i) = G_clipboardRaw(i)
                        Next
                        modValues.Add(clipBoardAttr, abValues)
                    End If
                End If
            Else
                'Not lexed clipboard
                ReDim aValues(0)
                aValues(0) = My.Computer.Clipboard.GetText()
                modValues.Add(clipBoardAttr, aValues)
            End If
            write_multivalue_array(ldapCon, schIdx, objDN, modValues, ldapConInfo.ldapControls, dirType, linkedAttrsHandling, True, Me, res = Windows.Forms.DialogResult.OK, False, writeResult)

            att.Cursor = Cursors.Default
            Cursor = Cursors.Default
            Update()

            ' Reloading afterwards shows the attribute as the server now holds it.
            reload_att()
        End If
    End Sub

    Public Sub redraw_ascii()
        'only draw if there are items in the list
        If attLi.Items.Count = 0 Then Exit Sub

        txtatt.Cursor = Cursors.WaitCursor

        lbl_status.Text = "Adjusting layout..."
        Update()
        ' All formatting is first reset to the standard font and colour. The object DN at the
        ' start of the text is then made bold, and each section is walked in turn.
        txtatt.Text = redraw_ascii_text(Me)

        txtatt.SelectAll()
        txtatt.SelectionFont = standardFont
        txtatt.SelectionColor = SystemColors.WindowText

        'find all headlines
        txtatt.Select(0, Len(objDNLi))
        txtatt.SelectionFont = C_font_system_bold
        txtatt.SelectionColor = G_attTextColor

        ' Each headline begins one character after an underscore separator line, skipping its line
        ' break, and ends at the next carriage return.
        Dim posNextHeadline As Integer = txtatt.Text.IndexOf("________________________________________________________________________________", 1)
        Dim posNextCarriageReturn As Integer
        Dim posNextSep As Integer
        Dim posNextValueLabel As Integer

        While posNextHeadline <> -1
            posNextHeadline += Len("________________________________________________________________________________") + 1

            posNextCarriageReturn = txtatt.Find(vbCr, posNextHeadline, RichTextBoxFinds.MatchCase) 'cr is 1 char long

            txtatt.Select(posNextHeadline, posNextCarriageReturn - posNextHeadline)
            txtatt.SelectionFont = C_font_system_bold
            txtatt.SelectionColor = Color.DarkBlue

            'if there is a sep_big between the two headlines or end of text, then search between the first headline and sep_big. If not, between first
            'headline and second headline
            posNextSep = txtatt.Find("________________________________________________________________________________", posNextHeadline, RichTextBoxFinds.None)

            ' Adding 7 skips "Value:" and the character after it. A miss from Find returns -1,
            ' which becomes 6, and that is what the test against 6 detects. For example, a label
            ' found at 120 makes the value text start at 127.
            posNextValueLabel = txtatt.Find("Value:", posNextHeadline, RichTextBoxFinds.MatchCase) + 7
            ' A "Value:" label that lies beyond the next separator belongs to a later section. In
            ' that case this section gets no value formatting, and the loop resumes from that
            ' separator.
            If Not (posNextValueLabel = 6) And (posNextValueLabel < posNextSep Or posNextSep = -1) Then
                'value found after the valueLabel and before the next item with a valueLabel or end of text
                posNextSep = txtatt.Find("________________________________________________________________________________", posNextValueLabel, RichTextBoxFinds.None)

                ' The last value runs to the end of the text, so it is formatted up to
                ' Len(txtatt.Text) and the loop ends.
                If posNextSep = -1 Then
                    'could not find a sep big
                    posNextSep = Len(txtatt.Text)

                    txtatt.Select(posNextValueLabel, posNextSep - posNextValueLabel)
                    txtatt.SelectionFont = C_font_courier
                    txtatt.SelectionColor = G_attTextColor
                    'exit loop
                    posNextHeadline = -1
                Else
                    txtatt.Select(posNextValueLabel, posNextSep - posNextValueLabel)
                    txtatt.SelectionFont = C_font_courier
                    txtatt.SelectionColor = G_attTextColor
                    posNextHeadline = posNextSep
                End If
            Else
                'no value label before the next sep_big
                posNextHeadline = posNextSep
            End If
        End While

        lbl_status.Text = ""
        txtatt.Cursor = Cursors.Default

    End Sub

    Private Sub auto_adjust_width()
        Dim i As Integer
        ' Candidate texts are tried in order in the hidden txtDummy. The first one whose preferred
        ' width fits in the form width minus 25 is chosen.
        For i = 0 To UBound(C_hexTest)
            txtDummy.Text = C_hexTest(i)(0)
            If txtDummy.PreferredSize.Width < Me.Width - 25 Then
                Exit For
            End If
        Next

        ' If no candidate fits, the For loop leaves i one past the end, so it is clamped to the
        ' last entry. For example, with three entries i becomes 3 and is set back to 2.
        If i > UBound(C_hexTest) Then
            i = UBound(C_hexTest)
        End If
        widthOut = C_hexTest(i)(1)
        txtDummy.Text = ""
    End Sub
End Class
