' These helpers change LDAP entries through a System.DirectoryServices.Protocols connection:
' remove_attribute deletes a whole attribute or one value and keeps linked attributes on other
' objects consistent, set_attribute_bits sets or clears bits in a single-valued integer attribute,
' and get_value_array reads several attributes of one object into a hashtable. Linked handling
' depends on a per-directory table from currentLinkedAttrs, which the isLinked_* functions parse
' to find an attribute's partner and how it must be maintained. Every public function presets the
' ByRef result to None, shows a dlg_msgbox on failure, and returns the pressed button through
' result. Option Compare Text makes every "=" on strings in this module case-insensitive.
Option Compare Text
Imports System
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography


Imports System.DirectoryServices.Protocols


Partial Module mod_ldap


#Region "Functions for working with LDAP data"

    ''' <summary>
    ''' Shows a critical error dialog for a backlink that could not be written, naming the partner
    ''' attribute and the target DN; ari selects Abort/Retry/Ignore buttons instead of a single OK.
    ''' </summary>
    Private Sub write_multivalue_array_error(ByVal otherAttrBacklink As String, ByVal backlinkDN As String, ByVal errMsg As String, ByVal parentForm As Windows.Forms.Form, ByVal ari As Boolean, ByRef result As System.Windows.Forms.DialogResult)

        Dim errDialog As dlg_msgbox

        errDialog = New dlg_msgbox(
            "Backlink Write Error",
            "Could not write backlink  <" & tailorString(otherAttrBacklink, 195) & ">  to object " & vbNewLine & tailorString(backlinkDN, 375) & vbNewLine & vbNewLine & "Error message:",
            errMsg,
            MsgBoxStyle.Critical,
            CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle),  'buttons
            False, True, parentForm, 425, 205, 60)

        ' ShowDialog blocks until the user closes the dialog, and the pressed button goes back to
        ' the caller through the ByRef result.
        result = errDialog.ShowDialog()
    End Sub

    '*********************************************************************
    '
    ' = remove_attribute
    ' 
    ' == all values of attribute or just one
    ' == also handle bi-directional links
    '
    '*********************************************************************
    Public Function remove_attribute(ByVal ldapConnection As LdapConnection,
                                     ByVal objDN As String,
                                     ByVal attrName As String,
                                     ByVal ldapControls() As DirectoryControl,
                                     ByVal dirType As Integer,
                                     ByVal linkedAttrHandling As Boolean,
                                     ByRef linkedSameHandling As Boolean,
                                     ByVal entireAttribute As Boolean,
                                     ByVal oldValue As Object,
                                     ByVal parentForm As Windows.Forms.Form,
                                     ByVal ari As Boolean,
                                     ByRef result As System.Windows.Forms.DialogResult) As Boolean

        ' Tracks which kind of link attrName has, because that decides whether the attribute
        ' itself is deleted and whether its DN values are visited to delete objDN from the partner
        ' attribute.
        Dim errDialog As dlg_msgbox
        Dim errmsg As String
        Dim backlinkDN As String = ""

        'work variables
        Dim i As Integer
        Dim j As Integer
        Dim singleDirAttr As DirectoryAttribute
        Dim ldapSearchRequest As SearchRequest = Nothing
        Dim ldapSearchResponse As SearchResponse = Nothing
        Dim deleteAttributeRequest As ModifyRequest
        Dim deleteAttributeResponse As ModifyResponse
        ' After a failed delete, noException is True when the failure must be reported and False
        ' when a follow-up read shows the value is already gone; dontDeleteExisting marks a
        ' partner that the client itself must clean up.
        Dim noException As Boolean, dontDeleteExisting As Boolean, write_also_same As Boolean

        ' other receives the partner attribute name from the isLinked helpers and stays Nothing
        ' when neither of them matches.
        Dim other As String = Nothing
        Dim other_also_same As String = Nothing
        Dim attrValues() As Object = Nothing
        Dim backlinkExists As Boolean

        'Preset of return and "handle" variables
        result = DialogResult.None

        '* * * Handle linked attributes: includes delete_backlink * * *
        'If linkedAttrHandling was requested, check whether to write_backlink
        If linkedAttrHandling Then
            ' An unknown dirType yields an empty table, so every link check below returns False
            ' and only the plain delete runs.
            Dim linkedAttribs As String() = currentLinkedAttrs(dirType)
            ' When attrName is the backlink-only side, the attribute on objDN is not deleted at
            ' all; the removal is done instead by deleting objDN from the partner attribute on
            ' each referenced object.
            backlinkExists = isLinked_onlyBackLink(linkedAttribs, attrName, other)
            ' Checked only when no backlink-only entry matched, so this call can replace other
            ' only in that case.
            If Not backlinkExists AndAlso isLinked_writeThisAndBackLink(linkedAttribs, attrName, other) Then
                dontDeleteExisting = True
            Else
                dontDeleteExisting = False
            End If
            ' linkedSameHandling arrives False from the recursive call below, so a mirrored
            ' attribute never leads back to the attribute that started the call.
            If linkedSameHandling AndAlso isLinked_writeThisAndSame(linkedAttribs, attrName, other_also_same) Then
                write_also_same = True
            Else
                write_also_same = False
            End If

        Else  'no linked attribute at all
            backlinkExists = False
            dontDeleteExisting = False
            write_also_same = False
        End If

        ' Attributes in G_BinaryOptionAttributesList get the ";binary" option appended before any
        ' read or delete; the recursive call appends it again for its own attribute name.
        If G_BinaryOptionAttributesList.ContainsKey(attrName) Then
            attrName += ";binary"
        End If


        ' Starts empty so the backlink loop does nothing unless one of the link branches below
        ' fills it.
        attrValues = New String() {}

        ' The DN values are collected before the delete, because once the whole attribute is gone
        ' they can no longer be read back.
        If backlinkExists OrElse dontDeleteExisting Then
            If entireAttribute Then
                Try
                    ldapSearchRequest = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attrName)
                    add_ldapcontrols(ldapSearchRequest, ldapControls)
                    ldapSearchResponse = CType(ldapConnection.SendRequest(ldapSearchRequest), SearchResponse)
                    If ldapSearchResponse.ResultCode <> ResultCode.Success Then
                        errmsg = tidyError(ldapSearchResponse) & vbNewLine & vbNewLine & "LEX internals: Error raised in replace/search operation"
                        GoTo err_remove_attribute
                    End If
                    ' A base-scope search returns at most the object itself; if no entry comes
                    ' back, Entries(0) throws and the catch reports it as a search error.
                    For Each singleDirAttr In ldapSearchResponse.Entries(0).Attributes.Values
                        get_attribute_values(singleDirAttr, attrValues, True)
                    Next
                Catch ex As Exception
                    errmsg = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in replace/search operation"
                    GoTo err_remove_attribute
                End Try
            Else
                ' oldValue is late-bound here, so .Length is resolved at run time; a Nothing or
                ' empty oldValue leaves no DN to unlink.
                If Not IsNothing(oldValue) AndAlso oldValue.Length <> 0 Then
                    attrValues = New String() {CStr(oldValue)}
                Else
                    attrValues = New String() {}
                End If
            End If
        End If

        'remove attribute (not backlink)
        If Not backlinkExists Then
            ' Without entireAttribute a non-empty oldValue is required. For example,
            ' entireAttribute False and oldValue "" skips the server and reports "Cannot remove
            ' empty value.".
            If entireAttribute OrElse (Not IsNothing(oldValue) AndAlso oldValue.Length <> 0) Then
                Try
                    ' remove option
                    If entireAttribute Then
                        ' A Delete modification without values removes every value of the
                        ' attribute; the overload with oldValue removes only that one value.
                        deleteAttributeRequest = New ModifyRequest(objDN, DirectoryAttributeOperation.Delete, attrName)
                    Else
                        deleteAttributeRequest = New ModifyRequest(objDN, DirectoryAttributeOperation.Delete, attrName, oldValue)
                    End If
                    add_ldapcontrols(deleteAttributeRequest, ldapControls)
                    deleteAttributeResponse = CType(ldapConnection.SendRequest(deleteAttributeRequest), ModifyResponse)
                    If deleteAttributeResponse.ResultCode <> ResultCode.Success Then
                        errmsg = tidyError(deleteAttributeResponse) & vbNewLine & vbNewLine & "LEX internals: Error raised in remove operation"
                        GoTo err_remove_attribute
                    End If
                Catch ex As Exception
                    ' NoSuchAttribute means the value is already gone and is accepted silently;
                    ' any other failure is checked by reading the attribute again and is reported
                    ' only if the value is still there or the read itself fails.
                    If (TypeOf ex IsNot DirectoryOperationException) OrElse DirectCast(ex, DirectoryOperationException).Response.ResultCode <> ResultCode.NoSuchAttribute Then
                        'see if attribute still exists with same value
                        Try
                            ldapSearchRequest = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attrName)
                            add_ldapcontrols(ldapSearchRequest, ldapControls)
                            ldapSearchResponse = CType(ldapConnection.SendRequest(ldapSearchRequest), SearchResponse)
                            noException = False
                            If ldapSearchResponse.ResultCode <> ResultCode.Success Then
                                noException = True : GoTo y_until_failure
                            End If
                            For Each singleDirAttr In ldapSearchResponse.Entries(0).Attributes.Values
                                For i = 0 To singleDirAttr.Count - 1
                                    ' With entireAttribute any remaining value means the delete
                                    ' did not happen; otherwise only a value that values_different
                                    ' does not distinguish from oldValue counts.
                                    If entireAttribute OrElse Not values_different(singleDirAttr(i), oldValue) Then
                                        noException = True : Exit For
                                    End If
                                Next i
                            Next
                        Catch ex2 As Exception
                            noException = True
                        End Try
