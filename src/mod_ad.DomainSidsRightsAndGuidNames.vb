' Reads security-principal SIDs and extended-rights definitions from the directory's configuration
' partition over an LDAP connection held by the lex argument, and looks up schema class or
' attribute names by GUID. Each function returns a Hashtable or a string and swallows its own
' failures, so callers get a partial or fallback result rather than an exception. The GUID lookup
' parses schema definition strings held in G_schema for the lex's schIdx slot, and it caches each
' hit in that same shared structure. Option Compare Text makes the plain string comparisons and
' InStr calls here case-insensitive.
Option Compare Text

Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Text.RegularExpressions
Imports System.Security.Principal
Imports System.Convert
Imports Microsoft.Win32

Partial Module mod_ad

    ''' <summary>
    ''' Builds a map from principal name to SID bytes, first from the directory's
    ''' foreign-security-principal entries and then topped up with a built-in list for any name the
    ''' search did not supply.
    ''' </summary>
    Public Function get_ad_domain_sids(ByVal parentLex As lex, ByVal configBase As String) As Hashtable

        Dim attr As DirectoryAttribute
        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim searchResponseEntry As SearchResultEntry = Nothing

        Dim htSIDFromName As New Hashtable(mod_helper.ciComparer)

        Dim values() As Object = New Object() {}
        Dim htReturn As New Hashtable(mod_helper.ciComparer)



        Try

            ' An empty configBase returns an empty table at once, and the built-in fallback
            ' entries below are not added in that case.
            If configBase = "" Then
                get_ad_domain_sids = htReturn
                Exit Function
            End If

            ' OneLevel scope returns only the direct children of the container. Only name and
            ' objectSID are requested, so those are the only attributes the loop sees.
            searchRequest = New SearchRequest("CN=WellKnown Security Principals," + configBase, _
                "(objectClass=foreignSecurityPrincipal)", _
                DirectoryServices.Protocols.SearchScope.OneLevel, _
                "name", "objectSID")

            searchResponse = DirectCast(parentLex.ldapCon.SendRequest(searchRequest), SearchResponse)

            For Each searchResponseEntry In searchResponse.Entries

                Dim dn As String = ""
                Dim SIDbytes() As Byte = New Byte() {}

                For Each attr In searchResponseEntry.Attributes.Values

                    If LCase(attr.Name = "name") Then

                        get_attribute_values(attr, values, True)
                        If values.Length > 0 Then dn = values(0)

                        ' Renaming this entry makes it share the "System" key with the fallback
                        ' list, so the directory's value wins and the fallback for System is
                        ' skipped.
                        If LCase(dn) = "well-known-security-id-system" Then dn = "System"

                    ElseIf LCase(attr.Name = "objectSID") Then

                        get_attribute_octets(attr, values, True)
                        If values.Length > 0 Then SIDbytes = values(0)

                    End If
                Next

                ' If i find an object without a name duplicating what's in the hashtable, i gotta ignore.
                If dn <> "" AndAlso SIDbytes.Length > 0 AndAlso Not htReturn.ContainsKey(dn) Then

                    htReturn.Add(dn, SIDbytes)

                End If

            Next


        Catch
        End Try

        ' Each fallback is added only when the directory did not already supply that name, so
        ' directory results take priority.
        If Not htReturn.ContainsKey("Anonymous Logon") Then htReturn.Add("Anonymous Logon", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 7, 0, 0, 0})
        If Not htReturn.ContainsKey("Authenticated Users") Then htReturn.Add("Authenticated Users", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 11, 0, 0, 0})
        If Not htReturn.ContainsKey("Batch") Then htReturn.Add("Batch", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 3, 0, 0, 0})
        If Not htReturn.ContainsKey("Console Logon") Then htReturn.Add("Console Logon", New Byte() {1, 1, 0, 0, 0, 0, 0, 2, 1, 0, 0, 0})
        If Not htReturn.ContainsKey("Creator Group") Then htReturn.Add("Creator Group", New Byte() {1, 1, 0, 0, 0, 0, 0, 3, 1, 0, 0, 0})
        If Not htReturn.ContainsKey("Creator Owner") Then htReturn.Add("Creator Owner", New Byte() {1, 1, 0, 0, 0, 0, 0, 3, 0, 0, 0, 0})
        If Not htReturn.ContainsKey("Dialup") Then htReturn.Add("Dialup", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 1, 0, 0, 0})
        If Not htReturn.ContainsKey("Digest Authentication") Then htReturn.Add("Digest Authentication", New Byte() {1, 2, 0, 0, 0, 0, 0, 5, 64, 0, 0, 0, 21, 0, 0, 0})
        If Not htReturn.ContainsKey("Enterprise Domain Controllers") Then htReturn.Add("Enterprise Domain Controllers", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 9, 0, 0, 0})
        If Not htReturn.ContainsKey("Everyone") Then htReturn.Add("Everyone", New Byte() {1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0})
        If Not htReturn.ContainsKey("Interactive") Then htReturn.Add("Interactive", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 4, 0, 0, 0})
        If Not htReturn.ContainsKey("IUSR") Then htReturn.Add("IUSR", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 17, 0, 0, 0})
        If Not htReturn.ContainsKey("Local Service") Then htReturn.Add("Local Service", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 19, 0, 0, 0})
        If Not htReturn.ContainsKey("Network") Then htReturn.Add("Network", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 2, 0, 0, 0})
        If Not htReturn.ContainsKey("Network Service") Then htReturn.Add("Network Service", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 20, 0, 0, 0})
        If Not htReturn.ContainsKey("NTLM Authentication") Then htReturn.Add("NTLM Authentication", New Byte() {1, 2, 0, 0, 0, 0, 0, 5, 64, 0, 0, 0, 10, 0, 0, 0})
        If Not htReturn.ContainsKey("Other Organization") Then htReturn.Add("Other Organization", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 232, 3, 0, 0})
        If Not htReturn.ContainsKey("Owner Rights") Then htReturn.Add("Owner Rights", New Byte() {1, 1, 0, 0, 0, 0, 0, 3, 4, 0, 0, 0})
        If Not htReturn.ContainsKey("Proxy") Then htReturn.Add("Proxy", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 8, 0, 0, 0})
        If Not htReturn.ContainsKey("Remote Interactive Logon") Then htReturn.Add("Remote Interactive Logon", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 14, 0, 0, 0})
        If Not htReturn.ContainsKey("Restricted") Then htReturn.Add("Restricted", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 12, 0, 0, 0})
        If Not htReturn.ContainsKey("SChannel Authentication") Then htReturn.Add("SChannel Authentication", New Byte() {1, 2, 0, 0, 0, 0, 0, 5, 64, 0, 0, 0, 14, 0, 0, 0})
        If Not htReturn.ContainsKey("Self") Then htReturn.Add("Self", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 10, 0, 0, 0})
        If Not htReturn.ContainsKey("Service") Then htReturn.Add("Service", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 6, 0, 0, 0})
        If Not htReturn.ContainsKey("System") Then htReturn.Add("System", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 18, 0, 0, 0})
        If Not htReturn.ContainsKey("This Organization") Then htReturn.Add("This Organization", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 15, 0, 0, 0})
        If Not htReturn.ContainsKey("Terminal Server User") Then htReturn.Add("Terminal Server User", New Byte() {1, 1, 0, 0, 0, 0, 0, 5, 13, 0, 0, 0})

        Return htReturn

    End Function

    ' Get a dictionary from names of Extended-Rights Objects to the corresponding rightsGUIDs string and integer validAccesses (0 to 255) 
    Public Function get_ad_extended_rights(ByVal parentLex As lex, ByVal configBase As String) As Hashtable

        Dim attr As DirectoryAttribute
        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim searchResponseEntry As SearchResultEntry = Nothing

        Dim erDict As New Hashtable(mod_helper.ciComparer)

        Dim values() As Object = New Object() {}
        Dim htReturn As New Hashtable(mod_helper.ciComparer)



        Try

            If configBase = "" Then
                get_ad_extended_rights = htReturn
                Exit Function
            End If

            searchRequest = New SearchRequest("CN=Extended-Rights," + configBase, _
                                                "(objectClass=controlAccessRight)", _
                                                DirectoryServices.Protocols.SearchScope.OneLevel, _
                                                "displayName", "rightsGuid", "validAccesses")

            searchResponse = DirectCast(parentLex.ldapCon.SendRequest(searchRequest), SearchResponse)

            For Each searchResponseEntry In searchResponse.Entries

                Dim displayName As String = ""
                ' Starts as "0" rather than empty, so an entry with no rightsGuid attribute still
                ' passes the check below and is stored with "0".
                Dim rightsGuid As String = "0"
                Dim validAccesses As Integer = 0

                For Each attr In searchResponseEntry.Attributes.Values

                    ' Values are fetched for every attribute before its name is tested, so the
                    ' values array is overwritten on each pass.
                    get_attribute_values(attr, values, True)

                    If LCase(attr.Name = "displayName") Then
                        If values.Length > 0 Then

                            displayName = values(0)

                        End If
                    ElseIf LCase(attr.Name = "rightsGuid") Then
                        If values.Length > 0 Then

                            rightsGuid = values(0)

                        End If
                    ElseIf LCase(attr.Name = "validAccesses") Then
                        If values.Length > 0 Then

                            ' The first value is assigned to an Integer through implicit
                            ' conversion. If it cannot be converted, the exception reaches the
                            ' empty Catch and ends the whole scan.
                            validAccesses = values(0)

                        End If
                    End If
                Next

                ' If i find an object without a name duplicating what's in the hashtable, i gotta ignore.
                If displayName <> "" AndAlso rightsGuid <> "" AndAlso Not htReturn.ContainsKey(displayName) Then

                    htReturn.Add(displayName, New Object() {rightsGuid, validAccesses})

                End If

            Next


        Catch
        End Try

        Return htReturn

    End Function

    ''' <summary>
    ''' Maps a GUID string to the first name of the schema class (classSearch True) or attribute
    ''' (False) whose definition carries that GUID. If nothing matches, it returns the input
    ''' unchanged; on an exception, it returns "".
    ''' </summary>
    Public Function get_ad_class_attr_by_guid(ByVal parentLex As lex, ByVal guidString As String, ByVal classSearch As Boolean) As String

        Dim schIdx As Integer = parentLex.schIdx

        Dim s As String = Nothing
        Dim guid_name As String

        Dim ucName As String
        Dim iLastPos As Integer
        Dim iPos As Integer
        Dim sNames As String()
        Dim sQuotedNames As String
        Dim classAttrData As Object()

        ' The definition strings come from slot 4 of the schema entry for classes and from slot 5
        ' for attributes. Slot 9 holds a GUID-to-name cache that is shared by both kinds.
        classAttrData = IIf(classSearch, G_schema(schIdx)(12)(4), G_schema(schIdx)(12)(5))

        Try

            ' A cached hit returns without scanning. Misses are not cached, so an unknown GUID is
            ' scanned again on every call.
            If G_schema(schIdx)(12)(9).ContainsKey(guidString) Then

                get_ad_class_attr_by_guid = G_schema(schIdx)(12)(9)(guidString)

                Exit Function

            End If

            For pos As Integer = 0 To UBound(classAttrData)

                If classSearch Then

                    s = classAttrData(pos)
                    iLastPos = Len(" CLASS-GUID ")
                    ' InStr returns 0 when the marker is absent, which leaves iPos equal to
                    ' iLastPos. The test below therefore only passes when the marker was found,
                    ' and iPos then points at the first character after it.
                    iPos = InStr(s, " CLASS-GUID ", CompareMethod.Text) + iLastPos

                Else

                    s = classAttrData(pos)
                    iLastPos = Len(" PROPERTY-GUID ")
                    iPos = InStr(s, " PROPERTY-GUID ", CompareMethod.Text) + iLastPos
                End If

                If iPos > iLastPos Then

                    If Mid(s, iPos, 1) = "'" Then

                        ' A quoted value is read up to the closing quote. An unquoted one is read
                        ' up to the next space, so a value ending the string with no trailing
                        ' space gives Mid a negative length, which throws and yields "".
                        guid_name = Mid(s, iPos + 1, InStr(Mid(s, iPos + 1), "'", CompareMethod.Text) - 1)

                    Else
                        guid_name = Mid(s, iPos, InStr(Mid(s, iPos), " ", CompareMethod.Text) - 1)

                    End If

                    guid_name = hexstr_to_GUIDString(guid_name)

                    If guid_name = guidString Then

                        ' After adding 6, iPos points at the first character of the NAME value,
                        ' and the test below is true only if " NAME " was found.
                        iPos = InStr(s, " NAME ", CompareMethod.Text) + 6

                        If iPos > 6 Then

                            If Mid(s, iPos, 1) = "(" Then
                                ' For a multi-name list such as "( 'cn' 'x' )", ")" sits at offset
                                ' 12 from iPos. Reading 12-4=8 characters from iPos+2 gives "'cn'
                                ' 'x'", and stripping the quotes and splitting gives cn and x.
                                sQuotedNames = Mid(s, iPos + 2, InStr(Mid(s, iPos), ")", CompareMethod.Text) - 4)
                                sNames = Split(Replace(sQuotedNames, "'", ""), " ")
                            Else
                                ' For a single name such as "'cn' ...", the space sits at offset
                                ' 5. Reading 5-3=2 characters from iPos+1 gives "cn".
                                sNames = New String() {Mid(s, iPos + 1, InStr(Mid(s, iPos), " ", CompareMethod.Text) - 3)}
                            End If

                            ' Only the first name is cached and returned. Any aliases in the list
                            ' are discarded.
                            G_schema(schIdx)(12)(9).Add(guidString, sNames(0))

                            Return sNames(0)

                        End If

                    End If

                End If

            Next

            Return guidString

        Catch ex As Exception

            Return ""

        End Try

    End Function

End Module
