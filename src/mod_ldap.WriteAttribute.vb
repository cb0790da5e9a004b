Option Compare Text
Option Explicit On

Imports System.DirectoryServices.Protocols

Partial Module mod_ldap
    ''' <summary>
    ''' Writes newValue into attrName on objDN and then removes oldValue, adding before deleting so
    ''' a failed write leaves the old value in place. For linked attributes it also writes objDN
    ''' onto the object named by newValue and removes objDN from the object named by oldValue.
    ''' Returns True on success; on failure it shows a dialog, stores the user's choice in result
    ''' and returns False.
    ''' </summary>
    Public Function write_attribute(ByVal ldapConnection As LdapConnection, _
                                ByVal objDN As String, _
                                ByVal attrName As String, _
                                ByVal ldapControls() As DirectoryControl, _
                                ByVal dirType As Integer, _
                                ByVal linkedAttrHandling As Boolean, ByRef linkedSameHandling As Boolean, _
                                ByVal oldValue As Object, ByVal newValue As Object, _
                                ByVal parentForm As Form, ByVal showErrorMessage As Boolean, _
                                ByVal ari As Boolean, ByRef result As DialogResult _
                                ) As Boolean
       
        Dim stringErrorMessage As String
        Dim oldValueIsNothing As Boolean, oldValueIsNothingOrNoString As Boolean
        Dim newValueWasThere As Boolean, backLinkWasThere As Boolean
        Dim err As dlg_msgbox

        Dim writeBackLink As Boolean, writeSame As Boolean

        'putting searchres here outberes errors during add
        Dim searchReq As SearchRequest = Nothing
        Dim searchRes As SearchResponse = Nothing
        Dim modReq As ModifyRequest
        Dim modRes As ModifyResponse
        Dim dirAttr As DirectoryAttribute
        Dim isBackLink As Boolean
        Dim linkedAttrName As String = Nothing
        Dim linkedAttrSameName As String = Nothing

        oldValueIsNothing = IsNothing(oldValue)
        ' OrElse keeps Nothing away from the late-bound Length call. The two flags differ on
        ' purpose: the first gates deleting the old value here, the second gates removing the
        ' backlink from the old target, where an empty string names no object.
        oldValueIsNothingOrNoString = IsNothing(oldValue) OrElse oldValue.Length = 0

        ' Stays None on the success path, so callers can tell that no dialog was shown.
        result = DialogResult.None
        'LINKED handling
        If linkedAttrHandling Then
            ' The backlink steps below use linkedAttrName and linkedAttrSameName as attribute
            ' names, so these lookups have to supply them.
            Dim arrLinkedAttrs() As String = currentLinkedAttrs(dirType)

            isBackLink = isLinked_onlyBackLink(arrLinkedAttrs, attrName, linkedAttrName)

            ' A back link only is never written on objDN itself. Its partner is written on the
            ' target object instead, so writeBackLink covers the other direction only.
            writeBackLink = If(Not isBackLink AndAlso _
                    isLinked_writeThisAndBackLink(arrLinkedAttrs, attrName, linkedAttrName), True, False)

            ' writeSame holds only when the caller asks for it, which lets the nested call below
            ' pass False and stop after one level.
            writeSame = If( _
                linkedSameHandling AndAlso _
                    isLinked_writeThisAndSame(arrLinkedAttrs, attrName, linkedAttrSameName), True, False)
        Else
            isBackLink = False
            writeBackLink = False
            writeSame = False
        End If

        'BINARY handling
        If G_BinaryOptionAttributesList.ContainsKey(attrName) Then
            ' The suffix is added after the linked lookups, so those lookups see the plain name.
            ' The add, search and delete below all use the suffixed name.
            attrName &= ";binary"
        End If

        'implicitly compensates write error
        'straightforward automatic compensation is foiled by use of DirectoryAttributeOperation (if error, explicit and more elegant!)
        If Not isBackLink Then
            Try
                ' Add rather than Replace, so a multi-valued attribute keeps its other values. A
                ' failure is examined below to tell a single-valued conflict from a duplicate
                ' value.
                modReq = New ModifyRequest(objDN, DirectoryAttributeOperation.Add, attrName, New Object() {newValue}) 'to handle singe_value violation, need to code it as replace and check for attribute value count after adding
                add_ldapcontrols(modReq, ldapControls)
                modRes = DirectCast(ldapConnection.SendRequest(modReq), ModifyResponse)
                If modRes.ResultCode <> ResultCode.Success Then
                    stringErrorMessage = tidyError(modRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in add operation"
                    GoTo ERREXIT
                End If
            Catch ex As DirectoryOperationException
                Try
                    searchReq = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, New String() {attrName})
                    add_ldapcontrols(searchReq, ldapControls)
                    searchRes = DirectCast(ldapConnection.SendRequest(searchReq), SearchResponse)
                    If searchRes.ResultCode <> ResultCode.Success Then
                        stringErrorMessage = tidyError(searchRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in replace/search operation"
                        GoTo ERREXIT
                    End If

                    Dim iNumberOfAttributeEntries As Integer = 0
                    ' Only attrName is requested, so this reads the value count of that one
                    ' attribute. It stays 0 when the attribute is absent. An empty Entries throws
                    ' and lands in the check-multi handler.
                    For Each dirAttr In searchRes.Entries(0).Attributes.Values
                        iNumberOfAttributeEntries = dirAttr.Count
                    Next
                    ' Exactly one value is taken to be a single-valued attribute that already
                    ' holds a different value, so it is replaced outright.
                    If iNumberOfAttributeEntries = 1 Then
                        'special handling for singe_value not yet existing is needed (there is no way to add a "faulty attribute value to a multivalued attribute that is empty")
                        'number of attribute 1 is allowed in case where object already HAS attribute but with different value.
                        Try
                            modReq = New ModifyRequest(objDN, DirectoryAttributeOperation.Replace, attrName, New Object() {newValue}) 'to handle singe_value violation, need to code it as replace and check for attribute value count after adding
                            add_ldapcontrols(modReq, ldapControls)
                            modRes = DirectCast(ldapConnection.SendRequest(modReq), ModifyResponse)
                            If modRes.ResultCode <> ResultCode.Success Then
                                stringErrorMessage = tidyError(modRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in replace operation"
                                GoTo ERREXIT
                            End If
                        Catch exReplace As Exception
                            stringErrorMessage = tidyError(exReplace) & vbNewLine & vbNewLine & "LEX internals: Error raised in replace operation"
                            GoTo ERREXIT
                        End Try
                        ' Replace already dropped the old value, so the tidy delete below is
                        ' skipped.
                        oldValueIsNothing = True
                        GoTo ENDLINKED_1
                    End If
                    ' These two codes mean the value is already present and are accepted. Flow
                    ' continues to remove the old value.
                    If ex.Response.ResultCode <> ResultCode.AttributeOrValueExists AndAlso _
                        ex.Response.ResultCode <> ResultCode.EntryAlreadyExists Then
                        stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in add operation"
                        GoTo ERREXIT
                    End If
                    ' The value found may be oldValue itself (only its case or spacing differs), which
                    ' the delete below removes, so newValue is added again after it.
                    newValueWasThere = True
                Catch exCheck As Exception
                    stringErrorMessage = tidyError(exCheck) & vbNewLine & vbNewLine & "LEX internals: Error raised in check multi operation"
                    GoTo ERREXIT
                End Try
ENDLINKED_1:
            Catch ex As Exception
                stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in add operation"
                GoTo ERREXIT
            End Try
        End If

        ' The link is written from the other side: objDN goes into linkedAttrName on the object
        ' whose DN is newValue, so newValue must be a DN string here.
        If isBackLink OrElse writeBackLink Then
            'add backlink
            Try
                modReq = New ModifyRequest(CStr(newValue), DirectoryAttributeOperation.Add, linkedAttrName, New Object() {objDN})
                add_ldapcontrols(modReq, ldapControls)
                modRes = DirectCast(ldapConnection.SendRequest(modReq), ModifyResponse)
                If modRes.ResultCode <> ResultCode.Success Then
                    stringErrorMessage = tidyError(modRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                    GoTo ERREXIT2
                End If
            Catch ex As DirectoryOperationException
                ' As above, the old target may be the new one, so objDN is written again after its
                ' removal there.
                backLinkWasThere = True
                Try
                    searchReq = New SearchRequest(newValue, "(objectClass=*)", SearchScope.Base, New String() {linkedAttrName})
                    add_ldapcontrols(searchReq, ldapControls)
                    searchRes = DirectCast(ldapConnection.SendRequest(searchReq), SearchResponse)
                    If searchRes.ResultCode <> ResultCode.Success Then
                        stringErrorMessage = tidyError(searchRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace/search operation"
                        GoTo ERREXIT2
                    End If

                    Dim iNumberOfAttributeEntries As Integer = 0
                    For Each dirAttr In searchRes.Entries(0).Attributes.Values
                        iNumberOfAttributeEntries = dirAttr.Count
                    Next
                    ' Same single-value rule as above, applied to the linked attribute on the
                    ' target object.
                    If iNumberOfAttributeEntries = 1 Then
                        'special handling for singe_value not yet existing is needed (there is no way to add a "faulty attribute value to a multivalued attribute that is empty")
                        'number of attribute 1 is allowed in case where object already HAS attribute but with different value.
                        Try
                            modReq = New ModifyRequest(CStr(newValue), DirectoryAttributeOperation.Replace, linkedAttrName, New Object() {objDN})
                            add_ldapcontrols(modReq, ldapControls)
                            modRes = DirectCast(ldapConnection.SendRequest(modReq), ModifyResponse)
                            If modRes.ResultCode <> ResultCode.Success Then
                                stringErrorMessage = tidyError(modRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace operation"
                                GoTo ERREXIT2
                            End If
                        Catch exReplace As Exception
                            stringErrorMessage = tidyError(exReplace) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:replace operation"
                            GoTo ERREXIT2
                        End Try
                        ' The replace touched only the new target, so objDN is still removed from
                        ' the old target below.
                        GoTo ENDLINKED_2
                    End If
                    If ex.Response.ResultCode <> ResultCode.AttributeOrValueExists AndAlso _
                            ex.Response.ResultCode <> ResultCode.EntryAlreadyExists Then
                        stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                        GoTo ERREXIT2
                    End If
                Catch exCheck As Exception
                    stringErrorMessage = tidyError(exCheck) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:check multi operation"
                    GoTo ERREXIT2
                End Try
ENDLINKED_2:
            Catch ex As Exception
                stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in backlink:add operation"
                GoTo ERREXIT2
            End Try
        End If

        'explicitly compensates write error
        'straightforward automatic compensation is foiled by use of DirectoryAttributeOperation
        If Not isBackLink Then
            ' Runs only after the new value is in place, so the attribute is never left with
            ' neither value.
            If Not oldValueIsNothing Then
                'remove newly written attribute where not empty before 
                Try
                    'relevant similar code: Else section of previous err handler)
                    modReq = New ModifyRequest(objDN, DirectoryAttributeOperation.Delete, attrName, New Object() {oldValue})
                    add_ldapcontrols(modReq, ldapControls)
                    ldapConnection.SendRequest(modReq)
                    If newValueWasThere Then
                        modReq = New ModifyRequest(objDN, DirectoryAttributeOperation.Add, attrName, New Object() {newValue})
                        add_ldapcontrols(modReq, ldapControls)
                        ldapConnection.SendRequest(modReq)
                    End If

                Catch ex As DirectoryOperationException
                    ' NoSuchAttribute means the old value is already gone, AttributeOrValueExists that
                    ' newValue is still there. An empty old value is tolerated too, because
                    ' oldValueIsNothing lets an empty string reach this delete.
                    If ex.Response.ResultCode <> ResultCode.NoSuchAttribute AndAlso ex.Response.ResultCode <> ResultCode.AttributeOrValueExists AndAlso Not IsNothing(oldValue) AndAlso oldValue.Length > 0 Then
                        stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in tidy operation"
                        GoTo ERREXIT
                    End If
                Catch ex As Exception
                    stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in tidy operation"
                    GoTo ERREXIT
                End Try
            End If
        End If

        'explicitly compensates write error
        'straightforward automatic compensation is foiled by use of DirectoryAttributeOperation
        If isBackLink OrElse writeBackLink Then
            'remove backlink of linked attribute
            If Not oldValueIsNothingOrNoString Then
                Try
                    'relevant similar code: Else section of previous err handler)
                    modReq = New ModifyRequest(CStr(oldValue), DirectoryAttributeOperation.Delete, linkedAttrName, New Object() {objDN})
                    add_ldapcontrols(modReq, ldapControls)
                    ldapConnection.SendRequest(modReq)
                    If backLinkWasThere Then
                        modReq = New ModifyRequest(CStr(newValue), DirectoryAttributeOperation.Add, linkedAttrName, New Object() {objDN})
                        add_ldapcontrols(modReq, ldapControls)
                        ldapConnection.SendRequest(modReq)
                    End If
                Catch ex As DirectoryOperationException
                    If ex.Response.ResultCode <> ResultCode.NoSuchAttribute AndAlso ex.Response.ResultCode <> ResultCode.AttributeOrValueExists Then    'value equality is not checked, because first paramenter is just the old link and second is just newly written value: either it matches or it is not the old value - it really can't be that value is NOT EQUAL, because we have just written it on the other side
                        stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in tidy operation"
                        GoTo ERREXIT2
                    End If
                Catch ex As Exception
                    stringErrorMessage = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in tidy operation"
                    GoTo ERREXIT2
                End Try
            End If
        End If

        If writeSame Then
            ' Passes False for same handling so this recursion stops after one level. A failure in
            ' the nested call shows its own dialog and reaches the caller only through result.
            write_attribute(ldapConnection, objDN, linkedAttrSameName, ldapControls, dirType, True, False, oldValue, newValue, parentForm, showErrorMessage, ari, result)
        End If

        ' Tells the caller whether the paired attribute was written. The error paths leave the
        ' caller's value unchanged.
        linkedSameHandling = writeSame
        Return True

ERREXIT:
        ' Offers Abort/Retry/Ignore only when ari is set, otherwise OK only. Every jump here has
        ' already set stringErrorMessage.
        err = New dlg_msgbox("Attribute Write Error", _
                "Could not write attribute  <" & tailorString(attrName, 195) & ">  to object " & vbNewLine & _
                tailorString(objDN, 375) & vbNewLine & vbNewLine & "Error message:", _
                stringErrorMessage, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), _
                False, True, parentForm, 425, 205, 60)
        result = err.ShowDialog()
        Return False

ERREXIT2:
        ' Names linkedAttrName and the newValue object, because most failures routed here come
        ' from writing the link on that object.
        err = New dlg_msgbox("Backlink Write Error", _
                "Could not write backlink  <" & tailorString(linkedAttrName, 195) & ">  to object " & vbNewLine & _
                tailorString(CStr(newValue), 375) & vbNewLine & vbNewLine & "Error message:", _
                stringErrorMessage, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), _
                False, True, parentForm, 425, 205, 60)
        result = err.ShowDialog()
        Return False
    End Function

    ''' <summary>
    ''' Single Replace of attrName with newValue, with no linked-attribute handling and no old-value
    ''' removal. Only DirectoryOperationException is turned into a dialog; other exceptions reach
    ''' the caller.
    ''' </summary>
    Public Function write_attribute_pure_replace(ByVal ldapConnection As LdapConnection, _
                                ByVal objDN As String, _
                                ByVal attrName As String, _
                                ByVal ldapControls() As DirectoryControl, _
                                ByVal newValue As Object, _
                                ByVal parentForm As Form, ByVal showErrorMessage As Boolean, _
                                ByVal ari As Boolean, ByRef result As DialogResult _
                                ) As Boolean

        Dim stringErrorMessage As String
        Dim err As dlg_msgbox

        Dim modReq As ModifyRequest
        Dim modRes As ModifyResponse

        result = DialogResult.None

        'BINARY handling
        If G_BinaryOptionAttributesList.ContainsKey(attrName) Then
            ' Same binary suffix rule as in write_attribute.
            attrName &= ";binary"
        End If

        Try
            modReq = New ModifyRequest(objDN, DirectoryAttributeOperation.Replace, attrName, New Object() {newValue})
            add_ldapcontrols(modReq, ldapControls)
            modRes = DirectCast(ldapConnection.SendRequest(modReq), ModifyResponse)
            If modRes.ResultCode <> ResultCode.Success Then
                stringErrorMessage = tidyError(modRes) & vbNewLine & vbNewLine & "LEX internals: Error raised in pure replace operation"
                GoTo ERREXIT
            End If
        Catch ex As DirectoryOperationException
            stringErrorMessage = tidyError(ex)
            GoTo ERREXIT
        End Try
        Return True

ERREXIT:
        err = New dlg_msgbox("Attribute Write Error", _
                "Could not write attribute  <" & tailorString(attrName, 195) & ">  to object " & vbNewLine & _
                tailorString(objDN, 375) & vbNewLine & vbNewLine & "Error message:", _
                stringErrorMessage, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), _
                False, True, parentForm, 425, 205, 60)
        result = err.ShowDialog()
        Return False
    End Function

End Module