y_until_failure:
                        If noException Then
                            errmsg = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in remove operation"
                            GoTo err_remove_attribute
                        End If
                    End If
                End Try
            Else
                errmsg = "Cannot remove empty value."
                GoTo err_remove_attribute
            End If
        End If


        'remove backlink(s)
        For i = 0 To attrValues.Length - 1
            backlinkDN = CStr(attrValues(i))
            Try
                deleteAttributeRequest = New ModifyRequest(backlinkDN, DirectoryAttributeOperation.Delete, other, objDN)
                add_ldapcontrols(deleteAttributeRequest, ldapControls)
                deleteAttributeResponse = CType(ldapConnection.SendRequest(deleteAttributeRequest), ModifyResponse)
                ' Failures in this loop do not stop it: a dialog is shown, the next DN is
                ' processed whatever button was pressed, result keeps the last choice, and the
                ' function still returns True.
                If deleteAttributeResponse.ResultCode <> ResultCode.Success Then
                    errmsg = tidyError(deleteAttributeResponse) & vbNewLine & vbNewLine & "LEX internals: Error raised in remove operation"
                    errDialog = New dlg_msgbox("Backlink Remove Error", "Could not remove backlink  <" & tailorString(other, 178) & ">  from object " & vbNewLine & tailorString(backlinkDN, 375) & vbNewLine & vbNewLine & "Error message:", errmsg, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), False, True, parentForm, 425, 205, 60)
                    result = errDialog.ShowDialog()
                End If
            Catch ex As Exception
                ' Same tolerance as for the main delete: the partner value is treated as removed
                ' unless a re-read of backlinkDN still finds objDN in other.
                If (TypeOf ex IsNot DirectoryOperationException) OrElse DirectCast(ex, DirectoryOperationException).Response.ResultCode <> ResultCode.NoSuchAttribute Then
                    'see if attribute still exists with same value
                    Try
                        ldapSearchRequest = New SearchRequest(backlinkDN, "(objectClass=*)", SearchScope.Base, other)
                        add_ldapcontrols(ldapSearchRequest, ldapControls)
                        ldapSearchResponse = CType(ldapConnection.SendRequest(ldapSearchRequest), SearchResponse)
                        noException = False
                        If ldapSearchResponse.ResultCode <> ResultCode.Success Then
                            noException = True : GoTo x_until_failure
                        End If

                        For Each singleDirAttr In ldapSearchResponse.Entries(0).Attributes.Values
                            For j = 0 To singleDirAttr.Count - 1
                                If Not values_different(singleDirAttr(j), objDN) Then
                                    noException = True : Exit For
                                End If
                            Next j
                        Next

                    Catch ex2 As Exception
                        noException = True
                    End Try

