' Restores deleted directory objects over an LDAP connection and converts attribute values into
' object arrays. The undelete routine reads the object's entry, rebuilds its relative name and
' target container, and undeletes any deleted parent first by calling itself. It then sends a
' modify request that removes isDeleted and sets the new distinguished name. Both value helpers
' either start a fresh array or append to one, so the ranged-retrieval loop can collect slices of
' a large attribute into one array. Text comparison makes plain "=" string tests in this module
' case-insensitive.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Module mod_ldap
    ''' <summary>
    ''' The five ByRef arrays work as a parallel stack: the last index is the object being handled,
    ''' and all must have the same length so index currentObj is valid in each. Recursion grows
    ''' every array by one for a deleted parent, and errors are written at the failing object's own
    ''' index.
    ''' </summary>
    Public Function undelete_ad_obj(ByVal ldapCon As LdapConnection, _
                                ByVal ldapControls() As DirectoryControl, _
                                ByRef objDN() As String, _
                                ByRef newRDN() As String, _
                                ByRef newContainer() As String, _
                                ByRef objClass() As String, _
                                ByRef errMsg() As String) As Boolean
        Dim dirReq1 As DirectoryRequest
        Dim slashPos As Integer
        Dim RDNstring As String = ""
        Dim ldapSResult2 As SearchResponse = Nothing
        Dim ldapSRequest2 As SearchRequest = Nothing
        Dim ldapMRequest As ModifyRequest
        Dim ldapMResponse As ModifyResponse
        Dim modAttr() As DirectoryAttributeModification
        Dim currentObj As Integer
        Dim parentObj As String
        Dim ldapAttr As DirectoryAttribute
        Dim attrValues() As Object = New Object() {}
        Dim ht As New Hashtable(ciComparer)

        ldapMResponse = Nothing
        ldapMRequest = Nothing
        ReDim modAttr(-1)
        currentObj = objDN.Length - 1
        errMsg(currentObj) = ""

        ' Escaped commas become two spaces so they keep their length and are not taken as
        ' separators; "\0a" becomes a line feed. Example: "CN=Bob\0ADEL:x,CN=Deleted Objects,DC=a"
        ' lowercases and converts so the line feed sits at index 6, and the RDN becomes "CN=Bob".
        RDNstring = Replace(Replace(objDN(currentObj).ToLower, "\,", "  "), "\0a", vbLf)
        slashPos = RDNstring.IndexOfAny(New Char() {Chr(10), ","c})

        ' A DN with no line feed and no unescaped comma has no container part, so no target DN can
        ' be built.
        If slashPos < 0 Then
            newRDN(currentObj) = objDN(currentObj)
            errMsg(currentObj) = "Could not find a valid RDN / LEX Internals: Error raised in build destination operation"
            Return False
        End If

        ' The cut is taken from the original DN, keeping its case and escapes.
        newRDN(currentObj) = objDN(currentObj).Substring(0, slashPos)

        ' An empty last container means the caller gave no target, so the lastKnownParent
        ' attribute supplies it; otherwise only objectClass is read, for reporting.
        If newContainer(newContainer.Length - 1) = "" Then
            Try
                ldapSRequest2 = New SearchRequest(objDN(currentObj), "(objectClass=*)", SearchScope.Base, _
                                                                    New String() {"lastKnownParent", _
                                                                                  "structuralObjectClass", _
                                                                                  "objectClass"})
                dirReq1 = CType(ldapSRequest2, DirectoryRequest)
                add_ldapcontrols(dirReq1, ldapControls)
                ldapSRequest2 = CType(dirReq1, SearchRequest)
                ldapSResult2 = CType(ldapCon.SendRequest(ldapSRequest2), SearchResponse)

                If ldapSResult2.ResultCode <> ResultCode.Success Then
                    errMsg(currentObj) = Replace(Replace(tidyError(ldapSResult2), vbCrLf, "  "), vbLf, "  ") & " / LEX Internals: Error raised in read lastKnownParent operation"
                    Return False
                End If

                ' Each call with newArray True reallocates attrValues, so each hashtable entry
                ' keeps its own array and later attributes do not overwrite it.
                For Each ldapAttr In ldapSResult2.Entries(0).Attributes.Values
                    get_attribute_values(ldapAttr, attrValues, True)
                    ht.Add(ldapAttr.Name, attrValues)
                Next

                If Not ht.ContainsKey("lastKnownParent") Then
                    errMsg(currentObj) = "Could not find lastKnownParent attribute / LEX Internals: Error raised in read lastKnownParent operation"
                    Return False
                Else
                    ' Only the first value of lastKnownParent is used as the restore container.
                    newContainer(newContainer.Length - 1) = ht("lastKnownParent")(0)
                    objClass(currentObj) = get_objectClass(2, ht)
                End If
            Catch ex As Exception
                errMsg(currentObj) = Replace(Replace(tidyError(ex), vbCrLf, "  "), vbLf, "  ") & " / LEX Internals: Error raised in read lastKnownParent operation"
                Return False
            End Try
        Else
            Try
                ldapSRequest2 = New SearchRequest(objDN(currentObj), "(objectClass=*)", SearchScope.Base, _
                                                                    New String() {"objectClass"})
                dirReq1 = CType(ldapSRequest2, DirectoryRequest)
                add_ldapcontrols(dirReq1, ldapControls)
                ldapSRequest2 = CType(dirReq1, SearchRequest)
                ldapSResult2 = CType(ldapCon.SendRequest(ldapSRequest2), SearchResponse)

                If ldapSResult2.ResultCode <> ResultCode.Success Then
                    ' A failed class lookup is not fatal here; the object is still restored, with
                    ' "???" as its class.
                    objClass(currentObj) = "???"
                Else
                    For Each ldapAttr In ldapSResult2.Entries(0).Attributes.Values
                        get_attribute_values(ldapAttr, attrValues, True)
                        ht.Add(ldapAttr.Name, attrValues)
                    Next
                    objClass(currentObj) = get_objectClass(2, ht)
                End If
            Catch
                objClass(currentObj) = "???"
            End Try
        End If

        ' The target DN is the cleaned RDN joined to the chosen container.
        parentObj = newRDN(currentObj) & "," & newContainer(currentObj)

        ' If the target container sits in the same container as the deleted object itself, the
        ' parent is taken to be deleted too and must be restored before this object.
        If get_container(newContainer(newContainer.Length - 1)).ToLower = get_container(objDN(currentObj).ToLower) Then
            ' Growing every array by one pushes the parent as the new last entry; its container
            ' slot starts as Nothing, which compares equal to "", so the recursive call reads the
            ' parent's own lastKnownParent.
            ReDim Preserve objDN(objDN.Length), newRDN(newRDN.Length), _
                           newContainer(newContainer.Length), errMsg(errMsg.Length), _
                           objClass(objClass.Length)
            objDN(objDN.Length - 1) = newContainer(currentObj)
            If Not undelete_ad_obj(ldapCon, ldapControls, objDN, newRDN, newContainer, objClass, errMsg) Then
                errMsg(currentObj) = "Deleted parent container could't be undeleted / LEX Internals: Error raised in undelete parent operation"
                Return False
            End If
            ' After the parent is restored, its new RDN and container at index currentObj + 1 give
            ' this object's real target container.
            newContainer(currentObj) = newRDN(currentObj + 1) & "," & newContainer(currentObj + 1)
            parentObj = newRDN(currentObj) & "," & newContainer(currentObj)
        End If

        ' Removing isDeleted and replacing distinguishedName in one request both restores the
        ' object and moves it to the target DN.
        ReDim modAttr(1)
        modAttr(0) = New DirectoryAttributeModification()
        modAttr(0).Operation = DirectoryAttributeOperation.Delete
        modAttr(0).Name = "isDeleted"
        modAttr(1) = New DirectoryAttributeModification()
        modAttr(1).Operation = DirectoryAttributeOperation.Replace
        modAttr(1).Name = "distinguishedName"
        modAttr(1).Add(parentObj)

        Try
            ldapMRequest = New ModifyRequest(objDN(currentObj), modAttr)
            dirReq1 = CType(ldapMRequest, DirectoryRequest)
            ' The caller's controls are attached to every request in this routine, the same way.
            add_ldapcontrols(dirReq1, ldapControls)
            ldapMRequest = CType(dirReq1, ModifyRequest)
            ldapMResponse = CType(ldapCon.SendRequest(ldapMRequest), ModifyResponse)
            If ldapMResponse.ResultCode <> ResultCode.Success Then
                errMsg(currentObj) = Replace(Replace(tidyError(ldapMResponse), vbCrLf, "  "), vbLf, "  ") & " / LEX Internals: Error raised in modify operation"
                Return False
            End If
        Catch ex As Exception
            ' When the modify throws, isRecycled is read only to give a clearer message; any error
            ' in that lookup is ignored and the general message below is used.
            Try
                ldapSRequest2 = New SearchRequest(objDN(currentObj), "(objectClass=*)", SearchScope.Base, _
                                                                    New String() {"isRecycled"})
                dirReq1 = CType(ldapSRequest2, DirectoryRequest)
                add_ldapcontrols(dirReq1, ldapControls)
                ldapSRequest2 = CType(dirReq1, SearchRequest)
                ldapSResult2 = CType(ldapCon.SendRequest(ldapSRequest2), SearchResponse)

                For Each ldapAttr In ldapSResult2.Entries(0).Attributes.Values
                    get_attribute_values(ldapAttr, attrValues, True)
                    ht.Add(ldapAttr.Name, attrValues)
                Next

                If ht.ContainsKey("isRecycled") Then
                    If CStr(ht("isRecycled")(0)).ToLower = "true" Then
                        errMsg(currentObj) = "Object has status 'RECYCLED' and cannot be restored!  " & Replace(Replace(tidyError(ex), vbCrLf, "  "), vbLf, "  ") & " / LEX Internals: Error raised in modify operation"
                        Return False
                    End If
                End If
            Catch
            End Try
            errMsg(currentObj) = Replace(Replace(tidyError(ex), vbCrLf, "  "), vbLf, "  ") & " / LEX Internals: Error raised in modify operation"
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' With newArray False the values are appended after the existing ones. Example: a 2-element
    ''' array plus 3 values grows to 5, and the new values fill indexes 2 to 4.
    ''' </summary>
    Public Sub get_attribute_values(ByVal ldapAttribute As DirectoryAttribute, _
                                     ByRef valueArray() As Object, _
                                     ByVal newArray As Boolean)
        Dim i, oldSize, fullIdx As Integer

        If newArray Then
            oldSize = 0
            ReDim valueArray(ldapAttribute.Count - 1)
        Else
            oldSize = valueArray.Length
            ReDim Preserve valueArray(oldSize + ldapAttribute.Count - 1)
        End If

        For i = 0 To ldapAttribute.Count - 1
            fullIdx = oldSize + i
            ' Binary values become printable text through octet_to_ascii_printable; all other
            ' values are turned into strings.
            If TypeOf (ldapAttribute.Item(i)) Is Byte() Then
                valueArray(fullIdx) = octet_to_ascii_printable(CType(ldapAttribute.Item(i), Byte()))
            Else
                valueArray(fullIdx) = CStr(ldapAttribute.Item(i))
                ' A string is cut at its first NUL character, so "abc" & Chr(0) & "x" is stored as
                ' "abc".
                If InStr(CStr(valueArray(fullIdx)), Chr(0)) > 0 Then
                    valueArray(fullIdx) = Left(CStr(valueArray(fullIdx)), InStr(CStr(valueArray(fullIdx)), Chr(0)) - 1)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same sizing rules as get_attribute_values, but every value ends up as a Byte array.
    ''' </summary>
    Public Sub get_attribute_octets(ByVal ldapAttribute As DirectoryAttribute, _
                                    ByRef valueArray() As Object, _
                                    ByVal newArray As Boolean)
        Dim i, oldSize As Integer
        Dim byteArray() As Byte

        If newArray Then
            oldSize = 0
            ReDim valueArray(ldapAttribute.Count - 1)
        Else
            oldSize = valueArray.Length
            ReDim Preserve valueArray(oldSize + ldapAttribute.Count - 1)
        End If

        For i = 0 To ldapAttribute.Count - 1
            If TypeOf (ldapAttribute.Item(i)) Is Byte() Then
                valueArray(oldSize + i) = ldapAttribute.Item(i)
            Else
                ' Text values are converted character by character with Asc, so each character
                ' becomes one byte.
                ldapAttribute.Item(i) = CStr(ldapAttribute.Item(i))
                Dim j As Integer
                ReDim byteArray(ldapAttribute.Item(i).Length - 1)
                For j = 0 To ldapAttribute.Item(i).Length - 1
                    byteArray(j) = Asc(Mid(CStr(ldapAttribute.Item(i)), j + 1, 1))
                Next
                valueArray(oldSize + i) = byteArray
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fetches the rest of a multi-valued attribute in ranged slices. valueArray must already hold
    ''' the first slice, and range is the bounds that slice came with, since each later slice is
    ''' appended. Any exception ends the loop and keeps the values gathered so far.
    ''' </summary>
    Public Sub get_full_range(ByVal ldapCon As LdapConnection, _
                              ByVal objDN As String, _
                              ByVal attrName As String, _
                              ByVal range As String, _
                              ByVal getBinary As Boolean, _
                              ByRef valueArray() As Object)
        Dim ldapSResult As SearchResponse = Nothing
        Dim ldapSRequest As SearchRequest
        Dim ldapAttr As DirectoryAttribute = Nothing
        Dim r As Integer
        Dim pos As Integer
        Try
            ' A range ending in "*" marks the last slice. An empty range or one without exactly
            ' one hyphen also stops the loop.
            While Not range.EndsWith("*")
                If Not range.Length > 0 Then
                    Exit While
                End If
                If Not range.Split("-"c).Length() = 2 Then
                    Exit While
                End If
                ' The next request starts one past the previous upper bound. Example: "0-1499"
                ' gives r = 1500 and asks for "member;range=1500-*".
                r = CInt(range.Split("-"c)(1)) + 1
                ldapSRequest = New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, New String() {attrName & ";range=" & r.ToString & "-*"})
                ldapSResult = CType(ldapCon.SendRequest(ldapSRequest), SearchResponse)
                If ldapSResult.Entries.Count = 0 Then
                    Exit While
                End If
                ' If the entry returns no attributes, there are no more values, so the routine
                ' returns at once.
                If ldapSResult.Entries(0).Attributes.Count = 0 Then
                    Exit Sub
                End If
                For Each ldapAttr In ldapSResult.Entries(0).Attributes.Values
                    attrName = ldapAttr.Name
                    pos = attrName.ToLower.IndexOf(";range=")
                    ' The returned name holds the real bounds, such as "member;range=1500-2999".
                    ' The text after ";range=" (7 characters) becomes the next range, and the loop
                    ' ends when it reads "1500-*".
                    range = attrName.Substring(pos + 7)
                    attrName = attrName.Substring(0, pos)
                    ' getBinary picks byte-array or text conversion, always in append mode.
                    If getBinary Then
                        get_attribute_octets(ldapAttr, valueArray, False)
                    Else
                        get_attribute_values(ldapAttr, valueArray, False)
                    End If
                Next
            End While
        Catch ex As Exception
        End Try
    End Sub
End Module
