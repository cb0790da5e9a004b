' Looks up Active Directory security identifiers over LDAP: the objectSid of a distinguished name,
' the bound user's own SID with its primary group SID, and the primary group SID of a given
' object. A map at lexv.G_schema(schemaIDX)(12)(8) links SID strings to DNs. get_ad_sid_by_dn
' reads it before going to the directory, and both SID readers add newly read SIDs to it.
' get_my_sid calls get_ad_primarygroupSID once the user's SID is known. Each lookup connects
' through try_gc_connect, attaches the connection's LDAP controls and reads the binary objectSid
' with get_attribute_octets. Option Compare Text makes "=" string comparisons in this file
' case-insensitive.
Option Compare Text

Imports System
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Net.NetworkInformation
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.DirectoryServices.ActiveDirectory
Imports System.Security.Principal
Imports System.Security.AccessControl

Imports System.Net.Sockets

Partial Module mod_ad

    ''' <summary>
    ''' Returns True and fills sid with the binary objectSid of objDN, using the SID-to-DN map when
    ''' it already holds the DN. On failure it returns False with errorDescription set.
    ''' </summary>
    Public Function get_ad_sid_by_dn(ByVal parentLex As lex, _
        ByVal objDN As String, _
        ByRef sid() As Byte, _
        ByRef errorDescription As String) As Boolean

        Dim schemaIDX As Integer = parentLex.schIdx
        Dim currLDAPEntry As DirectoryAttribute
        Dim myDirectoryConnection As LdapConnection = Nothing
        Dim mySearchRequest As SearchRequest = Nothing
        Dim mySearchResponse As SearchResponse = Nothing
        Dim adAttributes As New Hashtable(mod_helper.ciComparer)
        Dim objSID_Hex As String
        Dim attrValue() As Object = New Object() {}
        objSID_Hex = ""
        sid = New Byte() {}

        ' Trimming first means the map lookup and the search base use the same form of the DN.
        objDN = objDN.Trim

        ' The map is keyed by SID string, so a DN hit needs a scan of the keys to find the
        ' matching SID. The match ignores case, and the key is converted back to bytes into sid.
        If lexv.G_schema(schemaIDX)(12)(8).ContainsValue(objDN) Then
            For Each objSID_Hex In lexv.G_schema(schemaIDX)(12)(8).Keys
                If lexv.G_schema(schemaIDX)(12)(8)(objSID_Hex).Tolower = objDN.ToLower AndAlso mod_helper_convert.sidstring_to_sidoctet(objSID_Hex, sid) Then
                    Return True
                End If
            Next
        End If

        Try

            ' Fills myDirectoryConnection. The search below is a base-scope read of this one
            ' object.
            try_gc_connect(parentLex, myDirectoryConnection)

            mySearchRequest = New SearchRequest( _
                objDN, _
                "(objectClass=*)", _
                System.DirectoryServices.Protocols.SearchScope.Base, _
                "objectSid")

            add_ldapcontrols(mySearchRequest, parentLex.ldapConInfo.ldapControls)

            mySearchResponse = myDirectoryConnection.SendRequest(mySearchRequest)

            If mySearchResponse.ResultCode <> ResultCode.Success Then
                errorDescription = tidyError(mySearchResponse)
                Return False
            End If

            If mySearchResponse.Entries.Count = 0 Then
                errorDescription = "Coud not read object " & objDN
                Return False
            End If

            ' Attributes go into a Hashtable built on a case-insensitive comparer, so the
            ' "objectSid" lookups below match however the server spells the name.
            For Each currLDAPEntry In mySearchResponse.Entries(0).Attributes.Values
                get_attribute_octets(currLDAPEntry, attrValue, True)
                adAttributes.Add(currLDAPEntry.Name, attrValue)
            Next

            ' UBound below 0 means the attribute came back with no values.
            If Not adAttributes.ContainsKey("objectSid") OrElse UBound(adAttributes("objectSid"), 1) < 0 Then
                errorDescription = "Object <" & objDN & "> or attribute <objectSid> not found"
                Return False
            End If

            ' The first value is the SID as a byte array.
            sid = adAttributes("objectSid")(0)

            ' The string form becomes the map key. If conversion fails, the method returns False
            ' even though sid is already filled.
            If mod_helper_convert.sidoctet_to_sidstring(sid, objSID_Hex) Then
                If Not lexv.G_schema(schemaIDX)(12)(8).ContainsKey(objSID_Hex) Then
                    lexv.G_schema(schemaIDX)(12)(8).Add(objSID_Hex, objDN)
                End If
            Else
                errorDescription = "Could not convert attribute data (Object <" & objDN & ">) to a valid SID"
                Return False
            End If

            errorDescription = ""
            Return True

        Catch ex As Exception
            errorDescription = mod_helper.tidyError(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the SID of the account in ldapConInfo.ldapUser and, where possible, its primary group
    ''' SID. A primary group failure does not make the method fail.
    ''' </summary>
    Public Function get_my_sid(ByVal parentLex As lex, _
            ByRef sid As System.Security.Principal.SecurityIdentifier, _
            ByRef primaryGroupSid As System.Security.Principal.SecurityIdentifier, _
            ByRef errorDescription As String) As Boolean

        Dim adldapuser As String = parentLex.ldapConInfo.ldapUser.ToLower
        Dim schemaIDX As Integer = parentLex.schIdx
        Dim currLDAPEntry As DirectoryAttribute
        Dim objSID_Octet() As Byte = Nothing
        Dim objSID_Hex As String = Nothing
        Dim primgrpAV As String = Nothing
        Dim objDN As String = Nothing
        Dim myDirectoryConnection As LdapConnection = Nothing
        Dim mySearchRequest As SearchRequest = Nothing
        Dim mySearchResponse As SearchResponse = Nothing
        Dim adAttributes As New Hashtable(mod_helper.ciComparer)
        Dim attrValue() As Object = New Object() {}
        Dim baseDseSearchBase As String = ""

        ' When try_gc_connect returns False, the subtree search is rooted at the stored value at
        ' (12)(1). Otherwise the base stays empty.
        If Not try_gc_connect(parentLex, myDirectoryConnection) Then
            baseDseSearchBase = lexv.G_schema(schemaIDX)(12)(1)
        End If

        ' The user name was lowercased above, so a DN is recognised by ",dc=" in any case. Any
        ' other form is treated as an account name.
        If Not adldapuser.Contains(",dc=") Then ' sam/nt4principal

            If Split(adldapuser, "\").Length = 2 Then
                adldapuser = Split(adldapuser, "\")(1)
            End If

            ' Escapes the LDAP filter characters. Backslash goes first so the escapes added after
            ' it are not escaped again: "a*b" becomes "a\2ab".
            mySearchRequest = New SearchRequest( _
             baseDseSearchBase, _
             "(sAMAccountName=" & Replace(Replace(Replace(Replace(adldapuser, "\", "\5c"), "*", "\2a"), "(", "\28"), ")", "\29") & ")", _
             System.DirectoryServices.Protocols.SearchScope.Subtree, _
             "objectSid")

            add_ldapcontrols(mySearchRequest, parentLex.ldapConInfo.ldapControls)

            mySearchResponse = myDirectoryConnection.SendRequest(mySearchRequest)


        Else
            ' direct dn
            mySearchRequest = New SearchRequest( _
               adldapuser, _
               "(objectClass=*)", _
               System.DirectoryServices.Protocols.SearchScope.Base, _
               "objectSid")

            add_ldapcontrols(mySearchRequest, parentLex.ldapConInfo.ldapControls)

            mySearchResponse = myDirectoryConnection.SendRequest(mySearchRequest)

        End If

        If mySearchResponse.ResultCode <> ResultCode.Success Then
            errorDescription = tidyError(mySearchResponse)
            Return False
        End If

        If mySearchResponse.Entries.Count = 0 Then
            errorDescription = "Object <" & adldapuser & "> or attribute <objectSid> not found"
            Return False
        End If

        ' The DN comes from the returned entry, so an account-name search still yields a DN for
        ' the map and the primary group lookup.
        objDN = mySearchResponse.Entries(0).DistinguishedName

        For Each currLDAPEntry In mySearchResponse.Entries(0).Attributes.Values
            get_attribute_octets(currLDAPEntry, attrValue, True)
            adAttributes.Add(currLDAPEntry.Name, attrValue)

        Next

        If Not adAttributes.ContainsKey("objectSid") OrElse UBound(adAttributes("objectSid"), 1) < 0 Then
            errorDescription = "Object <" & adldapuser & "> or attribute <objectSid> not found"
            Return False
        End If

        objSID_Octet = adAttributes("objectSid")(0)

        If mod_helper_convert.sidoctet_to_sidstring(objSID_Octet, objSID_Hex) Then

            If Not lexv.G_schema(schemaIDX)(12)(8).ContainsKey(objSID_Hex) Then
                lexv.G_schema(schemaIDX)(12)(8).Add(objSID_Hex, objDN)
            End If

            ' Builds the SID from the binary form, starting at offset 0.
            sid = New SecurityIdentifier(objSID_Octet, 0)
            ' get_ad_primarygroupSID returns "" on failure, and the SecurityIdentifier constructor
            ' then throws. That error is caught here, so primaryGroupSid stays unassigned while
            ' the method still returns True.
            Try

                primgrpAV = get_ad_primarygroupSID(parentLex, objDN)
                primaryGroupSid = New SecurityIdentifier(primgrpAV)
            Catch ex As Exception
                errorDescription = "Could not evaluate primary group SID for object <" & objDN & ">" & vbCrLf & tidyError(ex)
            End Try
            errorDescription = ""
            Return True
        Else
            errorDescription = "Could not convert attribute data (Object <" & objDN & ">) to a valid SID"
            Return False
        End If

    End Function



    ''' <summary>
    ''' Returns the primary group SID string for objDN, or "" when anything fails, including an
    ''' exception or a search with no entries. Groups yield their own SID.
    ''' </summary>
    Public Function get_ad_primarygroupSID(ByVal parentLex As lex, ByVal objDN As String) As String

        Dim primGrpID As Integer
        Dim currLDAPEntry As DirectoryAttribute
        Dim myDirectoryConnection As LdapConnection = Nothing
        Dim mySearchRequest As SearchRequest = Nothing
        Dim mySearchResponse As SearchResponse = Nothing
        Dim adAttributes As New Hashtable(mod_helper.ciComparer)

        Dim objSID As SecurityIdentifier
        Dim objSID_TXT As String
        Dim attrValue() As Object = New Object() {}

        Try
            ' Unlike the other lookups, this one does not check the response result code. A failed
            ' search surfaces as an exception from Entries(0) and returns "".
            try_gc_connect(parentLex, myDirectoryConnection)

            mySearchRequest = New SearchRequest( _
                objDN, _
                "(objectClass=*)", _
                System.DirectoryServices.Protocols.SearchScope.Base, _
                New String() {"primaryGroupID", "objectSid", "objectClass"})

            add_ldapcontrols(mySearchRequest, parentLex.ldapConInfo.ldapControls)

            mySearchResponse = myDirectoryConnection.SendRequest(mySearchRequest)

            For Each currLDAPEntry In mySearchResponse.Entries(0).Attributes.Values
                ' The lowercased name still equals "objectSid" because Option Compare Text makes
                ' the comparison case-insensitive. The SID is read as octets; primaryGroupID and
                ' objectClass are read as values.
                If LCase(currLDAPEntry.Name) = "objectSid" Then
                    get_attribute_octets(currLDAPEntry, attrValue, True)
                    adAttributes.Add(currLDAPEntry.Name, attrValue)
                Else
                    get_attribute_values(currLDAPEntry, attrValue, True)
                    adAttributes.Add(currLDAPEntry.Name, attrValue)
                End If
            Next
            If adAttributes.ContainsKey("objectClass") Then
                ' primGrpID serves only as a loop index over the objectClass values.
                For primGrpID = 0 To UBound(adAttributes("objectClass"), 1)
                    If LCase(adAttributes("objectClass")(primGrpID)) = "group" Then
                        ' This object is a group. Return the objects own SID.
                        If Not adAttributes.ContainsKey("objectSid") OrElse UBound(adAttributes("objectSid"), 1) < 0 Then
                            Return ""
                        End If
                        objSID = New SecurityIdentifier(adAttributes("objectSid")(0), 0)
                        objSID_TXT = objSID.Value
                        Return objSID_TXT
                    End If
                Next
            End If

            If Not adAttributes.ContainsKey("primaryGroupID") OrElse UBound(adAttributes("primaryGroupID"), 1) < 0 Then
                Return ""
            End If

            If Not adAttributes.ContainsKey("objectSid") OrElse UBound(adAttributes("objectSid"), 1) < 0 Then
                Return ""
            End If
            objSID = New SecurityIdentifier(adAttributes("objectSid")(0), 0)
            objSID_TXT = objSID.Value
            ' InStrRev finds the last "-", so Left keeps the domain part and drops the object's
            ' RID. For example, "S-1-5-21-1-2-3-1104" becomes "S-1-5-21-1-2-3-".
            Dim prmgrpSIDstr As String = Left(objSID_TXT, InStrRev(objSID_TXT, "-"))

            ' Appends the primaryGroupID as the new RID. With a primaryGroupID of 513, the example
            ' gives "S-1-5-21-1-2-3-513".
            objSID_TXT = prmgrpSIDstr & adAttributes("primaryGroupID")(0)
            ' Assigning to the function name sets the value returned when control leaves the Try
            ' block.
            get_ad_primarygroupSID = objSID_TXT

        Catch ex As Exception
            Return ""
        End Try

    End Function
End Module