x_until_failure:
                    If noException Then

                        errmsg = tidyError(ex) & vbNewLine & vbNewLine & "LEX internals: Error raised in remove operation"
                        errDialog = New dlg_msgbox("Backlink Remove Error", "Could not remove backlink  <" & tailorString(other, 178) & ">  from object " & vbNewLine & tailorString(backlinkDN, 375) & vbNewLine & vbNewLine & "Error message:", errmsg, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), False, True, parentForm, 425, 205, 60)
                        result = errDialog.ShowDialog()
                    End If
                End If
            End Try
        Next i

        '* * * Handle equal-attributes: includes delete_backlink * * *
        If write_also_same Then
            remove_attribute(ldapConnection,
                             objDN,
                             other_also_same,
                             ldapControls,
                             dirType,
                             True,
                             False,
                             entireAttribute,
                             oldValue,
                             parentForm,
                             ari,
                             result)
        End If

        ' Tells the caller through the ByRef flag whether a mirrored attribute was processed as
        ' well.
        linkedSameHandling = write_also_same
        Return True   'True: successfully removed; False: error

' This block is reached only through GoTo from the read and delete of the attribute itself, never
' from the backlink loop.
err_remove_attribute:
        errDialog = New dlg_msgbox(
            "Attribute Remove Error",
            "Could not remove attribute  <" & tailorString(attrName, 178) & ">  from object " & vbNewLine & tailorString(objDN, 375) & vbNewLine & vbNewLine & "Error message:",
            errmsg,
            MsgBoxStyle.Critical,
            CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle),  'buttons
            False, True, parentForm, 425, 205, 60)

        result = errDialog.ShowDialog()
        Return False   'True: successfully removed; False: error
    End Function

    '*********************************************************************
    '
    ' = set_attribute_bits
    ' 
    '*********************************************************************
    Public Function set_attribute_bits(ByVal ldapConnection As LdapConnection,
                                       ByVal objDN As String,
                                       ByVal attrName As String,
                                       ByVal ldapControls() As DirectoryControl,
                                       ByVal value As Integer,
                                       ByVal remove As Integer,
                                       ByVal parentForm As Windows.Forms.Form,
                                       ByVal ari As Boolean,
                                       ByRef result As System.Windows.Forms.DialogResult) As Boolean

        ' Reads the attribute, combines its single value with the bit mask and writes the result
        ' back. For example, a current value of 514 with value 2 gives 514 And Not 2 = 512 when
        ' remove is nonzero, and 512 Or 2 = 514 when it is zero.
        Dim errDialog As dlg_msgbox
        Dim errmsg As String
        Dim singleDirAttr As DirectoryAttribute
        Dim newValue As Integer

        'Preset of return and "handle" variables
        result = DialogResult.None

        'Preset of work variables
        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim modifyRequest As ModifyRequest
        Dim modifyResponse As ModifyResponse
        Dim attrValues() As Object = Nothing
        ' ReDim to -1 gives an empty array, so an object without the attribute leads to Length 0
        ' and the Add branch.
        ReDim attrValues(-1)

        If G_BinaryOptionAttributesList.ContainsKey(attrName) Then
            attrName += ";binary"
        End If

        Try
            searchRequest = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attrName)
            add_ldapcontrols(searchRequest, ldapControls)
            searchResponse = CType(ldapConnection.SendRequest(searchRequest), SearchResponse)
            If searchResponse.ResultCode <> ResultCode.Success Then
                errmsg = tidyError(searchResponse) & vbNewLine & vbNewLine & "LEX internals: Error raised in read value operation"
                GoTo err_set_attribute_bits
            End If
            For Each singleDirAttr In searchResponse.Entries(0).Attributes.Values
                get_attribute_values(singleDirAttr, attrValues, True)
            Next

            ' A bitfield needs exactly one value; two or more values are refused before anything
            ' is written.
            If attrValues.Length > 1 Then
                errmsg = "Integer attribute is multivalued and therefore cannot be set as an integer bitfield"
                GoTo err_set_attribute_bits
            ElseIf attrValues.Length = 1 Then
                ' remove is an Integer that is used as a condition here: any nonzero value clears
                ' the bits in value and zero sets them.
                If remove Then
                    ' attrValues(0) is converted implicitly from the returned value to Integer, so
                    ' a non-numeric value throws and ends in the general catch.
                    newValue = attrValues(0) And (Not value)
                Else
                    newValue = attrValues(0) Or value
                End If
                ' Replace writes the combined number back as its decimal string in one
                ' modification.
                modifyRequest = New ModifyRequest(objDN, DirectoryAttributeOperation.Replace, attrName, CStr(newValue))
                add_ldapcontrols(modifyRequest, ldapControls)
                modifyResponse = CType(ldapConnection.SendRequest(modifyRequest), ModifyResponse)
            Else
                ' With no existing value there is nothing to clear, but setting simply adds value
                ' as the attribute's first value.
                If remove Then
                    errmsg = "Integer attribute could not be read and therefor cannot be bit-removed"
                    GoTo err_set_attribute_bits
                Else
                    newValue = value
                    modifyRequest = New ModifyRequest(objDN, DirectoryAttributeOperation.Add, attrName, CStr(newValue))
                    add_ldapcontrols(modifyRequest, ldapControls)
                    modifyResponse = CType(ldapConnection.SendRequest(modifyRequest), ModifyResponse)
                End If
            End If

            ' Every branch that reaches this line has assigned modifyResponse, because the other
            ' branches leave through GoTo first.
            If modifyResponse.ResultCode <> ResultCode.Success Then
                errmsg = tidyError(modifyResponse) & vbNewLine & vbNewLine & "LEX internals: Error raised in set value operation"
                GoTo err_set_attribute_bits
            End If

        Catch ex As Exception  'outer = general catch
            ' Exceptions are reported through tidyError alone, without the internals suffix used
            ' for non-success responses.
            errmsg = tidyError(ex)
            GoTo err_set_attribute_bits
        End Try

        Return True   'True: successfully changed; False: error
