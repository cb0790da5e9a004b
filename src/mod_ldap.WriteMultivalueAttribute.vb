Option Compare Text

#Region "Imports"

Imports System.DirectoryServices.Protocols

#End Region

Partial Module mod_ldap

#Region "Write Triggered ldap Wrapper Functions"

    ''' <summary>
    ''' Adds newValue to attrName on objDN and returns False only when the search-then-Add step
    ''' fails, after showing a dialog. Backlink failures each show their own dialog, and the
    ''' function still returns True. dirType selects the linked-attribute table from
    ''' currentLinkedAttrs. On return, linkedSameHandling tells the caller whether the paired
    ''' attribute was also written.
    ''' </summary>
    Public Function write_multivalue_attribute( _
    ByVal ldapConnection As LdapConnection, _
    ByVal objDN As String, _
    ByVal attrName As String, _
    ByVal ldapControls() As DirectoryControl, _
    ByVal dirType As Integer, _
    ByVal linkedAttrHandling As Boolean, _
    ByRef linkedSameHandling As Boolean, _
    ByVal newValue() As String, _
    ByVal parentForm As Form _
    ) As Boolean

        Dim a_lastSuccessfulLinkedAttr As String = ""
        Dim c_sErrMsg As String

        Dim b_dirTypeLinkedAttrs() As String
        Dim c_otherAttrBacklink As String = Nothing
        Dim c_otherAttrSame As String = Nothing
        Dim c_isLinkDBOnly As Boolean
        Dim c_isLinkExtraBackLink As Boolean
        Dim c_isLinkSame As Boolean
        ' c_otherAttrBacklink and c_otherAttrSame are set only through these lookups, and the code
        ' below uses them as attribute names. When linkedAttrHandling is False, all three mode
        ' flags stay False and only the plain Add runs.
        If linkedAttrHandling Then
            b_dirTypeLinkedAttrs = currentLinkedAttrs(dirType)
            c_isLinkDBOnly = isLinked_onlyBackLink(b_dirTypeLinkedAttrs, attrName, c_otherAttrBacklink)
            ' A backlink-only match rules out the extra-backlink mode, so at most one of the two
            ' backlink flags is True.
            If c_isLinkDBOnly OrElse Not isLinked_writeThisAndBackLink(b_dirTypeLinkedAttrs, attrName, c_otherAttrBacklink) Then
                c_isLinkExtraBackLink = False
            Else
                c_isLinkExtraBackLink = True
            End If

            ' The paired write needs both the caller's request and a table match; either one alone
            ' leaves c_isLinkSame False.
            If linkedSameHandling AndAlso isLinked_writeThisAndSame(b_dirTypeLinkedAttrs, attrName, c_otherAttrSame) Then
                c_isLinkSame = True
            Else
                c_isLinkSame = False
            End If
        Else
            c_isLinkDBOnly = False
            c_isLinkExtraBackLink = False
            c_isLinkSame = False
        End If

        Dim currValues(-1) As String
        ' The copy is taken before newValue is trimmed below, so backlinks are written for every
        ' requested DN, including DNs the object already held. Outside the backlink modes,
        ' currValues stays empty and the backlink loop does nothing.
        If c_isLinkDBOnly OrElse c_isLinkExtraBackLink Then
            currValues = CType(newValue.Clone(), String())
        Else
            ReDim currValues(-1)
        End If

        '-------------------------------------------------------------
        ' add current values (MODIFY)
        '-------------------------------------------------------------
        'normal mode
        If c_isLinkDBOnly = False Then

            Dim requestTemp As SearchRequest = Nothing
            Dim responseTemp As SearchResponse = Nothing
            ' Any failure of this search is swallowed, so newValue keeps all requested values and
            ' the Add below is tried with the full list.
            Try
                Dim attrObject As DirectoryAttribute
                requestTemp = New SearchRequest( _
                objDN, _
                "(objectClass=*)", _
                SearchScope.Base, _
                New String() {attrName})

                Dim ldapreq As DirectoryRequest = requestTemp
                add_ldapcontrols(ldapreq, ldapControls)
                requestTemp = CType(ldapreq, SearchRequest)

                responseTemp = ldapConnection.SendRequest(requestTemp)

                ' Each existing value is removed from newValue by shifting the tail left and
                ' shrinking by one. For example, with {A,B,C} and B already present, the index is
                ' 1, C moves to slot 1 giving {A,C,C}, and the resize gives {A,C}. A match in the
                ' last slot only shrinks the array.
                For Each attrObject In responseTemp.Entries.Item(0).Attributes.Values
                    Dim k As Integer = 0
                    For k = 0 To attrObject.Count - 1 Step 1
                        Dim deleteIndex As Integer
                        ' Array.IndexOf compares with Equals, so matching is exact and
                        ' case-sensitive; Option Compare Text does not apply here. Only the first
                        ' duplicate in newValue is removed per existing value.
                        deleteIndex = Array.IndexOf(newValue, attrObject.Item(k))
                        If deleteIndex >= 0 Then
                            If deleteIndex < newValue.Length - 1 Then
                                Array.ConstrainedCopy(newValue, deleteIndex + 1, newValue, deleteIndex, newValue.Length - deleteIndex - 1)
                            End If
                            ReDim Preserve newValue(UBound(newValue) - 1)
                        End If
                    Next
                Next

            Catch ex As Exception
            End Try

            ' The suffix is added after the search, so the search uses the plain name and only the
            ' Add and the error dialog see the suffixed name.
            If G_BinaryOptionAttributesList.ContainsKey(attrName) Then attrName += ";binary"
            ' If every value was already present, no Add is sent and the method goes on to the
            ' backlinks.
            If newValue.Length > 0 Then
                Try
                    Dim req As New ModifyRequest(objDN, _
                     DirectoryAttributeOperation.Add, _
                     attrName, _
                     newValue)
                    Dim ldapreq As DirectoryRequest = req
                    add_ldapcontrols(ldapreq, ldapControls)
                    req = CType(ldapreq, ModifyRequest)

                    Dim response As ModifyResponse = ldapConnection.SendRequest(req)

                    If response.ResultCode <> ResultCode.Success Then
                        c_sErrMsg = tidyError(response)
                        ' Jumping to the error label also skips the backlink loop and the paired
                        ' write.
                        GoTo LAttrWriteError
                    End If
                Catch ex As Exception
                    c_sErrMsg = tidyError(ex)
                    GoTo LAttrWriteError
                End Try
            End If
        End If

        '-------------------------------------------------------------
        ' write backlinks
        '-------------------------------------------------------------
        For i As Integer = 0 To currValues.Length - 1
            'loop var assignments
            a_lastSuccessfulLinkedAttr = currValues(i)

            'write backlink

            Try

                ' Each value is taken as the DN of a referenced object, and objDN is added to that
                ' object's backlink attribute. a_lastSuccessfulLinkedAttr holds this target DN for
                ' the error dialogs.
                Dim req As New ModifyRequest(a_lastSuccessfulLinkedAttr, _
                    DirectoryAttributeOperation.Add, _
                    c_otherAttrBacklink, _
                    objDN)
                Dim ldapreq As DirectoryRequest = req
                add_ldapcontrols(ldapreq, ldapControls)
                req = CType(ldapreq, ModifyRequest)

                Dim response As ModifyResponse = ldapConnection.SendRequest(req)

                If response.ResultCode <> ResultCode.Success Then
                    c_sErrMsg = tidyError(response) & vbCrLf & vbCrLf & _
                    "LEX internals: Error raised in backlink:add operation"
                    write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                End If
            Catch ex As DirectoryOperationException

                'the target object already has a backlink, check whether it is single or multi valued

                Dim request As SearchRequest
                Dim responseTemp As SearchResponse

                Try

                    ' The Add was refused, so the target's current backlink values are read to
                    ' decide between Replace and tolerating the refusal.
                    request = New SearchRequest( _
                     a_lastSuccessfulLinkedAttr, _
                     "(objectClass=*)", _
                     SearchScope.Base, _
                     New String() {c_otherAttrBacklink})

                    Dim ldapreq As DirectoryRequest = request
                    add_ldapcontrols(ldapreq, ldapControls)
                    request = CType(ldapreq, SearchRequest)

                    responseTemp = ldapConnection.SendRequest(request)

                    If responseTemp.ResultCode <> ResultCode.Success Then
                        c_sErrMsg = tidyError(responseTemp) & vbCrLf & vbCrLf & _
"LEX internals: Error raised in backlink:replace/search operation"
                        write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                    End If

                    ' The count comes from the last attribute the search returns. It stays 0 when
                    ' the target has no value for the backlink attribute.
                    Dim entryAttrValueCount As Integer = 0
                    For Each attrObject As DirectoryAttribute In responseTemp.Entries.Item(0).Attributes.Values
                        entryAttrValueCount = attrObject.Count
                    Next

                    ' With exactly one existing value, Replace overwrites it. For example, a
                    ' target holding DN X ends up holding only objDN, and X is dropped.
                    If entryAttrValueCount = 1 Then
                        'single valued backlink, so try to replace

                        Try
                            Dim req As New ModifyRequest(a_lastSuccessfulLinkedAttr, _
                                DirectoryAttributeOperation.Replace, _
                                c_otherAttrBacklink, _
                                objDN)
                            Dim ldapreq2 As DirectoryRequest = req
                            add_ldapcontrols(ldapreq2, ldapControls)
                            req = CType(ldapreq2, ModifyRequest)

                            Dim responseMod As ModifyResponse = ldapConnection.SendRequest(req)

                            If responseMod.ResultCode <> ResultCode.Success Then
                                c_sErrMsg = tidyError(responseMod) & vbCrLf & vbCrLf & _
               "LEX internals: Error raised in backlink:replace operation"
                                write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                            End If

                        Catch Exmod As Exception
                            c_sErrMsg = tidyError(Exmod) & vbCrLf & vbCrLf & _
           "LEX internals: Error raised in backlink:replace operation"
                            write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                        End Try

                        ' Moves on to the next DN. The remaining DNs, the paired attribute write
                        ' and the linkedSameHandling assignment are still reached.
                        write_multivalue_attribute = True
                        ' Continue skips the result-code check below, so any outcome of the
                        ' Replace is handled only by the dialogs above.
                        Continue For
                    End If

                    'neg = unexpected error, we got an err msg already: "already exists"
                    If ex.Response.ResultCode <> ResultCode.AttributeOrValueExists AndAlso _
                        ex.Response.ResultCode <> ResultCode.EntryAlreadyExists Then

                        ' Reached when the target holds zero or several values.
                        ' AttributeOrValueExists and EntryAlreadyExists are accepted silently as
                        ' the link already being there; any other code is reported.
                        c_sErrMsg = tidyError(ex) & vbCrLf & vbCrLf & _
                        "LEX internals: Error raised in backlink:add operation"
                        write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                    End If

                Catch eins As Exception
                    ' Covers failures of the check itself, for example when the search returns no
                    ' entry and Entries.Item(0) throws.
                    c_sErrMsg = tidyError(eins) & vbCrLf & vbCrLf & _
                    "LEX internals: Error raised in backlink:check multi operation"
                    write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
                End Try
            Catch eins As Exception
                c_sErrMsg = tidyError(eins) & vbCrLf & vbCrLf & _
                "LEX internals: Error raised in backlink:add operation"
                write_multivalue_attribute_backlink_error(c_otherAttrBacklink, a_lastSuccessfulLinkedAttr, c_sErrMsg, parentForm)
            End Try
        Next

        '-------------------------------------------------------------
        'Additionally write Same
        '-------------------------------------------------------------
        If c_isLinkSame Then
            ' The nested call passes False for linkedSameHandling, so it cannot start another
            ' paired write, and the two attributes do not call each other in turn. It receives
            ' newValue as already trimmed for this attribute, and its result is not checked.
            write_multivalue_attribute(ldapConnection, objDN, _
                c_otherAttrSame, ldapControls, _
                dirType, True, _
                False, newValue, parentForm)
        End If

        ' Set only on the path that completes, so the caller learns whether the paired write ran.
        linkedSameHandling = c_isLinkSame

        Return True

' Only the search-then-Add step reaches this path. The dialog names the attribute, including any
' ";binary" suffix.
LAttrWriteError:
        Dim DBox As dlg_msgbox
        DBox = New dlg_msgbox( _
        "Attribute Write Error", _
        "Could not write attribute  <" & tailorString(attrName, _
        195) & ">  to object " & vbCrLf & tailorString( _
        objDN, 375) & vbCrLf & vbCrLf & "Error message:", _
        c_sErrMsg, _
        MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
        False, True, parentForm, 425, 205, 60)
        DBox.ShowDialog()
        Return False
LSkipModAdd:

    End Function

    ''' <summary>
    ''' Shows one modal OK-only dialog naming the backlink attribute and the target DN. The callers
    ''' continue with the next value afterwards.
    ''' </summary>
    Private Sub write_multivalue_attribute_backlink_error( _
    ByVal otherAttrBacklink As String, _
    ByVal backlinkDN As String, _
    ByVal errMsg As String, _
    ByVal parentForm As Form)

        Dim DBox As dlg_msgbox
        DBox = New dlg_msgbox( _
        "Backlink Write Error", _
        "Could not write backlink  <" & tailorString(otherAttrBacklink, _
        195) & ">  to object " & vbCrLf & tailorString( _
        backlinkDN, 375) & vbCrLf & vbCrLf & "Error message:", _
        errMsg, _
        MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
        False, True, parentForm, 425, 205, 60)
        DBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores a single empty string in attrName on objDN. It returns True on success, and returns
    ''' False after a dialog on any failure. The search only decides the operation: Replace if the
    ''' entry returns the attribute, otherwise Add.
    ''' </summary>
    Public Function write_empty_attribute( _
    ByVal ldapConnection As LdapConnection, _
    ByVal objDN As String, _
    ByVal attrName As String, _
    ByVal ldapControls() As DirectoryControl, _
    ByVal parentForm As Form, _
    ByVal ari As Boolean, _
    ByRef result As DialogResult _
    ) As Boolean

        Dim request As SearchRequest
        Dim response As SearchResponse

        Dim DBox As dlg_msgbox
        Dim c_sErrMsg As String

        Try

            request = New SearchRequest( _
            objDN, _
            "(objectClass=*)", _
            SearchScope.Base, _
            New String() {attrName})

            Dim ldapreq As DirectoryRequest = request
            add_ldapcontrols(ldapreq, ldapControls)
            request = CType(ldapreq, SearchRequest)

            response = ldapConnection.SendRequest(request)

            ' As in the multivalue write, the suffix comes after the search, so only the modify
            ' request and the dialog use it.
            If G_BinaryOptionAttributesList.ContainsKey(attrName) Then attrName += ";binary"

            'attribute entry exists, replace value
            If response.Entries.Item(0).Attributes.Count > 0 Then

                ' The attribute already has values, so Replace leaves exactly one empty value.
                Try
                    Dim req As New ModifyRequest(objDN, DirectoryAttributeOperation.Replace, attrName, New String() {""})
                    Dim ldapreq2 As DirectoryRequest = req
                    add_ldapcontrols(ldapreq2, ldapControls)
                    req = CType(ldapreq2, ModifyRequest)

                    Dim responseMod As ModifyResponse = ldapConnection.SendRequest(req)

                    If responseMod.ResultCode <> ResultCode.Success Then
                        c_sErrMsg = tidyError(responseMod) & vbCrLf & vbCrLf & _
                        "LEX internals: Error raised in replace operation"
                        GoTo LEmptyAttrWriteError
                    End If
                Catch exmod As Exception
                    c_sErrMsg = tidyError(exmod) & vbCrLf & vbCrLf & _
                "LEX internals: Error raised in replace operation"
                    GoTo LEmptyAttrWriteError
                End Try

            Else
                'attribute entry not found, add this 

                Try
                    ' The attribute is absent, so Add creates it with one empty value.
                    Dim req As New ModifyRequest(objDN, DirectoryAttributeOperation.Add, attrName, New String() {""})
                    Dim ldapreq2 As DirectoryRequest = req
                    add_ldapcontrols(ldapreq2, ldapControls)
                    req = CType(ldapreq2, ModifyRequest)

                    Dim responseMod As ModifyResponse = ldapConnection.SendRequest(req)

                    If responseMod.ResultCode <> ResultCode.Success Then
                        c_sErrMsg = tidyError(responseMod) & vbCrLf & vbCrLf & _
                        "LEX internals: Error raised in add operation"
                        GoTo LEmptyAttrWriteError
                    End If

                Catch exmod As Exception
                    c_sErrMsg = tidyError(exmod) & vbCrLf & vbCrLf & _
                "LEX internals: Error raised in add operation"
                    GoTo LEmptyAttrWriteError
                End Try

            End If

        Catch ex As Exception
            ' Search failures end up here, including a missing entry that makes Entries.Item(0)
            ' throw.
            c_sErrMsg = tidyError(ex) & vbCrLf & vbCrLf & _
            "LEX internals: Error raised in eval operation"
            GoTo LEmptyAttrWriteError
        End Try

        Return True
LEmptyAttrWriteError:

        ' When ari is True, the dialog offers Abort, Retry and Ignore, so the caller can decide
        ' from result whether to repeat the write.
        DBox = New dlg_msgbox( _
        "Attribute Write Error", _
        "Could not write empty attribute  <" & tailorString(attrName, _
        195) & ">  to object " & vbCrLf & tailorString( _
        objDN, 375) & vbCrLf & vbCrLf & "Error message:", _
        c_sErrMsg, _
        MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), _
        False, True, parentForm, 425, 205, 60)
        ' result is assigned only on this error path; after success it keeps the caller's value.
        result = DBox.ShowDialog()

        Return False

    End Function

#End Region

End Module
