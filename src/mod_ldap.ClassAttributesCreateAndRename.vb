' Works out which attributes a given combination of object classes may carry, and creates and
' renames directory entries over System.DirectoryServices.Protocols. get_attributes_fromClass
' merges the per-class attribute and must lists from the shared G_schema table, lets
' add_operationals append operational attributes, and caches the merged result in G_schema under a
' key built from the sorted classes. It then hands off to build_filtered_attribute_list, which
' applies the connection's blacklist or whitelist and caches that result per connection.
' create_obj and rename_obj send add and modify-DN requests and report failures in a dlg_msgbox,
' and rename_obj falls back to move_rename_subtree when the server refuses to rename an entry that
' has children. Option Strict Off is what lets the nested G_schema lookups be indexed late-bound.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.DirectoryServices.Protocols
Imports System.Xml.XPath
Imports System.Collections

Partial Module mod_ldap

    ''' <summary>
    ''' Returns the attribute list for a set of object classes, plus the must attributes and the
    ''' operational attributes that were appended, and sets classMultiString to the cache key. The
    ''' hashtables handed back in musts and explicitOps are the ones stored in the G_schema cache,
    ''' so changing them changes what later callers receive.
    ''' </summary>
    Public Sub get_attributes_fromClass(ByVal ldapClasses() As String, ByVal schIdx As Integer, ByVal ignoreFilter As Boolean, _
                                        ByRef ldapConInfo As LdapConnectionInfo, ByRef result() As String, ByRef musts As Hashtable, ByRef explicitOps As Hashtable, _
                                        ByRef classMultiString As String)
        Dim objType As Object = G_schema(schIdx)(1)(0)
        ' With no classes, empty results are returned and classMultiString is left as the caller
        ' passed it.
        If ldapClasses.Length = 0 Then
            result = New String() {}
            musts = New Hashtable(mod_helper.ciComparer) : explicitOps = New Hashtable(mod_helper.ciComparer) : Exit Sub
        End If
        ' Sorting makes the key independent of class order: {"user","Top"} and {"Top","user"} both
        ' give "top user", since Join separates with a space and LCase lowers it.
        Array.Sort(ldapClasses)
        classMultiString = LCase(Join(ldapClasses))

        ' Slot 4 of a schema entry caches one {attributes, musts, explicitOps} triple per class
        ' combination, and the merge below only runs on a miss.
        If Not G_schema(schIdx)(4).containsKey(classMultiString) Then
            Dim opsHash As Hashtable = New Hashtable(mod_helper.ciComparer), attrList As String() = New String() {}, outList() As String = New String() {}, key As String
            musts = New Hashtable(mod_helper.ciComparer) : explicitOps = New Hashtable(mod_helper.ciComparer)

            For q = 0 To UBound(ldapClasses)
                ' Classes not in slot 5 contribute nothing. For a known class, element 0 lists its
                ' attributes and the keys of element 1 are its must attributes; the
                ' case-insensitive hashtables keep one copy of names that several classes share.
                If G_schema(schIdx)(5).containsKey(ldapClasses(q)) Then
                    For p = 0 To UBound(G_schema(schIdx)(5)(ldapClasses(q))(0))
                        key = G_schema(schIdx)(5)(ldapClasses(q))(0)(p)
                        Try
                            If Not opsHash.ContainsKey(key) Then opsHash.Add(key, 0)
                        Catch
                        End Try
                    Next
                    For Each key In G_schema(schIdx)(5)(ldapClasses(q))(1).Keys
                        Try
                            If Not musts.ContainsKey(key) Then musts.Add(key, 0)
                        Catch
                        End Try
                    Next
                End If
            Next

            ' Hashtable key order is not defined, so the resulting attribute order is arbitrary.
            ' With no attributes found, ReDim to -1 yields an empty array.
            ReDim attrList(opsHash.Count - 1) : Dim idx As Integer = 0
            For Each key In opsHash.Keys
                attrList(idx) = key : idx += 1
            Next

            ' Operational attributes from slot 7 are appended unless the schema type value in
            ' element (1)(0) is 2.
            If objType <> 2 Then add_operationals(G_schema(schIdx)(7), attrList, explicitOps)

            If Not G_schema(schIdx)(4).containsKey(classMultiString) Then
                ' The Try keeps a duplicate-key exception from escaping if the key has been added
                ' since the check.
                Try : G_schema(schIdx)(4).Add(classMultiString, {attrList, musts, explicitOps}) : Catch : End Try
            End If
        End If

        ' The unfiltered cached list is returned as is, so callers share that array with the
        ' cache.
        If ignoreFilter OrElse ldapConInfo.ldapAttrFilterMode = LdapConnectionInfo.filterModeEnum.OFF Then
            result = G_schema(schIdx)(4)(classMultiString)(0)
        Else
            result = build_filtered_attribute_list(schIdx, classMultiString, ldapConInfo)
        End If
        musts = G_schema(schIdx)(4)(classMultiString)(1) : explicitOps = G_schema(schIdx)(4)(classMultiString)(2)
    End Sub

    ''' <summary>
    ''' Appends to attributList each key of operationalHash that is not already in it, compared
    ''' case-insensitively, and records each appended key in explicitOps. The array grows by one per
    ''' addition: from an empty list UBound is -1, so the first ReDim makes one slot at index 0.
    ''' explicitOps.Add throws if it already holds the key.
    ''' </summary>
    Public Sub add_operationals(ByVal operationalHash As Hashtable, ByRef attributList() As String, ByRef explicitOps As Hashtable)
        Dim key As String, found As Boolean, i As Integer
        For Each key In operationalHash.Keys
            found = False
            For i = 0 To attributList.Length - 1
                If StrComp(key, attributList(i), CompareMethod.Text) = 0 Then found = True : Exit For
            Next
            If Not found Then
                ReDim Preserve attributList(UBound(attributList) + 1)
                attributList(UBound(attributList)) = key
                explicitOps.Add(key, 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the attribute list for classMultiString after the connection's filter mode is
    ''' applied. It computes the list once per class key and reuses it from ldapAttrHash afterwards,
    ''' so filter changes are not seen for keys already stored there.
    ''' </summary>
    Public Function build_filtered_attribute_list(ByVal schIdx As Integer, ByVal classMultiString As String, ByRef ldapConInfo As LdapConnectionInfo) As String()
        Dim key As String, attrList() As String, dummy As Integer, e As Exception, fHash As String()
        If ldapConInfo.ldapAttrHash.ContainsKey(classMultiString) Then
            fHash = CType(ldapConInfo.ldapAttrHash.Item(classMultiString), String())
        Else
            ' Works on a clone so removals do not alter the array cached in G_schema.
            attrList = CType(G_schema(schIdx)(4)(classMultiString)(0).Clone, String())
            fHash = New String() {}
            Select Case ldapConInfo.ldapAttrFilterMode
                Case LdapConnectionInfo.filterModeEnum.BLACKLIST
                    For Each key In ldapConInfo.ldapAttrFilterList.Keys
                        ' Array.IndexOf matches exactly, including case, and only the first
                        ' occurrence is removed.
                        dummy = Array.IndexOf(attrList, key)
                        If dummy <> -1 Then
                            ' Rebuilds the list one shorter around the match: for {a,b,c} with b
                            ' at index 1, one element is copied from index 0 and UBound-1 = 1
                            ' element from index 2, giving {a,c}.
                            ReDim fHash(UBound(attrList) - 1)
                            Array.Copy(attrList, 0, fHash, 0, dummy)
                            Array.Copy(attrList, dummy + 1, fHash, dummy, UBound(attrList) - dummy)
                            attrList = CType(fHash.Clone, String())
                        End If
                    Next
                    fHash = attrList
                Case LdapConnectionInfo.filterModeEnum.WHITELIST
                    ' In whitelist mode the result is the filter list's keys, whether or not the
                    ' classes define them.
                    ReDim fHash(ldapConInfo.ldapAttrFilterList.Count - 1) : dummy = 0
                    For Each key In ldapConInfo.ldapAttrFilterList.Keys
                        fHash(dummy) = key : dummy += 1
                    Next
                Case Else
                    ' Any other mode fails the assertion in debug builds and leaves an empty list,
                    ' which is then cached.
                    Debug.Assert(1 = 0)
            End Select

            If Not ldapConInfo.ldapAttrHash.ContainsKey(classMultiString) Then
                Try : ldapConInfo.ldapAttrHash.Add(classMultiString, fHash) : Catch e : End Try
            End If
        End If
        Return fHash
    End Function

    ''' <summary>
    ''' Adds an entry at objDn with the given attributes, where each value is an array of values for
    ''' that attribute name. Returns True on success; otherwise it shows the error in a modal dialog
    ''' and returns False.
    ''' </summary>
    Public Function create_obj(ByVal ldapCon As LdapConnection, ByVal objDn As String, ByVal attributes As Hashtable, ByVal parentForm As Form) As Boolean
        Dim entry As String, dialog As dlg_msgbox
        Dim result As String, a As Integer, attrN(-1) As DirectoryAttribute
        Dim objVal As Object(), singleArray(0) As Object
        a = 0 : ReDim attrN(attributes.Count - 1)
        For Each entry In attributes.Keys
            ' A one-value attribute is handed over wrapped in singleArray, while longer arrays are
            ' cast to Object() and passed directly.
            If attributes.Item(entry).Length = 1 Then
                singleArray(0) = attributes.Item(entry)(0)
                attrN(a) = New DirectoryAttribute(entry, singleArray)
            Else
                objVal = CType(attributes.Item(entry), Object())
                attrN(a) = New DirectoryAttribute(entry, objVal)
            End If
            a += 1
        Next

        Try
            Dim createRQ As New AddRequest(objDn, attrN)
            ldapCon.SendRequest(createRQ)
        Catch ex As DirectoryOperationException
            ' The message starts with the server's result code in brackets and adds its error
            ' text; without a response, the VB Err number and description are used instead.
            If Not IsNothing(ex.Response) Then
                result = "[" & ex.Response.ResultCode & "] " & ex.Message & vbNewLine & vbNewLine & ex.Response.ErrorMessage
            Else : result = "[" & Err.Number & "] " & Trim(Err.Description)
            End If
            GoTo ERR
        Catch ex As Exception
            result = "[" & Err.Number & "] " & Trim(Err.Description) : GoTo ERR
        End Try

        Return True
ERR:
        dialog = New dlg_msgbox("Object Create Error", "Could not create obj  <" & tailorString(objDn, 240) & ">" & vbNewLine & vbNewLine & "Error message:", _
                                result, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 425, 205, 60)
        dialog.ShowDialog() : Return False
    End Function

    ''' <summary>
    ''' Renames objDN in place under its own parent and puts the resulting DN in newDN. With pure
    ''' set, newRDN is used exactly as given; otherwise it is taken as a bare value. Returns True on
    ''' success. On failure it shows an error dialog, offering Abort/Retry/Ignore when ari is set,
    ''' and returns False with the user's choice in result.
    ''' </summary>
    Public Function rename_obj(ByVal ldapCon As LdapConnection, ByVal objDN As String, ByVal newRDN As String, ByVal pure As Boolean, ByRef newDN As String, _
                               ByVal ldapPageSize As Integer, ByVal parentForm As Form, ByVal ari As Boolean, _
                               ByRef result As DialogResult, ByVal pgb As ProgressBar) As Boolean
        Dim dialog As dlg_msgbox, containerPath As String, errStr As String = Nothing
        Dim searchRq As SearchRequest = Nothing, searchRes As SearchResponse = Nothing
        result = DialogResult.None
        ' A DN without "=" skips straight to the error dialog, leaving newDN unchanged.
        If InStr(objDN, "=") = 0 Then
            errStr = "Syntax error in parameter section:" & vbNewLine & "objDN:  " & objDN & vbNewLine & "newRDN: " & newRDN
        Else
            ' Without pure, the attribute type of objDN is reused and the value escaped: objDN
            ' "cn=Old,ou=X" with newRDN "New" gives "cn=" & escape_rdn("New"), and newDN is that
            ' plus "," and the container path.
            containerPath = get_container(objDN) : If Not pure Then newRDN = Left(objDN, InStr(objDN, "=")) & escape_rdn(newRDN)
            newDN = newRDN & "," & containerPath
            Try  'first try to rename to "NewName,ParentDn"
                Dim renameRq As New ModifyDNRequest(objDN, containerPath, newRDN)  'parameters: dn, parent, newRDN 
                ' With no new parent set, the request only changes the RDN.
                renameRq.NewParentDistinguishedName = Nothing
                ' The request goes to add_single_ldapcontrol as a DirectoryRequest and is cast
                ' back, so whatever request that variable holds afterwards is the one sent. The
                ' control carries an empty value.
                Dim backupCast As DirectoryRequest = renameRq
                add_single_ldapcontrol(backupCast, "1.2.840.113556.1.4.1974", New Byte() {}, False, True)
                renameRq = DirectCast(backupCast, ModifyDNRequest)
                Dim renameRp As ModifyDNResponse = DirectCast(ldapCon.SendRequest(renameRq), ModifyDNResponse)

                If renameRp.ResultCode <> ResultCode.Success Then errStr = tidyError(renameRp) : GoTo ERR
            Catch ex As DirectoryOperationException
                If Not IsNothing(ex.Response) Then
                    ' Result code 66 means the entry has children and cannot be renamed directly.
                    If ex.Response.ResultCode = 66 Then ' Bei Fehler vom Typ Nicht-Leaf
                        Try
                            ' A base search on the new DN checks whether the target already
                            ' exists. A failing search, as when the target is absent, is swallowed
                            ' and the rename goes on.
                            searchRq = New SearchRequest(newRDN & "," & containerPath, "(objectClass=*)", SearchScope.Base, New String() {"objectClass"})
                            searchRes = CType(ldapCon.SendRequest(searchRq), SearchResponse)
                            If searchRes.Entries.Count > 0 Then errStr = "[68] Object already exists." : GoTo ERR 'Destination exists
                        Catch
                        End Try
                        Dim subtreeAnswer As Boolean
                        ' The warning is shown while G_subtreeCloneAsk is set, and ticking
                        ' chk_warning clears it so later renames proceed without asking.
                        If G_subtreeCloneAsk Then
                            dialog = New dlg_msgbox("Object Rename", "The directory server doesn't allow direct renaming of objects that contain child objects (Error 66 - ""Not allowed on non-leafs"")." & vbNewLine & vbNewLine & _
                                                    "LEX can rename this object by creating a subtree with the new name and moving all the leaf objects to this subtree." & vbNewLine & vbNewLine & _
                                                    "Please note that all the container objects will be NEW objects with NEW attributes (like IDs, GUIDs, ACLs...)! Do you want to proceed?", _
                                                    "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, True, False, parentForm, 420, 170, 0)
                            dialog.ShowDialog()
                            G_subtreeCloneAsk = Not dialog.chk_warning.Checked : subtreeAnswer = (dialog.DialogResult = DialogResult.Yes)
                        Else : subtreeAnswer = True
                        End If
                        If subtreeAnswer Then
                            ' The subtree move's own outcome and result are returned. Declining
                            ' returns False with result still None and no error dialog.
                            Return move_rename_subtree(ldapCon, objDN, containerPath, newRDN, ldapPageSize, parentForm, ari, result, pgb)
                        Else : Return False
                        End If
                    Else : errStr = tidyError(ex)
                    End If
                Else : errStr = tidyError(ex)
                End If
                GoTo ERR
            Catch ex As Exception
                errStr = tidyError(ex)
                GoTo ERR
            End Try
            Return True
        End If
ERR:
        ' The dialog's answer is passed back in result so the caller can act on Abort, Retry or
        ' Ignore.
        dialog = New dlg_msgbox("Object Rename Error", "Could not rename obj  <" & tailorString(objDN, 240) & ">" & vbNewLine & "to new RDN  <" & tailorString(newRDN, 300) & ">  " & vbNewLine & vbNewLine & "Error message:", _
                                errStr, MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), False, True, parentForm, 425, 205, 60)
        result = dialog.ShowDialog() : Return False
    End Function
End Module