err_set_attribute_bits:
        errDialog = New dlg_msgbox("Attribute Remove Error", "Could not remove attribute  <" & tailorString(attrName, 178) & ">  from object " & vbNewLine & tailorString(objDN, 375) & vbNewLine & vbNewLine & "Error message:", errmsg, MsgBoxStyle.Critical, CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), False, True, parentForm, 425, 205, 60)

        result = errDialog.ShowDialog()
        Return False   'True: successfully changed; False: error
    End Function


    '*********************************************************************
    '
    ' = get_value_array
    ' 
    ' - called by:
    '       compare_attrs_and_classes
    '       getAttributeBufferValues
    ' - trying to get an empty string or nothing as searchSpec will result in error/exception
    ' 
    '*********************************************************************
    Public Function get_value_array(ByVal ldapCon As LdapConnection,
                                                ByVal objDN As String,
                                                ByVal attributes() As String,
                                                ByRef values As Hashtable,
                                                ByVal parentForm As Windows.Forms.Form,
                                                ByVal ari As Boolean,
                                                ByRef result As System.Windows.Forms.DialogResult) As Boolean

        ' Fetches all requested attributes with one base-scope search, without directory controls,
        ' and stores each returned attribute under its name as an array of its values.
        Dim errDialog As dlg_msgbox
        Dim errmsg As String
        Dim singleDirResult As SearchResultEntry
        Dim singleDirAttr As DirectoryAttribute

        'Preset of return and "handle" variables
        result = DialogResult.None

        'Preset of work variables
        Dim ldapSearchRequest As SearchRequest = Nothing
        Dim ldapSearchResponse As SearchResponse = Nothing
        Dim attrValues() As Object = Nothing
        ReDim attrValues(-1)
        ' values is replaced with a new Hashtable using ciComparer before anything can fail, so
        ' callers never keep data from an earlier call.
        values = New Hashtable(ciComparer)

        ' An empty attribute list returns True with the empty table and sends no request.
        If attributes.Length = 0 Then Return True

        Try
            ldapSearchRequest = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, attributes)
            ldapSearchResponse = CType(ldapCon.SendRequest(ldapSearchRequest), SearchResponse)

            For Each singleDirAttr In ldapSearchResponse.Entries(0).Attributes.Values
                ' Under Option Compare Text this comparison ignores case, so objectSid matches;
                ' its binary SID is read through get_attribute_octets, and every other attribute
                ' goes through get_attribute_values.
                If LCase(singleDirAttr.Name) = "objectSid" Then
                    get_attribute_octets(singleDirAttr, attrValues, True)
                    ' Hashtable.Add throws on a key that is already present, and that exception
                    ' ends in the general catch below.
                    values.Add(singleDirAttr.Name, attrValues)
                Else
                    get_attribute_values(singleDirAttr, attrValues, True)
                    values.Add(singleDirAttr.Name, attrValues)
                End If
            Next
            ' Setting the function name records True, which Exit Function below then returns.
            get_value_array = True  ' = success

        Catch ex As DirectoryOperationException
            ' When the server supplied a response, its result code and error text are shown;
            ' otherwise the message comes from the VB Err object that the caught exception filled.
            If Not IsNothing(ex.Response) Then
                errmsg = _
                    "[" & CStr(ex.Response.ResultCode) & "] " & ex.Message _
                    & vbNewLine & vbNewLine & ex.Response.ErrorMessage _
                    & vbNewLine & vbNewLine & "LEX internals: Error raised in get value operation"
            Else
                errmsg = _
                    "[" & CStr(Err.Number) & "] " & Trim(Err.Description) _
                    & vbNewLine & vbNewLine & "LEX internals: Error raised in get value operation"
            End If
            GoTo err_get_value_array
        Catch ex As Exception  'outer = general catch
            errmsg = _
                "[" & CStr(Err.Number) & "] " & Trim(Err.Description) _
                & vbNewLine & vbNewLine & "LEX internals: Error raised in get value operation"
            GoTo err_get_value_array
        End Try
        Exit Function 'success

