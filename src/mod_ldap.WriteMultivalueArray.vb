' Writes a set of attributes to one directory entry over an open LdapConnection and, when
' linked-attribute handling is on, keeps the partner attribute on the referenced entries in step.
' The single function can first fold values into same-linked counterpart attributes. It then
' compares each attribute with the entry's stored values, dropping already present values on merge
' and collecting DNs whose backlink must be removed or added. All direct changes go out in one
' ModifyRequest, followed by backlink deletes and then backlink adds on the other entries, each
' with a retry loop driven by the error dialog. The ByRef result carries the last dialog answer
' back alongside the Boolean return.
Option Compare Text

Imports System
Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography.X509Certificates

Partial Module mod_ldap

    ''' <summary>
    ''' Returns False only when the current-value search or the main modify fails, after the error
    ''' dialog has put its answer in result. Otherwise it returns True, even when the user chose
    ''' Abort during backlink work, so callers must check result too. attributes maps names to value
    ''' arrays (String() or Byte()()), and same-link handling may extend it in place.
    ''' </summary>
    Public Function write_multivalue_array(ByVal ldapConnection As LdapConnection, ByVal schIdx As Integer, ByVal objDN As String, ByVal attributes As Hashtable, ByVal ldapControls() As DirectoryControl, ByVal dirType As Integer, ByVal linkedAttrHandling As Boolean, ByVal linkedSameHandling As Boolean, ByVal parentForm As System.Windows.Forms.Form, ByVal merge As Boolean, ByVal ari As Boolean, ByRef result As DialogResult) As Boolean

        Dim i As Integer
        Dim errMsg As String
        Dim dlg_msg As dlg_msgbox

        Dim searchreq As SearchRequest = Nothing
        Dim searchres As SearchResponse = Nothing

        'add modify
        Dim modattr As DirectoryAttributeModification
        Dim modattrs() As DirectoryAttributeModification = {}
        Dim ModRequest As ModifyRequest
        Dim ModRes As ModifyResponse

        'Add within AddAttributes
        Dim attr As String

        'linkedAtts variables
        Dim bAtributesAdd As New Hashtable
        ' Linked attribute definitions for the directory type, passed to every isLinked_* helper
        ' together with the attribute name.
        Dim linkedAttrs() As String
        ' True for an attribute that is written only as backlinks on other entries and never on
        ' objDN itself.
        Dim isLinkedRes As Boolean
        ' Maps a partner attribute name to the DNs of entries that must have objDN deleted from
        ' that attribute.
        Dim bAtributes As Hashtable
        Dim linkedAttrOfCur As String
        Dim linkedAttrOfCurInternal As String
        ' Values still to be written for the current attribute; on merge it is narrowed to the
        ' values not yet stored.
        Dim valuesLeft() As Object

        ' Maps a partner attribute name to the DNs of entries that must get objDN added to that
        ' attribute.
        Dim bAttr As Hashtable
        Dim bAttrAdd As String
        Dim bAttrRem As String
        Dim addrcount As Integer
        ' True for an attribute that is written on objDN and also mirrored as a backlink on the
        ' entries it names.
        Dim cont As Boolean
        Dim singleValuedLinkAttr As Boolean

        singleValuedLinkAttr = False

        bAttrRem = Nothing
        bAttrAdd = Nothing

        bAttr = New Hashtable
        bAtributes = New Hashtable

        linkedAttrOfCurInternal = ""

        ' The extra parentheses around dirType make it a value expression and change nothing in
        ' the lookup.
        linkedAttrs = currentLinkedAttrs((dirType))

        result = DialogResult.None
        If linkedAttrHandling Then
            If linkedSameHandling Then
                ' Keys are copied first because ReDim Preserve on a stored array writes a new
                ' array back through the indexer, which would invalidate a live Keys enumerator;
                ' new counterpart keys are collected in bAtributesAdd and inserted only after the
                ' loop.
                For Each attrToInsert As String In New ArrayList(attributes.Keys)
                    If isLinked_writeThisAndSame(linkedAttrs, attrToInsert, linkedAttrOfCurInternal) Then
                        If attributes.ContainsKey(linkedAttrOfCurInternal) Then
                            For i = 0 To attributes(attrToInsert).Length - 1
                                ' Only values the counterpart lacks are appended. Array.IndexOf
                                ' uses Equals, so the match is exact and case-sensitive regardless
                                ' of Option Compare Text. Example: source {A,B} with counterpart
                                ' {B} gives i=0 append A, i=1 skip B, so the counterpart becomes
                                ' {B,A}.
                                If Array.IndexOf(attributes(linkedAttrOfCurInternal), attributes(attrToInsert)(i)) < 0 Then
                                    ReDim Preserve attributes(linkedAttrOfCurInternal)(attributes(linkedAttrOfCurInternal).Length)
                                    attributes(linkedAttrOfCurInternal)(attributes(linkedAttrOfCurInternal).Length - 1) = attributes(attrToInsert)(i)
                                End If
                            Next
                        Else
                            ' A counterpart not yet present in attributes receives the same array
                            ' object as the source attribute.
                            bAtributesAdd.Add(linkedAttrOfCurInternal, attributes(attrToInsert))
                        End If
                    End If
                Next

                For Each attrToInsert As String In bAtributesAdd.Keys
                    attributes.Add(attrToInsert, bAtributesAdd(attrToInsert))
                Next
            End If
        End If

        For Each attr In attributes.Keys
            valuesLeft = attributes(attr)
            If linkedAttrHandling Then
                isLinkedRes = isLinked_onlyBackLink(linkedAttrs, attr, linkedAttrOfCur)
                ' cont is only set for attributes that are not backlink-only, so at most one of
                ' cont and isLinkedRes is True.
                If ((Not isLinkedRes) AndAlso isLinked_writeThisAndBackLink(linkedAttrs, attr, linkedAttrOfCur)) Then
                    cont = True
                Else
                    cont = False
                End If
            Else
                isLinkedRes = False
                cont = False
            End If

            If merge OrElse isLinkedRes OrElse cont Then
                'compare the new values with the values currently stored on the entry,
                'so that values already present are skipped on merge and the backlinks
                'of removed values can be deleted

                Dim objDNBlinkALAttCur As New Hashtable
                Dim objDNBlinkALAttCurRemain() As String
                objDNBlinkALAttCurRemain = {}

                Try
                    ' Base-scope read of just attr on objDN. If the entry lacks the attribute, no
                    ' values come back, so nothing is marked present or queued for removal.
                    searchreq = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attr)
                    add_ldapcontrols(searchreq, ldapControls)
                    searchres = ldapConnection.SendRequest(searchreq)
                Catch exi As Exception
                    errMsg = tidyError(exi)
                    GoTo csError
                End Try

                Dim allAttributesOfCur As DirectoryAttribute

                For Each allAttributesOfCur In searchres.Entries(0).Attributes.Values
                    For i = 0 To allAttributesOfCur.Count - 1
                        ' Stored values that are also among the new ones are recorded as already
                        ' present. On a non-merge write of a linked attribute, stored string
                        ' values missing from the new set are DNs whose backlink must go. Example:
                        ' stored {A,B}, new {B,C}, no merge: B is recorded and A is queued for
                        ' removal.
                        If array_contains(valuesLeft, allAttributesOfCur.Item(i)) Then
                            If Not objDNBlinkALAttCur.ContainsKey(allAttributesOfCur.Item(i)) Then
                                objDNBlinkALAttCur.Add(allAttributesOfCur.Item(i), 0)
                            End If
                        Else
                            If Not merge Then
                                'values which are no longer present need their backlink removed
                                If isLinkedRes OrElse cont Then
                                    If TypeOf allAttributesOfCur.Item(i) Is String Then
                                        ReDim Preserve objDNBlinkALAttCurRemain(objDNBlinkALAttCurRemain.Length)
                                        objDNBlinkALAttCurRemain((objDNBlinkALAttCurRemain.Length - 1)) = allAttributesOfCur.Item(i)
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next

                ' On merge, valuesLeft is rebuilt as the new values not yet stored. For example,
                ' new {B,C} against stored {B} leaves {C}. If nothing matched, valuesLeft keeps
                ' every new value.
                If merge AndAlso objDNBlinkALAttCur.Count > 0 Then
                    'calculate attributes data which remain for every full attribute
                    If TypeOf attributes(attr) Is String() Then
                        Dim objDNBlinkALAttRemain() As String
                        objDNBlinkALAttRemain = {}
                        For i = 0 To attributes(attr).Length - 1
                            If Not objDNBlinkALAttCur.ContainsKey(attributes(attr)(i)) Then
                                ReDim Preserve objDNBlinkALAttRemain(UBound(objDNBlinkALAttRemain) + 1)
                                objDNBlinkALAttRemain(UBound(objDNBlinkALAttRemain)) = attributes(attr)(i)
                            End If
                        Next
                        valuesLeft = objDNBlinkALAttRemain.Clone
                    Else
                        Dim objDNBlinkALAttRemain()() As Byte
                        objDNBlinkALAttRemain = {}
                        For i = 0 To attributes(attr).Length - 1
                            ' Byte arrays go through hash_contains rather than ContainsKey,
                            ' because a Hashtable matches array keys by reference, not by content.
                            If Not hash_contains(objDNBlinkALAttCur, attributes(attr)(i)) Then
                                ReDim Preserve objDNBlinkALAttRemain(UBound(objDNBlinkALAttRemain) + 1)
                                objDNBlinkALAttRemain(UBound(objDNBlinkALAttRemain)) = attributes(attr)(i)
                            End If
                        Next
                        valuesLeft = objDNBlinkALAttRemain.Clone
                    End If
                End If

                'fill remembering array for changed effected linked attributes
                'insert this single attribute into the backlink array
                If objDNBlinkALAttCurRemain.Length > 0 Then
                    ' Removal DNs from several attributes that share one partner attribute are
                    ' merged under that key without duplicates.
                    If bAtributes.ContainsKey(linkedAttrOfCur) Then
                        For i = 0 To objDNBlinkALAttCurRemain.Length - 1
                            If Array.IndexOf(bAtributes(linkedAttrOfCur), objDNBlinkALAttCurRemain(i)) < 0 Then
                                ReDim Preserve bAtributes(linkedAttrOfCur)(bAtributes(linkedAttrOfCur).Length)
                                bAtributes(linkedAttrOfCur)(bAtributes(linkedAttrOfCur).Length - 1) = objDNBlinkALAttCurRemain(i)
                            End If
                        Next
                    Else
                        bAtributes.Add(linkedAttrOfCur, objDNBlinkALAttCurRemain)
                    End If
                End If

                ' Without merge, valuesLeft still holds every new value, including already linked
                ' ones. The add loop below absorbs the resulting duplicate backlink adds.
                If valuesLeft.Length > 0 Then
                    If cont OrElse isLinkedRes Then
                        If bAttr.ContainsKey(linkedAttrOfCur) Then
                            For i = 0 To valuesLeft.Length - 1
                                If Array.IndexOf(bAttr(linkedAttrOfCur), valuesLeft(i)) < 0 Then
                                    ReDim Preserve bAttr(linkedAttrOfCur)(bAttr(linkedAttrOfCur).Length)
                                    bAttr(linkedAttrOfCur)(bAttr(linkedAttrOfCur).Length - 1) = valuesLeft(i)
                                End If
                            Next
                        Else
                            bAttr.Add(linkedAttrOfCur, valuesLeft)
                        End If
                    End If
                End If
            End If


            ' An empty valuesLeft adds no modification, so an empty value array never clears the
            ' attribute on objDN.
            If Not isLinkedRes AndAlso valuesLeft.Length > 0 Then
                'non backlink attributes are handled here
                'backlink attributes are handled later
                modattr = New DirectoryAttributeModification
                ' Attributes listed in G_BinaryOptionAttributesList are sent with the ;binary
                ' option appended to the name.
                modattr.Name = IIf(lexv.G_BinaryOptionAttributesList.ContainsKey(attr), attr + ";binary", attr)

                If merge Then
                    'replace the attribute if it is single valued,
                    'otherwise add the values
                    If lexv.G_schema(schIdx)(13) AndAlso (lexv.G_schema(schIdx)(6).ContainsKey(attr)) AndAlso (lexv.G_schema(schIdx)(6)(attr)(1)) Then
                        modattr.Operation = DirectoryAttributeOperation.Replace
                    Else
                        modattr.Operation = DirectoryAttributeOperation.Add
                    End If
                Else
                    ' Without merge, the stored values are replaced by the full new set.
                    modattr.Operation = DirectoryAttributeOperation.Replace
                End If
                modattr.AddRange(valuesLeft)

                ReDim Preserve modattrs(UBound(modattrs) + 1)
                modattrs(UBound(modattrs)) = modattr
            End If
        Next

        ' All collected modifications go in one ModifyRequest, so the server applies them to objDN
        ' together. Any failure jumps to csError before any backlink is touched.
        If modattrs.Length > 0 Then
            Try
                ModRequest = New ModifyRequest(objDN, modattrs)
                add_ldapcontrols(ModRequest, ldapControls)
                ModRes = ldapConnection.SendRequest(ModRequest)
                If ModRes.ResultCode <> ResultCode.Success Then
                    errMsg = tidyError(ModRes)
                    GoTo csError
                End If
            Catch excp3 As Exception
                errMsg = tidyError(excp3)
                GoTo csError
            End Try
        End If

        'at the end to the backLinkedAttr
        'remove From the others first

        For Each attrOfAtr As String In bAtributes.Keys
            ' Each removal deletes objDN from attrOfAtr on the referenced entry. All removals
            ' finish before any backlink add is sent.
            For i = 0 To bAtributes(attrOfAtr).Length - 1
                bAttrRem = bAtributes(attrOfAtr)(i)
                ' result is primed to Retry only to enter the loop and is reset to None on each
                ' pass. The same request is resent only if the error handler leaves Retry in
                ' result.
                result = DialogResult.Retry
                While result = DialogResult.Retry
                    result = DialogResult.None
                    Try
                        ModRequest = New ModifyRequest(bAttrRem, DirectoryAttributeOperation.Delete, attrOfAtr, objDN)
                        add_ldapcontrols(ModRequest, ldapControls)
                        ldapConnection.SendRequest(ModRequest)
                    Catch excp3 As DirectoryOperationException
                        'no such attribute happens when the attribute object the backlink should be deleted from does not have the backlinking attribute assigned
                        If excp3.Response.ResultCode <> ResultCode.NoSuchAttribute Then
                            errMsg = tidyError(excp3) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink remove operation"
                            ' The flag passed is True when ari is set or when this partner
                            ' attribute has more than one DN to process.
                            write_multivalue_array_error(attrOfAtr, bAttrRem, errMsg, parentForm, ari OrElse (bAtributes(attrOfAtr).Length > 1), result)
                        End If
                    Catch excp4 As Exception
                        errMsg = tidyError(excp4) & vbNewLine & vbNewLine & "LEX internals: Error raised in remove operation"
                        write_multivalue_array_error(attrOfAtr, bAttrRem, errMsg, parentForm, ari OrElse (bAtributes(attrOfAtr).Length > 1), result)
                    End Try
                    ' Abort stops all remaining backlink work but still returns True, leaving
                    ' Abort in result for the caller.
                    If result = DialogResult.Abort Then
                        write_multivalue_array = True
                        Exit Function
                    End If
                End While
            Next
        Next

        For Each attrOfAtr As String In bAttr.Keys
            For i = 0 To bAttr(attrOfAtr).Length - 1
                ' Each add puts objDN into attrOfAtr on the referenced entry.
                bAttrAdd = bAttr(attrOfAtr)(i)

                result = DialogResult.Retry
                While result = DialogResult.Retry
                    result = DialogResult.None
                    Try
                        'add the backlink; if this fails, check whether the single present value can be replaced
                        ModRequest = New ModifyRequest(bAttrAdd, DirectoryAttributeOperation.Add, attrOfAtr, objDN)
                        add_ldapcontrols(ModRequest, ldapControls)
                        ModRes = ldapConnection.SendRequest(ModRequest)
                        If ModRes.ResultCode <> ResultCode.Success Then
                            errMsg = tidyError(ModRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                            write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                        End If
                    Catch excp1 As DirectoryOperationException
                        ' When the add is refused, the target's current values of attrOfAtr are
                        ' read to decide whether a replace can be used instead.
                        Try
                            'search what is there
                            searchreq = New SearchRequest(bAttrAdd, "(objectClass=*)", SearchScope.Base, attrOfAtr)
                            add_ldapcontrols(searchreq, ldapControls)
                            searchres = ldapConnection.SendRequest(searchreq)
                            If searchres.ResultCode <> ResultCode.Success Then
                                errMsg = tidyError(searchres) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace/search operation"
                                write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                            End If
                            addrcount = 0

                            Dim allAttributesOfCur As DirectoryAttribute

                            ' addrcount ends as the value count of the last attribute returned,
                            ' which for this one-attribute search is the count of attrOfAtr.
                            For Each allAttributesOfCur In searchres.Entries(0).Attributes.Values
                                addrcount = allAttributesOfCur.Count
                            Next
                            ' Exactly one existing value is overwritten with objDN; for example, a
                            ' target holding one other DN gets objDN in its place. With zero or
                            ' several values, the original add error decides the outcome.
                            If addrcount = 1 Then
                                'there is a value == the only value to replace, so we can do replace the whole
                                Try
                                    ModRequest = New ModifyRequest(bAttrAdd, DirectoryAttributeOperation.Replace, attrOfAtr, objDN)
                                    add_ldapcontrols(ModRequest, ldapControls)
                                    ModRes = ldapConnection.SendRequest(ModRequest)
                                    If ModRes.ResultCode <> ResultCode.Success Then
                                        errMsg = tidyError(ModRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace operation"
                                        write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                                    End If
                                Catch excp5 As Exception
                                    errMsg = tidyError(excp5) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace operation"
                                    write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                                End Try
                            Else
                                ' Value-exists and entry-exists results mean the link is already
                                ' in place, so they are not reported.
                                If excp1.Response.ResultCode <> ResultCode.AttributeOrValueExists AndAlso excp1.Response.ResultCode <> ResultCode.EntryAlreadyExists Then
                                    errMsg = tidyError(excp1) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                                    write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                                End If
                            End If
                        Catch excp3 As Exception
                            errMsg = tidyError(excp3) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:check multi operation"
                            write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                        End Try
                    Catch excp4 As Exception
                        errMsg = tidyError(excp4) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                        write_multivalue_array_error(attrOfAtr, bAttrAdd, errMsg, parentForm, ari OrElse (bAttr(attrOfAtr).Length > 1), result)
                    End Try


                    ' Abort here has the same effect as in the removal loop: the function returns
                    ' True at once.
                    If result = DialogResult.Abort Then
                        write_multivalue_array = True
                        Exit Function
                    End If
                End While
            Next
        Next

        ' Reached after all writes, including when individual backlink errors were ignored through
        ' the dialog.
        write_multivalue_array = True
        Exit Function
csError:
        ' Error path for the main search or modify. It shows a critical message with
        ' Abort/Retry/Ignore buttons when ari is True, otherwise with OK only.
        dlg_msg = New dlg_msgbox("Multi Attribute Write Error", _
                                                    "Could not write attributes to object " & vbNewLine & _
                                                    tailorString(objDN, 375) & vbNewLine & vbNewLine & _
                                                    "Error message:", errMsg, MsgBoxStyle.Critical, CType(IIf(ari = True, _
                                                     MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), False, True, parentForm, 425, 205, 60)
        ' The button chosen goes back through result, and the function reports False.
        result = dlg_msg.ShowDialog
        write_multivalue_array = False
    End Function

End Module
