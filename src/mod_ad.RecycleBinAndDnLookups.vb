' Looks up Active Directory deletion settings and translates object GUIDs and SIDs into
' distinguished names, and DNs back into GUID bytes. Each function builds a SearchRequest, sends
' it over either the lex object's own connection or a global catalog connection from
' try_gc_connect, and reads the returned entries. DN lookups by GUID or SID check a per-schema
' hashtable at G_schema(schIdx)(12)(8) first and fill it on success, so repeated lookups skip the
' directory. Option Compare Text makes the = and <> string comparisons in this file
' case-insensitive.
Option Compare Text

Imports System
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Data.Odbc
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.text
Imports System.Text.RegularExpressions



Partial Module mod_ad

    ''' <summary>
    '''Check, wether AD Recycle Bin is enabled
    '''</summary>
    Public Function ad_recycle_bin_active(ByVal parentLex As lex, ByRef tombstoneLifeTime As Integer, ByRef deletedObjectsLifeTime As Integer) As Integer


        Dim myForest As String
        Dim adRecycleBinFeature As String
        Dim adDomainContainer As String
        Dim i As Integer
        Dim dirAttribute As DirectoryAttribute
        Dim testHash As New Hashtable(ciComparer)
        Dim testObjArr(-1) As Object
        Dim request As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing

        ' -1 means unknown; both stay -1 when the attribute is absent or any step fails.
        tombstoneLifeTime = -1
        deletedObjectsLifeTime = -1

        Try
            ' The value at G_schema(schIdx)(12)(2) is used as the suffix of both container DNs
            ' searched below.
            myForest = lexv.G_schema(parentLex.schIdx)(12)(2)

            adDomainContainer = "CN=Directory Service,CN=Windows NT,CN=Services," & myForest
            ' Scope 0 is SearchScope.Base, so only the container object itself is read.
            request = New SearchRequest(adDomainContainer, "(objectClass=*)", 0, { _
                                        "tombstoneLifetime", "msDS-DeletedObjectLifetime"})
            response = CType(parentLex.ldapCon.SendRequest(request), SearchResponse)
            ' A non-success result skips to the error dialog and returns -1.
            If response.ResultCode <> ResultCode.Success Then
                GoTo showMessage
            End If
            ' Entries(0) throws when nothing came back; the Catch then routes to the error dialog.
            For Each dirAttribute In response.Entries(0).Attributes.Values
                Call get_attribute_values(dirAttribute, testObjArr, True)
                ' testHash is reused by the second search, which asks for a different attribute,
                ' so Add does not hit a duplicate key there.
                testHash.Add(dirAttribute.Name, testObjArr)
            Next
            If testHash.ContainsKey("msDS-DeletedObjectLifetime") Then
                ' Only the first value is used; the Object is converted to Integer on assignment.
                deletedObjectsLifeTime = testHash.Item("msDS-DeletedObjectLifetime")(0)
            End If
            If testHash.ContainsKey("tombstoneLifetime") Then
                tombstoneLifeTime = testHash.Item("tombstoneLifetime")(0)
            End If

            adDomainContainer = "CN=Partitions," & myForest
            ' A second base search reads which optional features are enabled.
            request = New SearchRequest(adDomainContainer, "(objectClass=*)", 0, {"msDS-EnabledFeature"})
            response = CType(parentLex.ldapCon.SendRequest(request), SearchResponse)
            For Each dirAttribute In response.Entries(0).Attributes.Values
                Call get_attribute_values(dirAttribute, testObjArr, True)
                testHash.Add(dirAttribute.Name, testObjArr)
            Next
            ' Without msDS-EnabledFeature the function falls through to return 0.
            If testHash.ContainsKey("msDS-EnabledFeature") Then

                'Check if Recycle Bin is enabled in Forest
                adRecycleBinFeature = "CN=Recycle Bin Feature,CN=Optional Features,CN=Directory Service,CN=Windows NT,CN=Services," & myForest
                ' Each enabled feature DN is compared to the Recycle Bin feature DN after
                ' lowercasing both, so a value differing only in case still returns 1.
                For i = 0 To testHash.Item("msDS-EnabledFeature").Length - 1
                    If CStr(testHash.Item("msDS-EnabledFeature")(i)).ToLower = adRecycleBinFeature.ToLower Then
                        Return 1
                    End If
                Next

            End If
            Return 0
        Catch
            GoTo showMessage
        End Try

showMessage:
        ' Reached only on failure. The caller gets 1 when enabled, 0 when not, and -1 after this
        ' modal dialog is closed.
        Dim errorBox As New dlg_msgbox("Error", _
                                        "Could not find any AD Recycle Bin " & _
                                        "information.", _
                                        "", _
                                        MsgBoxStyle.Critical, _
                                        MsgBoxStyle.OkOnly, False, False, parentLex, 260, 105, 0)
        errorBox.ShowDialog()
        Return -1
    End Function

    '''Locates DN in Forest for given GUID
    Public Function get_ad_dn_by_guid(ByVal parentLex As lex, ByVal guidString As String, ByRef guidDN As String) As Boolean

        Dim schIdx As Integer = parentLex.schIdx

        Dim gcCon As LdapConnection = Nothing
        Dim request As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing

        Dim myForest As String = ""
        Dim gcFilter As String
        Dim guidOctet(-1) As Byte
        Dim entry As SearchResultEntry

        ' Preset to the input so a failed lookup hands the GUID string back unchanged.
        guidDN = guidString

        'Check wether guidString is defined in hash
        If G_schema(schIdx)(12)(8).ContainsKey(guidString) Then
            guidDN = G_schema(schIdx)(12)(8)(guidString)
            Return True
        End If

        ' A string that cannot be converted to GUID bytes fails before any search.
        If Not guidstring_to_guidoctet(guidString, guidOctet) Then
            Return False
        End If

        ' objectGUID is binary, so the filter is built from the GUID octets through their hex
        ' string.
        gcFilter = "(objectGUID=" & hexstring_to_filter(octet_to_hexstr(guidOctet)) & ")"

        ' If try_gc_connect reports success, myForest keeps its initial value. Otherwise the base
        ' comes from G_schema(schIdx)(12)(1). gcCon is used in both cases.
        If Not try_gc_connect(parentLex, gcCon) Then
            myForest = G_schema(schIdx)(12)(1)
        End If

        Try

            ' Only objectClass is requested because the result needs nothing but the entry's DN.
            request = New SearchRequest(myForest, gcFilter, SearchScope.Subtree, {"objectClass"})
            add_ldapcontrols(request, parentLex.ldapConInfo.ldapControls)
            response = CType(gcCon.SendRequest(request), SearchResponse)

            ' Only the first entry is cached and returned.
            For Each entry In response.Entries
                'Add object to cache
                G_schema(schIdx)(12)(8).Add(guidString, entry.DistinguishedName)
                guidDN = entry.DistinguishedName
                Return True
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function


    '''Locates GUID in Forest for given DN
    Public Function get_ad_guid_by_dn(ByVal parentLex As lex, ByVal objDN As String, _
                                      ByRef guid() As Byte, ByRef errorDescription As String) As Boolean

        Dim sch_idx As Integer = parentLex.schidx
        Dim objAttrValHash As New Hashtable(ciComparer)
        Dim objAttrValArr(-1) As Object
        Dim gcCon As LdapConnection = Nothing
        Dim request As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing
        Dim dirAttribute As DirectoryAttribute


        ' Emptied first so every failure path leaves the caller an empty array.
        ReDim guid(-1)
        objDN = objDN.Trim

        Try

            ' The return value is ignored and gcCon is used regardless.
            Call try_gc_connect(parentLex, gcCon)
            ' A base search on the DN itself, so the object must exist at exactly that DN.
            request = New SearchRequest(objDN, "(objectClass=*)", 0, _
                                                    {"objectGuid"})

            add_ldapcontrols(request, parentLex.ldapConInfo.ldapControls)
            response = CType(gcCon.SendRequest(request), SearchResponse)

            If response.ResultCode <> ResultCode.Success Then
                errorDescription = tidyError(response)
                Return False
            End If

            If response.Entries.Count = 0 Then
                errorDescription = "Coud not read object " & objDN
                Return False
            End If


            For Each dirAttribute In response.Entries(0).Attributes.Values
                ' Octets are read rather than strings so objectGuid arrives as raw bytes.
                Call get_attribute_octets(dirAttribute, objAttrValArr, True)
                objAttrValHash.Add(dirAttribute.Name, objAttrValArr)
            Next

            ' OrElse keeps UBound from being evaluated when the key is missing.
            If Not objAttrValHash.ContainsKey("objectGuid") OrElse _
                                          UBound(objAttrValHash.Item("objectGuid")) < 0 Then
                errorDescription = "Object <" & objDN & "> or attribute <objectGuid> not found"
                Return False
            End If

            ' The first value of objectGuid is returned as the GUID byte array.
            guid = objAttrValHash.Item("objectGuid")(0)
            errorDescription = ""
            Return True

        Catch ex As Exception
            errorDescription = tidyError(ex)
            Return False
        End Try
    End Function


    Public Function is_GUID_string(ByVal str As String)

        ' The pattern is not anchored. A GUID anywhere inside str matches, e.g. "{" & guid & "}"
        ' returns True. The regex is rebuilt on every call.
        Dim objReg As Regex = New Regex("[0-9A-Fa-f]{8}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{12}", RegexOptions.Compiled)
        Return objReg.Match(str).Success
    End Function

    '''Locates DN in Forest for given SID
    Public Function get_ad_dn_by_sid(ByVal parentLex As lex, ByVal sidString As String, ByRef sidDN As String) As Boolean

        Dim schIdx As Integer = parentLex.schIdx

        Dim gcCon As LdapConnection = Nothing
        Dim request As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing

        Dim myForest As String = ""
        Dim gcFilter As String
        Dim sidOctet(-1) As Byte
        Dim entry As SearchResultEntry
        Dim isAdamObj As Boolean = False

        ' Preset to the input so a failed lookup returns the SID string unchanged.
        sidDN = sidString

        'Check SID is defined in hash
        If G_schema(schIdx)(12)(8).ContainsKey(sidString) Then
            sidDN = G_schema(schIdx)(12)(8)(sidString)
            Return True
        End If

        If Not sidstring_to_sidoctet(sidString, sidOctet) Then
            Return False
        End If

        ' Like the GUID lookup, the binary objectSid is matched through its octets' hex form.
        gcFilter = "(objectSid=" & hexstring_to_filter(octet_to_hexstr(sidOctet)) & ")"

        If Not try_gc_connect(parentLex, gcCon) Then
            myForest = G_schema(schIdx)(12)(1)
            ' isADAM is checked only when no global catalog connection was reported, so the retry
            ' below runs only in that case.
            isAdamObj = isADAM(schIdx)
        End If

        Try

            request = New SearchRequest(myForest, gcFilter, SearchScope.Subtree, {"objectClass"})
            add_ldapcontrols(request, parentLex.ldapConInfo.ldapControls)
            response = CType(gcCon.SendRequest(request), SearchResponse)

            For Each entry In response.Entries
                'Add object to cache
                G_schema(schIdx)(12)(8).Add(sidString, entry.DistinguishedName)
                sidDN = entry.DistinguishedName
                Return True
            Next

            'If nothing was found And AD Instance in ADAM
            If isAdamObj Then
                If myForest <> G_schema(schIdx)(12)(2) Then
                    myForest = G_schema(schIdx)(12)(2)
                    request = New SearchRequest(myForest, gcFilter, SearchScope.Subtree, {"objectClass"})
                    add_ldapcontrols(request, parentLex.ldapConInfo.ldapControls)
                    response = CType(gcCon.SendRequest(request), SearchResponse)

                    For Each entry In response.Entries
                        'Add object to cache
                        G_schema(schIdx)(12)(8).Add(sidString, entry.DistinguishedName)
                        sidDN = entry.DistinguishedName
                        Return True
                    Next
                End If
            End If
            ' Reached when neither search found a match.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