err_get_value_array:
        ' Failures end with a dialog and False; result carries the pressed button back to the
        ' caller.
        errDialog = New dlg_msgbox( _
                        "Multi Attribute Write Error", _
                        "Could not write attributes to object " & vbNewLine & tailorString(objDN, 375) & vbNewLine & vbNewLine & "Error message:", _
                        errmsg, _
                        MsgBoxStyle.Critical, _
                        CType(IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), MsgBoxStyle), _
                        False, True, parentForm, 425, 205, 60)

        result = errDialog.ShowDialog()
        Return False

    End Function

#End Region

#Region "Functions to determine how linked attributes shall be handeled"

    ''' <summary>
    ''' Each table entry is split on ";" and read as first attribute, second attribute and direction
    ''' marker, so entries need at least three fields. Matches only the backlink-only markers: "  x
    ''' DN -&gt; " when attrName is the first field, or " &lt;- DN x  " when it is the second, and
    ''' returns the opposite field in other; the first matching entry wins.
    ''' </summary>
    Private Function isLinked_onlyBackLink(ByVal linkedAttrs As String(), ByVal attrName As String, ByRef other As String) As Boolean

        Dim singleLinkedAttr As String()
        Dim i As Integer
        For i = 0 To linkedAttrs.Length - 1
            singleLinkedAttr = Split(linkedAttrs(i), ";")
            ' The markers are compared with their exact spacing, so an entry whose marker differs
            ' only in blanks never matches.
            If attrName.ToLower = singleLinkedAttr(0).ToLower AndAlso singleLinkedAttr(2) = "  x DN -> " Then
                other = singleLinkedAttr(1)
                Return True
            End If
            If attrName.ToLower = singleLinkedAttr(1).ToLower AndAlso singleLinkedAttr(2) = " <- DN x  " Then
                other = singleLinkedAttr(0)
                Return True
            End If
        Next i
        Return False

    End Function

    ''' <summary>
    ''' Finds a partner that the client must write itself: attrName as the first field with " - DN
    ''' -&gt; " or " &lt;- DN -&gt; ", or as the second field with " &lt;- DN - " or " &lt;- DN
    ''' -&gt; ". For example, entry "a;b; &lt;- DN -&gt; " with attrName "b" returns True with other
    ''' = "a".
    ''' </summary>
    Private Function isLinked_writeThisAndBackLink(ByVal linkedAttrs As String(), ByVal attrName As String, ByRef other As String) As Boolean

        Dim singleLinkedAttr As String()
        Dim i As Integer
        For i = 0 To linkedAttrs.Length - 1
            singleLinkedAttr = Split(linkedAttrs(i), ";")
            If attrName.ToLower = singleLinkedAttr(0).ToLower Then
                If singleLinkedAttr(2) = " - DN -> " OrElse singleLinkedAttr(2) = " <- DN -> " Then
                    other = singleLinkedAttr(1)
                    Return True
                End If
            End If
            If attrName.ToLower = singleLinkedAttr(1).ToLower Then
                If singleLinkedAttr(2) = " <- DN - " OrElse singleLinkedAttr(2) = " <- DN -> " Then
                    other = singleLinkedAttr(0)
                    Return True
                End If
            End If
        Next i
        Return False

    End Function

    ''' <summary>
    ''' Finds a mirrored attribute that takes the same change: attrName as the first field with "
    ''' &gt;&gt;&gt;&gt;&gt;&gt; " or " &lt;&lt;&lt;&gt;&gt;&gt; ", or as the second field with "
    ''' &lt;&lt;&lt;&lt;&lt;&lt; " or " &lt;&lt;&lt;&gt;&gt;&gt; "; other is left unchanged when
    ''' nothing matches.
    ''' </summary>
    Public Function isLinked_writeThisAndSame(ByVal linkedAttrs As String(), ByVal attrName As String, ByRef other As String) As Boolean

        Dim singleLinkedAttr As String()
        Dim i As Integer
        For i = 0 To linkedAttrs.Length - 1
            singleLinkedAttr = Split(linkedAttrs(i), ";")
            If attrName.ToLower = singleLinkedAttr(0).ToLower Then
                If singleLinkedAttr(2) = " >>>>>> " OrElse singleLinkedAttr(2) = " <<<>>> " Then
                    other = singleLinkedAttr(1)
                    Return True
                End If
            End If
            If attrName.ToLower = singleLinkedAttr(1).ToLower Then
                If singleLinkedAttr(2) = " <<<<<< " OrElse singleLinkedAttr(2) = " <<<>>> " Then
                    other = singleLinkedAttr(0)
                    Return True
                End If
            End If
        Next i
        Return False

    End Function

    '*********************************************************************
    '
    ' = currentLinkedAttrs 
    ' 
    '*********************************************************************
    Public Function currentLinkedAttrs(ByVal dirType As Integer) As String()

        ' Selects the global link table for the directory type; each table is returned as it
        ' stands, and any type not listed here gets a new empty array, so no linked handling
        ' happens for it.
        Select Case dirType
            Case eLdapType.openLDAP
                Return G_linkedAttribsOpenLDAP
            Case eLdapType.ADS
                Return G_linkedAttribsADS
            Case eLdapType.eDir
                Return G_linkedAttribsEDir
            Case eLdapType.E2k
                Return G_linkedAttribsE55
            Case eLdapType.dirX
                Return G_linkedAttribsDirX
            Case eLdapType.iPlanet
                Return G_linkedAttribsiPlanet
            Case eLdapType.generic
                Return G_linkedAttribsGeneric
            Case Else
                Return New String() {}
        End Select

    End Function

#End Region

End Module
