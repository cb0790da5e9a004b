' Commits the attribute dialog to the directory along one of three paths: a batch write of the
' same edits to several selected objects, an update of the existing object objDN when
' addObjectClass is set, or the creation of a new object under ouDN. In batch mode, flags on the
' att list rows first sort each attribute into clear, add-value, set-bit or clear-bit tables.
' %name% placeholders in the remaining values are then filled in per target object before any
' helper is called. Option Compare Text makes the plain string comparisons here case-insensitive,
' such as oldLstObjDN = Tag and the <> "" test.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form closes at the end except on early exits: ReadOnly mode, Cancel in the batch-mode
    ''' dialog, or a failed create, which shows the form again.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim dr As DialogResult
        ' The global setting is checked again at commit time because it can change while the
        ' dialog is open; nothing is written when it is set.
        If G_readonlyLEX Then
            Dim d As New dlg_msgbox("Write Error", "Could not complete operation, because LEX was configured for ReadOnly mode in the meantime." + ControlChars.NewLine + ControlChars.NewLine + _
                                    "If you want to disable the ReadOnly mode, go to the menu option 'Tools - Options - General' and change the setting.", _
                                    "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentLex, 345, 150, 60)
            d.ShowDialog()
            Exit Sub
        End If

        If multiEdit Then
            Dim d As New dlg_msgbox_multiedit(Me)

            Dim editResult As DialogResult
            ' Collects every placeholder name found in any value of any attribute, without
            ' removing duplicates, and is handed to get_value_array once per target object.
            Dim objAttVals() As String = New String() {}
            Dim objAttValsHt As New Hashtable(ciComparer)
            Dim objAttValsHt_add As New Hashtable(ciComparer)
            Dim objAttValsHt_clear As New Hashtable(ciComparer)
            Dim objAttBitsHt_add As New Hashtable(ciComparer)
            Dim objAttBitsHt_clear As New Hashtable(ciComparer)
            ' Stays True only if every attribute is in the schema table and its entry at index 1
            ' is true; without a loaded schema it is False. When it stays True, the batch-mode
            ' dialog is skipped and editResult is forced to OK.
            Dim objAttWriteOnly As Boolean = True
            If gotSchema Then
                For Each objAttName As String In attributes.Keys
                    If Not G_schema(schIdx)(6).Contains(objAttName) Then
                        objAttWriteOnly = False
                        Exit For
                    ElseIf Not G_schema(schIdx)(6)(objAttName)(1) Then
                        objAttWriteOnly = False
                        Exit For
                    End If
                Next
            Else
                objAttWriteOnly = False
            End If

            If objAttWriteOnly Then
                editResult = DialogResult.OK
            Else
                editResult = d.ShowDialog
            End If
            ' Cancel leaves before the form is hidden or anything is written; editResult is later
            ' passed on as the (editResult = OK) flag to write_multivalue_array.
            If editResult = DialogResult.Cancel Then Exit Sub


            ' Hides the dialog and shows a busy cursor and status text on the main window while
            ' the objects are written.
            Me.Visible = False
            Me.Update()


            parentLex.lst.Cursor = Cursors.AppStarting
            parentLex.Cursor = Cursors.AppStarting
            parentLex.lbl_status2.Text = "Preparing multi-object write..."
            parentLex.lbl_status2.Visible = True
            parentLex.Update()

            ' These four passes read bit flags in each row's Tag: 2048 marks clear, 32768 marks
            ' add values, 8192 marks set bits and 16384 marks clear bits, with the value or mask
            ' taken from SubItems(1).Tag. Only the first row per name is kept. Each flagged name
            ' is removed from attributes so the general write below leaves it alone, and a row
            ' with several flags lands in every matching table.
            For Each objAttItem As ListViewItem In att.Items
                If (objAttItem.Tag And 2048) <> 0 Then
                    If Not objAttValsHt_clear.ContainsKey(objAttItem.Text) Then
                        objAttValsHt_clear.Add(objAttItem.Text, 0)
                    End If
                    If attributes.ContainsKey(objAttItem.Text) Then attributes.Remove(objAttItem.Text)
                End If
            Next
            For Each objAttItem As ListViewItem In att.Items
                If (objAttItem.Tag And 32768) <> 0 Then
                    If Not objAttValsHt_add.ContainsKey(objAttItem.Text) Then
                        objAttValsHt_add.Add(objAttItem.Text, objAttItem.SubItems(1).Tag)
                    End If
                    If attributes.ContainsKey(objAttItem.Text) Then attributes.Remove(objAttItem.Text)
                End If
            Next
            For Each objAttItem As ListViewItem In att.Items
                If (objAttItem.Tag And 8192) <> 0 Then
                    If Not objAttBitsHt_add.ContainsKey(objAttItem.Text) Then
                        objAttBitsHt_add.Add(objAttItem.Text, objAttItem.SubItems(1).Tag)
                    End If
                    If attributes.ContainsKey(objAttItem.Text) Then attributes.Remove(objAttItem.Text)
                End If
            Next
            For Each objAttItem As ListViewItem In att.Items
                If (objAttItem.Tag And 16384) <> 0 Then
                    If Not objAttBitsHt_clear.ContainsKey(objAttItem.Text) Then
                        objAttBitsHt_clear.Add(objAttItem.Text, objAttItem.SubItems(1).Tag)
                    End If
                    If attributes.ContainsKey(objAttItem.Text) Then attributes.Remove(objAttItem.Text)
                End If
            Next
            ' Finds %name% placeholders in the remaining string values. "%%" escapes are stripped
            ' first so a literal percent is not read as a delimiter. For "%givenName% %sn%" the
            ' scan records "givenName" and "sn"; "%%" or "a%b" records nothing.
            For Each objAttName As String In attributes.Keys
                For objArrCount As Integer = 0 To attributes(objAttName).Length - 1
                    If TypeOf (attributes(objAttName)(objArrCount)) Is String Then
                        Dim strVariable As String = CType(attributes(objAttName)(objArrCount), String).Replace("%%", "")
                        Dim posStart As Integer = strVariable.IndexOf("%")
                        Dim posEnd As Integer
                        While posStart >= 0
                            posEnd = strVariable.IndexOf("%", posStart + 1)
                            If posEnd >= 0 AndAlso posEnd > posStart + 1 Then
                                ReDim Preserve objAttVals(UBound(objAttVals) + 1)
                                objAttVals(UBound(objAttVals)) = strVariable.Substring(posStart + 1, posEnd - posStart - 1)
                            End If
                            ' After a match, this steps onto the closing % and then to the next %
                            ' after it, so a closing delimiter is never reused as an opener. A %
                            ' in the last position ends the scan.
                            posStart = strVariable.IndexOf("%", posStart + 1)
                            If posStart >= 0 Then
                                If posStart + 1 > strVariable.Length - 1 Then
                                    posStart = -1
                                Else
                                    posStart = strVariable.IndexOf("%", posStart + 1)
                                End If
                            End If
                        End While
                    End If
                Next
            Next

            parentLex.lbl_status2.Text = "Multi-object write"
            parentLex.pgb_status2.Value = 0
            ' The maximum is Length - 1 because Value is set to the zero-based index of the object
            ' being written.
            parentLex.pgb_status2.Maximum = multiItems.Length - 1
            parentLex.pgb_status2.Visible = True
            parentLex.Update()

            For objArrCount As Integer = 0 To multiItems.Length - 1
                parentLex.pgb_status2.Value = objArrCount

                If attributes.Count > 0 Then
                    Dim objAttValsHt_att As New Hashtable(ciComparer)

                    ' Füllen von objAttValsHt_att mit attributes.
                    ' Dies muss Key by Key gemacht werden, da attributes eine RefType darstellt. 
                    ' Ein normales .Clone erstellt zwar ein neues Hashtable, weißt aber alle values (in diesem Fall Arrays) als Referenz zur Verfügung. 
                    ' Das bedeutet, dass Änderungen am Array von klonierten Hashtables auch die des Master-Hashtables verändern!
                    For Each objAttName As String In attributes.Keys
                        objAttValsHt_att.Add(objAttName, attributes(objAttName).Clone)
                    Next

                    ' Each helper call repeats while it leaves dr at Retry. Abort jumps to cleanup
                    ' and skips all remaining objects, while any other result moves on to the next
                    ' step.
                    dr = DialogResult.Retry
                    While dr = Windows.Forms.DialogResult.Retry
                        ' Reads the values of the collected placeholder names for this object into
                        ' the shared objAttValsHt; on False no write is made for this attempt.
                        If get_value_array(parentLex.ldapCon, multiItems(objArrCount).Tag, objAttVals, objAttValsHt, Me, multiItems.Length > 1, dr) Then
                            For objVarArrayCount As Integer = 0 To objAttVals.Length - 1
                                ' A name with no entry gets one empty string, so its placeholder
                                ' is replaced by nothing rather than left in the value.
                                If Not objAttValsHt.ContainsKey(objAttVals(objVarArrayCount)) Then
                                    objAttValsHt.Add(objAttVals(objVarArrayCount), New String() {""})
                                End If
                            Next
                            For Each objVarName As String In objAttValsHt.Keys
                                ' Only single-valued string entries are substituted,
                                ' case-insensitively, into every value of the copy. For example,
                                ' "%sn%, %givenName%" with sn = Doe and givenName = Jane becomes
                                ' "Doe, Jane".
                                If objAttValsHt(objVarName).Length = 1 AndAlso TypeOf (objAttValsHt(objVarName)(0)) Is String Then
                                    For Each objAttName As String In objAttValsHt_att.Keys
                                        If TypeOf (objAttValsHt_att(objAttName)) Is String() Then
                                            For objValCount As Integer = 0 To UBound(objAttValsHt_att(objAttName))
                                                objAttValsHt_att(objAttName)(objValCount) = Replace(objAttValsHt_att(objAttName)(objValCount), "%" & objVarName & "%", objAttValsHt(objVarName)(0), 1, -1, CompareMethod.Text)
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                            ' Escaped "%%" turns back into a single % only after substitution, so
                            ' escaped text cannot be mistaken for a placeholder; empty values are
                            ' left unchanged.
                            For Each objAttName As String In objAttValsHt_att.Keys
                                If TypeOf (objAttValsHt_att(objAttName)) Is String() Then
                                    For objValCount As Integer = 0 To UBound(objAttValsHt_att(objAttName))
                                        If objAttValsHt_att(objAttName)(objValCount) <> "" Then
                                            objAttValsHt_att(objAttName)(objValCount) = Replace(objAttValsHt_att(objAttName)(objValCount), "%%", "%", 1, -1, CompareMethod.Text)
                                        End If
                                    Next
                                End If
                            Next
                            write_multivalue_array(parentLex.ldapCon, parentLex.schIdx, multiItems(objArrCount).Tag, objAttValsHt_att, parentLex.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, True, Me, (editResult = Windows.Forms.DialogResult.OK), (multiItems.Length > 1), dr)
                        End If
                        If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted
                    End While

                End If

                ' Clearing calls remove_attribute with Nothing as the values, while adding values
                ' further down uses the same routine with False and the values stored from the
                ' row.
                For Each objAttName As String In objAttValsHt_clear.Keys
                    dr = Windows.Forms.DialogResult.Retry
                    While dr = Windows.Forms.DialogResult.Retry
                        remove_attribute(parentLex.ldapCon, multiItems(objArrCount).Tag, objAttName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, True, True, Nothing, Me, multiItems.Length > 1, dr)
                        If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted
                    End While
                Next

                If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted

                For Each objAttName As String In objAttValsHt_add.Keys
                    dr = Windows.Forms.DialogResult.Retry
                    While dr = Windows.Forms.DialogResult.Retry
                        remove_attribute(parentLex.ldapCon, multiItems(objArrCount).Tag, objAttName, parentLex.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, True, False, objAttValsHt_add(objAttName), Me, multiItems.Length > 1, dr)
                        If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted
                    End While
                Next

                ' Bits go through set_attribute_bits with the mask from the row, passing 0 to set
                ' bits and -1 to clear them.
                For Each objAttName As String In objAttBitsHt_add.Keys
                    dr = Windows.Forms.DialogResult.Retry
                    While dr = Windows.Forms.DialogResult.Retry
                        set_attribute_bits(parentLex.ldapCon, multiItems(objArrCount).Tag, objAttName, parentLex.ldapConInfo.ldapControls, objAttBitsHt_add(objAttName), 0, Me, multiItems.Length > 1, dr)
                        If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted
                    End While
                Next
                For Each objAttName As String In objAttBitsHt_clear.Keys
                    dr = Windows.Forms.DialogResult.Retry
                    While dr = Windows.Forms.DialogResult.Retry
                        set_attribute_bits(parentLex.ldapCon, multiItems(objArrCount).Tag, objAttName, parentLex.ldapConInfo.ldapControls, objAttBitsHt_clear(objAttName), -1, Me, multiItems.Length > 1, dr)
                        If dr = Windows.Forms.DialogResult.Abort Then GoTo OperationAborted
                    End While
                Next

            Next

' This point is reached after all objects are done or on Abort; objects already processed stay
' written either way, and the status UI is reset.
OperationAborted:

            parentLex.pgb_status2.Visible = False
            parentLex.pgb_status2.Value = 0
            parentLex.lbl_status2.Visible = False
            parentLex.lbl_status2.Text = ""
            parentLex.lst.Cursor = Cursors.Default
            parentLex.Cursor = Cursors.Default
            parentLex.Update()


            ' The list redraws only if a written or cleared attribute is a list column (a value in
            ' lstAttrColumns) and the tree still selects oldLstObjDN. Names moved into the
            ' add-value and bit tables were removed from attributes, so they are not checked here.
            Dim redrawLst As Boolean = False
            For Each attName As String In attributes.Keys
                If parentLex.lstAttrColumns.ContainsValue(attName) Then
                    redrawLst = True
                    Exit For
                End If
            Next
            If Not redrawLst Then
                For Each attName As String In objAttValsHt_clear.Keys
                    If parentLex.lstAttrColumns.ContainsValue(attName) Then
                        redrawLst = True
                        Exit For
                    End If
                Next
            End If

            If redrawLst Then
                If Not IsNothing(parentLex.trv.SelectedNode) Then
                    If oldLstObjDN = parentLex.trv.SelectedNode.Tag Then
                        parentLex.show_new_lst()
                    End If
                End If
            End If


        Else
            ' Writes attributes to the existing objDN with parentLexForm as owner. On success it
            ' refreshes whichever view shows that object: the main window's attribute pane or a
            ' lexatt window.
            If addObjectClass Then
                Me.Visible = False
                Me.Update()
                If write_multivalue_array(parentLex.ldapCon, parentLex.schIdx, objDN, attributes, parentLex.ldapConInfo.ldapControls, parentLex.dirType, parentLex.ldapLinkedAttrHandling, True, parentLexForm, True, False, dr) = True Then
                    If TypeOf (parentLexForm) Is lex AndAlso CType(parentLexForm, lex).attObj = objDN Then
                        parentLex.kick_att(Nothing, parentLex.att, parentLex.attObj, parentLex.attObjClass, True)
                    ElseIf TypeOf (parentLexForm) Is lexatt AndAlso CType(parentLexForm, lexatt).objDN = objDN Then
                        reload_att(CType(parentLexForm, lexatt))
                    End If
                End If

            Else
                Me.Visible = False
                Me.Update()

                parentLex.createObjClass = objClass
                Dim objAttListItem As ListViewItem
                For Each objAttListItem In att.Items
                    ' Rows flagged 4096 are forced to one empty-string value, replacing any value
                    ' already entered for that name.
                    If (objAttListItem.Tag And 4096) <> 0 Then
                        If attributes.ContainsKey(objAttListItem.Text) Then
                            attributes.Remove(objAttListItem.Text)
                        End If
                        attributes.Add(objAttListItem.Text, New String() {""})
                    End If
                Next

                ' For dirType 2, a new object of class computer gets a default userAccountControl
                ' of 4096 unless the user supplied one.
                Select Case dirType
                    Case 2
                        If objClass.ToLower = "computer" Then
                            If Not attributes.ContainsKey("userAccountControl") Then
                                attributes.Add("userAccountControl", New String() {4096})
                            End If
                        End If
                End Select

                ' Replacing "\=" with ".." keeps the length, so the index found is that of the
                ' first unescaped =. For "cn=Doe, Jane" it is 2, and "Doe, Jane" goes to
                ' escape_rdn. With no = or nothing after it, the text is used as typed.
                Dim rdnEqualPos As Integer = Replace(txt_rdn.Text, "\=", "..").IndexOf("=")
                Dim objRdn As String
                If rdnEqualPos >= 0 AndAlso txt_rdn.Text.Length > rdnEqualPos + 1 Then
                    objRdn = txt_rdn.Text.Substring(0, rdnEqualPos) & "=" & escape_rdn(txt_rdn.Text.Substring(rdnEqualPos + 1))
                Else
                    objRdn = txt_rdn.Text
                End If

                ' On success the new DN is focused and the cache reloads. On failure the dialog is
                ' shown again and the method exits without closing, so the entries can be
                ' corrected.
                If create_obj(parentLex.ldapCon, objRdn & "," & ouDN, attributes, Me) Then
                    parentLex.focusNewList = True
                    parentLex.focusObj = objRdn & "," & ouDN
                    parentLex.fill_cache(True, False)
                Else
                    Me.Visible = True
                    Exit Sub
                End If

            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
End Class
