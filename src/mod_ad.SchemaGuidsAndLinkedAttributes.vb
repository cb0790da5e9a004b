' Resolves Active Directory schema details over LDAP and from a cached schema table. It looks up a
' class or attribute GUID by name, lists attributes of a given syntax, pairs forward and back
' linked attributes, and reads the server's maximum page size from the default query policy.
' Name-to-GUID lookups read raw definition strings from G_schema(idx)(12) and cache each resolved
' GUID in G_schema(idx)(12)(9), so later calls for the same name skip parsing. The two schema
' searches page with a critical paging control whenever their page size is nonzero, and
' get_ad_pagesize supplies such a size, returning 0 after an error dialog or -1 when quiet. Small
' helpers test, add and strip the "[ ... ]" wrapper used for well-known SID text.
Option Compare Text
Option Explicit On
Option Infer Off
Imports System.DirectoryServices.Protocols

Partial Module mod_ad
    ''' <summary>
    ''' Returns the GUID string for a class name (classSearch True) or an attribute name, or an
    ''' empty string when none is found. Cached names are answered from G_schema(idx)(12)(9);
    ''' otherwise the first definition listing the name is parsed for its GUID, which is then added
    ''' to that cache.
    ''' </summary>
    Public Function get_ad_guid_by_class_attr(ByVal parentLex As lex, ByVal name As String, ByVal classSearch As Boolean) As String
        ' tries to find a matching guid for a given class or attribute name

        Dim idx As Integer = parentLex.schIdx

        Dim sString As String()
        Dim q, q1 As Integer
        Dim arrSearch As Object()
        Dim strTemp As String
        Dim qPos, qLength As Integer

        Dim sDef As String
        Dim b As Boolean
        Dim retGUID As String = Nothing

        Dim attributeKey As String = Nothing

        ' Class lookups scan slot 4 and attribute lookups slot 5 of entry 12; both hold definition
        ' strings in the NAME ... CLASS-GUID / PROPERTY-GUID text form parsed below.
        arrSearch = IIf(classSearch, G_schema(idx)(12)(4), G_schema(idx)(12)(5))


        ' if given name is already known, return the corresponding guid
        If G_schema(idx)(12)(9).ContainsValue(name) Then
            ' The cache maps GUID string to name, so the key whose value equals the name (compared
            ' without case) is the answer; if ContainsValue matched but no StrComp does, an empty
            ' string is returned and no definitions are parsed.
            For Each attributeKey In G_schema(idx)(12)(9).Keys
                If StrComp(G_schema(idx)(12)(9)(attributeKey), name, CompareMethod.Text) = 0 Then
                    retGUID = attributeKey
                    Return retGUID
                End If
            Next
            Return ""
        Else

            ' otherwise try to find one not pre-defined
            For q = 0 To UBound(arrSearch)
                sDef = arrSearch(q)
                sString = {}

                ' first get the attribute names properly
                qPos = InStr(sDef, " NAME ", CompareMethod.Text) + 6
                ' InStr returns 0 when " NAME " is absent, leaving qPos at 6, so only values above
                ' 6 mean the token exists and qPos points at the character right after it.
                If qPos > 6 Then
                    ' there may be more than one name quoted within brackets
                    If Mid(sDef, qPos, 1) = "(" Then
                        ' For "( 'cn' 'commonName' )" the closing bracket is at offset 21, so 17
                        ' characters from qPos+2 give "'cn' 'commonName'", split into cn and
                        ' commonName; a lone "'cn' " in the branch below yields "cn".
                        strTemp = Mid(sDef, qPos + 2, InStr(Mid(sDef, qPos), ")", CompareMethod.Text) - 4)
                        sString = Split(Replace(strTemp, "'", ""), " ", -1, CompareMethod.Text)
                    Else
                        ' only one name is stated
                        sString = {Mid(sDef, qPos + 1, InStr(Mid(sDef, qPos), " ", CompareMethod.Text) - 3)}
                    End If
                End If

                'iterate the names of the attribs until we find a match
                b = False
                ' A definition without NAME leaves sString empty, so b stays False; on a match q1
                ' keeps the index of the matching spelling, which is the name cached below.
                For q1 = 0 To UBound(sString)
                    If StrComp(name, sString(q1), CompareMethod.Text) = 0 Then
                        b = True
                        Exit For
                    End If
                Next q1

                'if the given name was found is one of the possible names in the object item...
                If (b) Then

                    'check if it already has a defined GUID
                    If classSearch Then
                        ' qLength is the token's length including its surrounding spaces, so qPos
                        ' lands on the first character of the value and qPos > qLength means the
                        ' token was found.
                        qLength = 12
                        qPos = InStr(sDef, " CLASS-GUID ", CompareMethod.Text) + qLength
                    Else
                        qLength = 15
                        qPos = InStr(sDef, " PROPERTY-GUID ", CompareMethod.Text) + qLength
                    End If

                    If qPos > qLength Then
                        ' A quoted value runs to the next quote; an unquoted one runs to the next
                        ' space.
                        If Mid(sDef, qPos, 1) = "'" Then
                            strTemp = Mid(sDef, qPos + 1, InStr(Mid(sDef, qPos + 1), "'", CompareMethod.Text) - 1)
                        Else
                            strTemp = Mid(sDef, qPos, InStr(Mid(sDef, qPos), " ", CompareMethod.Text) - 1)
                        End If

                        'get the UUID and add this name to the known names
                        With New Guid(hexstr_to_GUIDString(strTemp))
                            ' The text passes through hexstr_to_GUIDString and Guid so cache keys
                            ' share Guid.ToString's format; an existing key keeps its name.
                            If Not G_schema(idx)(12)(9).ContainsKey(.ToString) Then G_schema(idx)(12)(9).Add(.ToString, sString(q1))
                            Return .ToString
                        End With
                    End If
                    ' The first definition listing the name decides the result: if it has no GUID
                    ' token, an empty string is returned without looking at later definitions.
                    Return ""
                End If
            Next q
        End If
        ' Reached when no definition lists the name.
        Return ""
    End Function

    ''' <summary>
    ''' Returns a case-insensitive set of lDAPDisplayName values, each mapped to 0, for
    ''' attributeSchema objects directly under schemaBaseDN whose attributeSyntax equals
    ''' syntaxToSearch. Any exception is swallowed, so the caller gets whatever was collected before
    ''' the failure, possibly an empty table.
    ''' </summary>
    Public Function get_ad_syntax_attributes(ByVal ldapCon As LdapConnection, ByVal schemaBaseDN As String, ByVal syntaxToSearch As String, ByVal ldapPageSize As Integer) As Hashtable
        'get a list of all attributes with a specified syntax

        Dim response As SearchResponse = Nothing
        Dim entry As SearchResultEntry = Nothing
        Dim sreq As SearchRequest = Nothing
        Dim pagedRSC As PageResultRequestControl = Nothing
        Dim pagedRRC As PageResultResponseControl
        Dim pagingIDx As Integer

        Dim listAttr As DirectoryAttribute
        Dim strAttr As Object()

        ' A page size of 0 sends one unpaged request; any other value adds a critical paging
        ' control, so a server that cannot page fails the request instead of returning a partial
        ' set.
        Dim pagingRequested As Boolean = (ldapPageSize <> 0)

        Dim results As New Hashtable(ciComparer)
        strAttr = {}

        Const returnedAttribute As String = "lDAPDisplayName"

        Try
            sreq = New SearchRequest(schemaBaseDN, "(&(objectClass=attributeSchema)(attributeSyntax=" & syntaxToSearch & "))", SearchScope.OneLevel, New String() {returnedAttribute})

            If pagingRequested Then
                pagedRSC = New PageResultRequestControl(ldapPageSize)
                pagedRSC.IsCritical = True
                sreq.Controls.Add(pagedRSC)
            End If

            Do
                response = ldapCon.SendRequest(sreq)

                ' pagingIDx is passed to ldapResponse_PGControl_Check and then used below as the
                ' index of the paging response control; when the check fails, names from earlier
                ' pages are returned.
                If pagingRequested AndAlso Not ldapResponse_PGControl_Check(response, pagingIDx) Then
                    Return results
                End If

                For Each entry In response.Entries
                    For Each listAttr In entry.Attributes.Values
                        get_attribute_values(listAttr, strAttr, True)
                        ' Only the first value of each returned attribute is taken, and a name
                        ' already present is skipped.
                        If strAttr.Length > 0 AndAlso Not results.ContainsKey(strAttr(0)) Then
                            'strAttr(0) = LDAP Display Name of the attribute
                            results.Add(strAttr(0), 0)
                        End If
                    Next
                Next

                ' An empty cookie marks the last page; otherwise the server's cookie is copied
                ' into the request control so the next SendRequest continues from there.
                If Not pagingRequested OrElse CType(response.Controls(pagingIDx), PageResultResponseControl).Cookie.Length = 0 Then
                    Exit Do
                Else
                    pagedRSC.Cookie = CType(response.Controls(pagingIDx), PageResultResponseControl).Cookie
                End If
            Loop

        Catch

        End Try
        Return results

    End Function
    ''' <summary>
    ''' Adds to or rewrites result with one "first;second; marker" string per linked pair, where an
    ''' attribute with an even linkID pairs with the attribute whose linkID is one higher.
    ''' Exceptions are swallowed, so result may be left partly updated.
    ''' </summary>
    Public Sub get_ad_linked_attributes(ByVal ldapCon As LdapConnection, ByVal schemaBaseDN As String, ByVal ldapPageSize As Integer, ByRef result As String())
        'get a list of all linked attributes
        Dim pagedRSC As PageResultRequestControl = Nothing, pagedRRC As PageResultResponseControl
        Dim pagingIDx As Integer
        Dim pagingRequested As Boolean = (ldapPageSize <> 0)

        Dim listAttr As DirectoryAttribute
        Dim strAttr As Object()

        Dim sreq As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing
        Dim entry As SearchResultEntry = Nothing

        Const returnedAttributes As String = "lDAPDisplayName"
        Const ldapFilter As String = "(&(objectClass=attributeSchema)(linkID=*))"

        Dim linkID As String, nullPair As String, search_guid As String
        Dim CR_dn As String, CR_id As Integer
        Dim s_dn As String
        Dim idx As Integer
        Dim outStr As String
        Dim dupe As Boolean

        'create hash collection with case insensitive keys
        Dim handled_items As New Hashtable(ciComparer)
        ' Keyed by lDAPDisplayName with the default comparer; each value is {linkID,
        ' isSystemOnly}.
        Dim attrCollection As New Hashtable()
        strAttr = {}

        Try
            sreq = New SearchRequest(schemaBaseDN, ldapFilter, SearchScope.OneLevel, New String() {returnedAttributes, "linkID", "systemOnly"})

            If pagingRequested Then
                pagedRSC = New PageResultRequestControl(ldapPageSize)
                pagedRSC.IsCritical = True
                sreq.Controls.Add(pagedRSC)
            End If

            Do
                response = ldapCon.SendRequest(sreq)

                ' If the paging check fails the sub exits before any pairing, leaving result
                ' unchanged.
                If pagingRequested AndAlso Not ldapResponse_PGControl_Check(response, pagingIDx) Then
                    Exit Sub
                End If

                For Each entry In response.Entries
                    ' name :: <value 0> linkID, <value 1> systemOnly
                    Dim isSystemOnly As Boolean = False
                    ' Here linkID holds the display name and CR_id the numeric linkID; both are
                    ' reset for each entry, and isSystemOnly stays False when systemOnly is not
                    ' returned.
                    linkID = Nothing
                    CR_id = 0
                    For Each listAttr In entry.Attributes.Values
                        get_attribute_values(listAttr, strAttr, True)
                        If strAttr.Length > 0 Then
                            Select Case listAttr.Name.ToLower
                                Case "ldapdisplayname"
                                    linkID = strAttr(0)
                                Case "linkid"
                                    CR_id = strAttr(0)
                                ' listAttr.Name.ToLower is compared with "systemOnly" under Option
                                ' Compare Text, which ignores case, so this branch still matches.
                                Case "systemOnly"
                                    isSystemOnly = (strAttr(0).ToString.ToLower = "true")
                            End Select
                        End If
                    Next
                    ' Entries without a display name are dropped, and a repeated name keeps its
                    ' first values.
                    If Not IsNothing(linkID) AndAlso Not IsNothing(CR_id) _
                      AndAlso Not attrCollection.ContainsKey(linkID) Then attrCollection.Add(linkID, New Object() {CR_id, isSystemOnly})
                Next

                If Not pagingRequested OrElse CType(response.Controls(pagingIDx), PageResultResponseControl).Cookie.Length = 0 Then
                    Exit Do
                Else
                    pagedRSC.Cookie = CType(response.Controls(pagingIDx), PageResultResponseControl).Cookie
                End If
            Loop

            For Each search_guid In attrCollection.Keys
                If Not IsNothing(attrCollection.Item(search_guid)(0)) Then
                    'check for alternate links
                    If attrCollection.Item(search_guid)(0) Mod 2 = 0 Then
                        ' Only even linkIDs start a pair, and the partner is the attribute whose
                        ' linkID is one higher, e.g. 2 looks for 3; odd-ID attributes appear only
                        ' as partners.
                        CR_id = attrCollection.Item(search_guid)(0) + 1
                        For Each CR_dn In attrCollection.Keys
                            If Not IsNothing(attrCollection.Item(CR_dn)(0)) Then
                                If attrCollection.Item(CR_dn)(0) = CR_id Then
                                    '===
                                    'mark links where an end is not systemOnly.
                                    'This avoids false positives to a malfunctional schema 
                                    '===
                                    If Not IsNothing(attrCollection.Item(search_guid)(1)) AndAlso Not attrCollection.Item(search_guid)(1) Then
                                        ' When the even-ID end has systemOnly False the pair is
                                        ' written even-first with " <- DN x  "; otherwise if the
                                        ' odd-ID end has systemOnly False it is written odd-first
                                        ' with the same marker; when both are systemOnly it is
                                        ' even-first with " <- DN -> ".
                                        nullPair = search_guid & ";" & CR_dn & "; <- DN x  "
                                    ElseIf Not IsNothing(attrCollection.Item(CR_dn)(1)) AndAlso Not attrCollection.Item(CR_dn)(1) Then
                                        nullPair = CR_dn & ";" & search_guid & "; <- DN x  "
                                    Else
                                        nullPair = search_guid & ";" & CR_dn & "; <- DN -> "
                                    End If

                                    'search for any objects we have added to the result
                                    dupe = False
                                    ' An existing entry naming the same two attributes in either
                                    ' order, ignoring case, is overwritten, so repeated calls on
                                    ' the same result add no duplicates; each existing entry needs
                                    ' at least one ';' or the Split index fails and the Catch ends
                                    ' the sub.
                                    For idx = 0 To result.Length - 1
                                        s_dn = Split(result(idx), ";")(0)
                                        linkID = Split(result(idx), ";")(1)

                                        If s_dn.ToLower = search_guid.ToLower AndAlso linkID.ToLower = CR_dn.ToLower Then
                                            result(idx) = nullPair
                                            dupe = True
                                            Exit For
                                        ElseIf s_dn.ToLower = CR_dn.ToLower AndAlso linkID.ToLower = search_guid.ToLower Then
                                            result(idx) = nullPair
                                            dupe = True
                                            Exit For
                                        End If
                                    Next idx

                                    'first time schema link
                                    If Not dupe Then
                                        ' ReDim Preserve with the old length as upper bound grows
                                        ' the array by one slot, which receives the new pair.
                                        ReDim Preserve result(result.Length)
                                        result(result.Length - 1) = nullPair
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' True when the trimmed SID text is a key in G_schema(schIDx)(12)(6); no "[ ... ]" wrapper is
    ''' removed, so wrapped text is looked up as it stands.
    ''' </summary>
    Public Function is_wellknown_sid(ByVal sid As String, ByVal schIDx As Integer) As Boolean
        Return G_schema(schIDx)(12)(6).ContainsKey(sid.Trim)
    End Function
    ''' <summary>
    ''' Checks the trimmed text for the "[ " prefix and " ]" suffix that format_wellknown_sid adds.
    ''' </summary>
    Public Function is_formatted_wellknown_sid(ByVal wellknown As String) As Boolean
        wellknown = wellknown.Trim
        If Not wellknown.StartsWith("[ ") OrElse Not wellknown.EndsWith(" ]") Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Wraps without trimming: "abc" becomes "[ abc ]".
    ''' </summary>
    Public Function format_wellknown_sid(ByVal wellknown As String) As String
        Return "[ " & wellknown & " ]"
    End Function
    ''' <summary>
    ''' Reverses format_wellknown_sid after trimming: "  [ abc ] " gives "abc"; text lacking either
    ''' marker comes back trimmed but otherwise unchanged.
    ''' </summary>
    Public Function unformat_wellknown_sid(ByVal wellknown As String) As String
        wellknown = wellknown.Trim
        If wellknown.StartsWith("[ ") AndAlso wellknown.EndsWith(" ]") Then
            Return wellknown.Substring(2, wellknown.Length - 4)
        Else
            Return wellknown
        End If
    End Function
    ''' <summary>
    ''' Reads MaxPageSize from the Default Query Policy under the configuration naming context and
    ''' returns it. On failure it returns -1 when quiet; otherwise it shows an error dialog and
    ''' returns 0, which the paged searches above treat as no paging.
    ''' </summary>
    Public Function get_ad_pagesize(ByVal parentLex As lex, ByVal quiet As Boolean) As Integer
        Dim PGSZ As Integer
        Dim sreq As SearchRequest = Nothing
        Dim response As SearchResponse = Nothing
        Dim entry As SearchResultEntry
        Dim attr As DirectoryAttribute
        Dim GC As Hashtable
        Dim strAttr As Object()
        Dim a As Integer
        Dim msg As dlg_msgbox

        GC = New Hashtable(ciComparer)
        strAttr = {}
        Try

            ' An empty base DN with Base scope reads the rootDSE, which publishes
            ' configurationNamingContext.
            sreq = New SearchRequest("", "(objectClass=*)", SearchScope.Base, New String() {"configurationNamingContext"})
            response = parentLex.ldapCon.SendRequest(sreq)

            For Each attr In response.Entries.Item(0).Attributes.Values
                get_attribute_values(attr, strAttr, True)
                GC.Add(attr.Name, strAttr)
            Next

            ' Keys are stored as the server spells them and looked up in lowercase, so this
            ' depends on ciComparer matching keys regardless of case.
            If GC.ContainsKey("configurationnamingcontext") Then
                ' Only the first configurationNamingContext value is used to build the query
                ' policy DN.
                sreq = New SearchRequest("CN=Default Query Policy,CN=Query-Policies,CN=Directory Service,CN=Windows NT,CN=Services," & GC("configurationnamingcontext")(0), "(objectClass=queryPolicy)", SearchScope.Base, New String() {"lDAPAdminLimits"})
                response = parentLex.ldapCon.SendRequest(sreq)

                For Each attr In response.Entries.Item(0).Attributes.Values
                    get_attribute_values(attr, strAttr, True)
                    GC.Add(attr.Name, strAttr)
                Next

                If GC.ContainsKey("ldapadminlimits") Then
                    ' lDAPAdminLimits holds name=value strings; the 12-character prefix
                    ' "maxpagesize=" is matched without case and the rest converted to Integer,
                    ' e.g. "MaxPageSize=1000" gives 1000.
                    For a = 0 To GC("ldapadminlimits").Length - 1
                        If Left(LCase(GC("ldapadminlimits")(a)), 12) = "maxpagesize=" Then
                            PGSZ = Mid(GC("ldapadminlimits")(a), 13)
                            Return PGSZ
                        End If
                    Next a
                End If
            End If
        Catch
        End Try

        ' Reached when a step threw (no entries, missing policy, non-numeric value) or no
        ' MaxPageSize entry exists.
        If quiet Then Return -1

        msg = New dlg_msgbox("Error", "Could not find any pagesize information.", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, False, parentLex, 260, 105, 0)
        msg.ShowDialog()
        Return 0
    End Function

End Module
