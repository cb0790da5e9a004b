' Builds the per-schema entry of lexv.G_schema for an Active Directory server. It first reads
' naming contexts, host facts and the global catalog flag from the rootDSE table it is given. It
' then reads the subschema entry for class and attribute definitions, and pages through the
' classSchema objects to attach auxiliary classes to each class. Next it parses the attribute type
' definitions into a syntax OID and two flags, and reads dsHeuristics, domain SIDs, linked
' attributes and extended rights through mod_ad helpers. Collected values go into arr_ADS_Info,
' which is stored only at the end of the success path, and every failed schema query jumps to one
' shared error handler.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.DirectoryServices.Protocols

Partial Friend Module mod_ldap
    ''' <summary>
    ''' Reads and writes lexv.G_schema(schIdx), so the entry at parentLex.schIdx must already exist
    ''' with slots up to 13. rootDSE maps attribute names to value arrays, and each single-valued
    ''' attribute is read from index 0.
    ''' </summary>
    Private Sub config_for_ADS(ByVal parentLex As lex, ByVal rootDSE As Hashtable)
        Dim schIdx As Integer = parentLex.schIdx
        ' Slots as filled below: 0 schema NC, 1 default NC, 2 configuration NC, 3
        ' rootDomainNamingContext, 4 and 5 extended class and attribute info, 6 domain SID table,
        ' 7 extended rights, 8 SID string to domain key, 10 dnsHostName, 11 global catalog ready,
        ' 12 dsHeuristics. These defaults stay in place when rootDSE lacks a key.
        Dim arr_ADS_Info() As Object = {"", "", "", "", New Object() {}, New Object() {},
                New Hashtable(ciComparer), New Hashtable(ciComparer), New Hashtable(ciComparer), New Hashtable(ciComparer), "", False, ""}
        Dim objAddLdapConnection As LdapConnection = Nothing
        Dim response As SearchResponse = Nothing
        Dim pageResultRequestControl As PageResultRequestControl = Nothing
        ' A page size of zero turns off paging for the classSchema search further down.
        Dim usePagedResultControl As Boolean = (parentLex.ldapConInfo.ldapPageSize <> 0)
        Dim htObjectClassInfo As New Hashtable(ciComparer)          'Hashtable containing objectClass info
        ' Holds each attribute of the subschema entry under its name. The lookups of
        ' objectClasses, attributeTypes, extendedClassInfo and extendedAttributeInfo therefore
        ' ignore the case the server uses.
        Dim par_ads_lists As New Hashtable(ciComparer)
        Dim Attrib_Entries() As Object = New Object() {}
        Dim dirConfigurationNamingContext As String = ""
        Dim dirSchemaNamingContext As String = ""
        Dim dirSubschemaSubentry As String = ""
        Dim arr_SchemaEA101 As Hashtable = Nothing
        Dim domainSIDs As New Hashtable(ciComparer)

        Dim cnt As Integer
        Dim arr_classes As Object()          'objectClasses from Directory Schema
        Dim arr_schemaAttributeTypes As Object()
        Dim arr_schemaExtendedClassInfo As Object()
        Dim arr_schemaExtendedAttributeInfo As Object()
        Dim htSchemaAttributeTypes As Hashtable
        Dim arr_cls_auxs As Object()
        Dim strLine As String
        Dim strAttrib As String
        Dim attrSyntaxOID As String
        Dim i As Integer
        Dim ii As Integer
        Dim attrIsSingleValue As Boolean
        Dim attrIsNoUserMod As Boolean
        Dim domainSID As String
        Dim domSID As Security.Principal.SecurityIdentifier
        Dim attrName As String
        Dim directoryAttribute As DirectoryAttribute
        Dim searchResult As SearchResultEntry
        Dim errmsg As String
        Dim CtrlRef As Integer
        Dim msgTitle As String
        Dim searchRequest As SearchRequest
        Dim auxClasses As Object()
        Dim attributeValue As String
        Dim schemaErrorMessage As dlg_msgbox
        Dim safe_integer As Integer
        Dim arr_namingContexts As Object()
        Dim isNC As Boolean

        parentLex.column_op_idx.Text = "Idx"

        '//////////////// DirectoryType
        parentLex.timeStringSyntax = 2

        lexv.G_schema(schIdx)(1)(0) = parentLex.dirType
        lexv.G_schema(schIdx)(1)(1) = parentLex.dirVersion

        ' Option Compare Text makes this match ignore case. Only the four listed versions get the
        ' admin user type, and any other string, including an empty one, gets user.
        Select Case parentLex.dirVersion
            Case "Windows Server 2008 R2 AD DS",
                    "Windows Server 2008 AD DS",
                    "Windows Server 2008 R2 AD LDS",
                    "Windows Server 2008 AD LDS"
                parentLex.dirUserType = dirUserType.admin
            Case Else
                parentLex.dirUserType = dirUserType.user
        End Select

        '/////////////////////////////////////////////////// Namingcontexts
        ' aufbauen des Arrays der NamingContexts des Verzeichnisdienstes
        '1. laden der namingcontexts des Verzeichnisdienstes im Array arr_namingContexts
        arr_namingContexts = New String() {}
        ' Without namingContexts in rootDSE, slot 2 receives an empty array and the base DN is not
        ' added.
        If rootDSE.ContainsKey("namingContexts") Then
            arr_namingContexts = rootDSE("namingContexts")

            '2. überprüfen ob BASE-DN vom User als NC im Array arr_namingContexts vorhanden ist
            isNC = False
            For cnt = 0 To UBound(arr_namingContexts)
                ' InStr returns a 1-based position or 0, so this is a substring test. For example,
                ' base "OU=Sales,DC=corp,DC=local" contains "DC=corp,DC=local" and counts as lying
                ' inside that naming context.
                If InStr(parentLex.ldapConInfo.ldapBase, arr_namingContexts(cnt), CompareMethod.Text) Then
                    isNC = True
                    Exit For
                End If
            Next

            '3. Falls BASE-DN vom User kein NC ist, wird dieser als Bezugs-DN ins array arr_namingContexts eingefügt
            If isNC = False Then
                ' Grows the array by one element and puts the base DN in it, so a base outside
                ' every naming context still appears in slot 2.
                ReDim Preserve arr_namingContexts(UBound(arr_namingContexts) + 1)
                arr_namingContexts(UBound(arr_namingContexts)) = parentLex.ldapConInfo.ldapBase
            End If
        End If

        ' Array.Clone makes a shallow copy, so slot 2 holds its own array.
        lexv.G_schema(schIdx)(2) = arr_namingContexts.Clone()

        '/////////////////////////////////////////////////// containerClasses
        build_specific_arrays(parentLex, lexv.G_containersADS, lexc.C_phantomMustsADS, lexv.G_pseudoContainersADS)
        ' Slot 3 takes a copy of parentLex.containerClasses after build_specific_arrays has run
        ' with the ADS-specific container, phantom-must and pseudo-container lists.
        lexv.G_schema(schIdx)(3) = parentLex.containerClasses.Clone()

        ' Starts empty and later receives the names of indexed attributes from the extended
        ' attribute loop.
        lexv.G_schema(schIdx)(7) = New Hashtable(ciComparer)

        '/////////////////////////////////////////////////// NC schema
        If rootDSE.ContainsKey("schemaNamingContext") Then
            ' Stays empty if rootDSE lacks the key, and the classSchema and syntax searches below
            ' use it as their base.
            dirSchemaNamingContext = rootDSE("schemaNamingContext")(0)
            arr_ADS_Info(0) = dirSchemaNamingContext
        End If

        '/////////////////////////////////////////////////// NC rootDomain
        If rootDSE.ContainsKey("defaultNamingContext") Then
            arr_ADS_Info(1) = rootDSE("defaultNamingContext")(0)
        Else
            ' Without defaultNamingContext, the root DN is derived from the user's base DN.
            arr_ADS_Info(1) = get_root_dn(parentLex.ldapConInfo.ldapBase)
        End If

        '/////////////////////////////////////////////////// NC Configuration
        If rootDSE.ContainsKey("configurationNamingContext") Then
            dirConfigurationNamingContext = rootDSE("configurationNamingContext")(0)
            arr_ADS_Info(2) = dirConfigurationNamingContext
        End If

        '/////////////////////////////////////////////////// NC global catalog
        If rootDSE.ContainsKey("rootDomainNamingContext") Then
            arr_ADS_Info(3) = rootDSE("rootDomainNamingContext")(0)
        End If

        If rootDSE.ContainsKey("dnsHostName") Then
            arr_ADS_Info(10) = rootDSE("dnsHostName")(0)
        End If

        If rootDSE.ContainsKey("isGlobalCatalogReady") Then
            ' Lowercases the first value before comparing, so "TRUE" and "true" both give True.
            arr_ADS_Info(11) = (rootDSE("isGlobalCatalogReady")(0).tolower = "true")
        End If

        '/////////////////////////////////////////////////// NC schema_subentry
        If rootDSE.ContainsKey("subschemaSubentry") Then
            dirSubschemaSubentry = rootDSE("subschemaSubentry")(0)
            lexv.G_schema(schIdx)(11) = dirSubschemaSubentry
        End If

        '*****************************************************************************
        'search schemaSubentry for objectClasses and schemaAttributeTypes

        Try
            ' The port is compared as a string. Port 3268 opens a second connection on 389 and
            ' port 3269 opens one on 636. Any other port reuses parentLex.ldapCon, which the
            ' cleanup code must not dispose.
            Select Case parentLex.ldapConInfo.ldapPort
                Case "3268" 'special case for global catalog port -> 389 / 3269 or 636 / 3268
                    objAddLdapConnection = get_ldapConnection(parentLex.ldapConInfo, 389, "")
                Case "3269" 'special case for global catalog port -> 389 / 3269 or 636 / 3268
                    objAddLdapConnection = get_ldapConnection(parentLex.ldapConInfo, 636, "")
                Case Else
                    objAddLdapConnection = parentLex.ldapCon
            End Select

            ' Base-scope read of the subschema entry that asks for exactly four attributes. If
            ' subschemaSubentry was missing, the base DN is empty.
            searchRequest = New SearchRequest(dirSubschemaSubentry, "(objectClass=*)", SearchScope.Base, "objectClasses", "attributeTypes", "extendedAttributeInfo", "extendedClassInfo")
            response = objAddLdapConnection.SendRequest(searchRequest)
        Catch ex As DirectoryOperationException
            ' Err is filled from the caught exception, so the fallback message shows its number
            ' and description.
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            If Not IsNothing(ex.Response) Then
                errmsg = "[" & ex.Response.ResultCode & "] " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.Response.ErrorMessage
            Else
                errmsg = "[" & Err.Number & "] " & Trim(Err.Description)
            End If
            GoTo schemaerror
        Catch ex As Exception
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            errmsg = "[" & Err.Number & "] " & Trim(Err.Description)
            GoTo schemaerror
        End Try

        If response.Entries.Count = 0 Then
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            errmsg = "No sub schema object was returned by the LDAP search"
            GoTo schemaerror
        End If

        ' Requires exactly four attributes, one for each requested name. This guarantees that the
        ' four par_ads_lists lookups below find their keys.
        If response.Entries.Item(0).Attributes.Values.Count <> 4 Then
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            errmsg = "No sub schema object was returned by the LDAP search"
            GoTo schemaerror
        End If

        For Each directoryAttribute In response.Entries.Item(0).Attributes.Values
            ' get_attribute_values fills Attrib_Entries with this attribute's values, and the
            ' table stores the array that Attrib_Entries refers to after the call.
            get_attribute_values(directoryAttribute, Attrib_Entries, True)
            par_ads_lists.Add(directoryAttribute.Name, Attrib_Entries)
        Next

        arr_classes = par_ads_lists("objectClasses")

        ' Slot 5 is a class table keyed by class name, built from the raw objectClasses
        ' definitions. The loops below read element 4 and write element 5 of each class entry.
        lexv.G_schema(schIdx)(5) = build_class_struct(arr_classes)

        Try

            ' One-level search under the schema NC that returns the classSchema objects with only
            ' their display name and both auxiliary class lists.
            searchRequest = New SearchRequest(dirSchemaNamingContext,
                                              "(objectClass=classSchema)",
                                              SearchScope.OneLevel,
                                              "lDAPDisplayName",
                                              "auxiliaryClass",
                                              "systemAuxiliaryClass")

            If usePagedResultControl Then
                pageResultRequestControl = New PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                ' Critical, so a server that cannot page must reject the request rather than
                ' ignore the control.
                pageResultRequestControl.IsCritical = True
                searchRequest.Controls.Add(pageResultRequestControl)
            End If

            Do

                '****************************** search
                response = objAddLdapConnection.SendRequest(searchRequest)

                If usePagedResultControl Then

                    ' After this check, CtrlRef is used as the index of the page response control
                    ' within response.Controls.
                    If Not ldapResponse_PGControl_Check(response, CtrlRef) Then
                        msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                        errmsg = "Error while loading objectClass AUXILIARY info:" & ControlChars.NewLine & "PagedResults are not supported."
                        GoTo schemaerror
                    End If

                End If

                For Each searchResult In response.Entries

                    ' This table uses ciComparer, so the attribute names below need not match the
                    ' case the server returns.
                    htObjectClassInfo = New Hashtable(ciComparer)

                    For Each directoryAttribute In searchResult.Attributes.Values

                        get_attribute_values(directoryAttribute, Attrib_Entries, True)
                        htObjectClassInfo.Add(directoryAttribute.Name, Attrib_Entries)

                    Next

                    ' One classSchema entry without lDAPDisplayName stops the whole load.
                    If htObjectClassInfo.ContainsKey("lDAPDisplayName") = False Then
                        msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
                        errmsg = "Error while loading objectClass AUXILIARY info:" & ControlChars.NewLine & "Incomplete schema data received."
                        GoTo schemaerror
                    End If

                    attributeValue = htObjectClassInfo("lDAPDisplayName")(0)

                    auxClasses = New String() {}

                    ' Classes missing from the slot 5 table are skipped. auxiliaryClass values
                    ' come first, then systemAuxiliaryClass, so {a} and {b, c} give {a, b, c}.
                    If lexv.G_schema(schIdx)(5).ContainsKey(attributeValue) Then

                        If htObjectClassInfo.ContainsKey("auxiliaryClass") Then
                            For cnt = 0 To UBound(htObjectClassInfo("auxiliaryClass"))
                                ReDim Preserve auxClasses(UBound(auxClasses) + 1)
                                auxClasses(UBound(auxClasses)) = htObjectClassInfo("auxiliaryClass")(cnt)
                            Next
                        End If

                        If htObjectClassInfo.ContainsKey("systemAuxiliaryClass") Then
                            For cnt = 0 To UBound(htObjectClassInfo("systemAuxiliaryClass"))
                                ReDim Preserve auxClasses(UBound(auxClasses) + 1)
                                auxClasses(UBound(auxClasses)) = htObjectClassInfo("systemAuxiliaryClass")(cnt)
                            Next
                        End If

                        '///////////////////////// put auxiliary objectclasses to array
                        lexv.G_schema(schIdx)(5)(attributeValue)(5) = auxClasses

                    End If

                Next

                ' An empty cookie marks the last page. Otherwise the cookie is copied into the
                ' request control, so the next SendRequest of the same request continues from
                ' there. Without paging, the loop runs once.
                If usePagedResultControl Then

                    ' Are there more pages to retrieve?
                    If CType(response.Controls(CtrlRef), PageResultResponseControl).Cookie.Length = 0 Then

                        Exit Do

                    End If

                    ' Examine the page control response so we can retrieve the cookie for the next page of results
                    pageResultRequestControl.Cookie = CType(response.Controls(CtrlRef), PageResultResponseControl).Cookie

                Else

                    Exit Do

                End If

            Loop

        Catch ex As DirectoryOperationException
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            If Not IsNothing(ex.Response) Then
                errmsg = "Error while loading objectClass AUXILIARY info:" & ControlChars.NewLine & "[" & ex.Response.ResultCode & "] " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & ex.Response.ErrorMessage
            Else
                errmsg = "Error while loading objectClass AUXILIARY info:" & ControlChars.NewLine & "[" & Err.Number & "] " & Trim(Err.Description)
            End If
            GoTo schemaerror
        Catch ex As Exception
            msgTitle = "Could not evaluate directory schema." & ControlChars.NewLine & ControlChars.NewLine & "Error message:"
            errmsg = "Error while loading objectClass AUXILIARY info:" & ControlChars.NewLine & "[" & Err.Number & "] " & Trim(Err.Description)
            GoTo schemaerror
        End Try


        'AUX class evaluation for mandatory attributes
        For Each attributeValue In lexv.G_schema(schIdx)(5).Keys

            ' Element 4 lists classes whose auxiliary classes are merged into this class's element
            ' 5, and Array.IndexOf skips duplicates. Example: class X with element 4 {Y}, where Y
            ' has aux {p, q} and X already has {q}, ends with {q, p}.
            arr_cls_auxs = lexv.G_schema(schIdx)(5)(attributeValue)(4)

            For cnt = 0 To UBound(arr_cls_auxs)
                If lexv.G_schema(schIdx)(5).ContainsKey(arr_cls_auxs(cnt)) Then
                    auxClasses = lexv.G_schema(schIdx)(5)(arr_cls_auxs(cnt))(5)
                    For safe_integer = 0 To UBound(auxClasses)
                        If Array.IndexOf(lexv.G_schema(schIdx)(5)(attributeValue)(5), auxClasses(safe_integer)) < 0 Then

                            ReDim Preserve lexv.G_schema(schIdx)(5)(attributeValue)(5)(UBound(lexv.G_schema(schIdx)(5)(attributeValue)(5)) + 1)

                            lexv.G_schema(schIdx)(5)(attributeValue)(5)(UBound(lexv.G_schema(schIdx)(5)(attributeValue)(5))) = auxClasses(safe_integer)

                        End If
                    Next
                End If
            Next
        Next


        '/////////////////////////////////////////////////// Attributes
        arr_schemaAttributeTypes = par_ads_lists("attributeTypes")

        htSchemaAttributeTypes = New Hashtable(ciComparer)

        ' Each entry is one attribute type definition string, and this loop takes the name, syntax
        ' OID and two flags from it by position.
        For cnt = 0 To UBound(arr_schemaAttributeTypes)
            strLine = arr_schemaAttributeTypes(cnt)

            ' " NAME " is 6 characters, so +7 lands after the opening quote. In "... NAME 'cn'
            ' SYNTAX ...", the text from there is "cn' SYNTAX", the next space is at 4, and 4 - 2
            ' gives "cn" without the closing quote.
            i = InStr(strLine, " NAME ", CompareMethod.Text) + 7
            If i > 0 Then
                strAttrib = Mid(strLine, i, InStr(Mid(strLine, i), " ", CompareMethod.Text) - 2)

                ' i points at the first character of the syntax value. For "'1.2.3' ...", the
                ' closing quote is at 6 in "1.2.3' ...", giving 5 characters "1.2.3". For an
                ' unquoted "1.2.3{64} ...", the space is at 10, giving "1.2.3{64}".
                i = InStr(strLine, " SYNTAX ", CompareMethod.Text) + 8
                If Mid(strLine, i, 1) = "'" Then
                    attrSyntaxOID = Mid(strLine, i + 1, InStr(Mid(strLine, i + 1), "'", CompareMethod.Text) - 1)
                Else
                    attrSyntaxOID = Mid(strLine, i, InStr(Mid(strLine, i), " ", CompareMethod.Text) - 1)
                End If

                ' Cuts a size bound in braces, so "1.2.3{64}" becomes "1.2.3".
                ii = InStr(attrSyntaxOID, "{", CompareMethod.Text)
                If ii > 0 Then attrSyntaxOID = Left(attrSyntaxOID, ii - 1)

                ' With Option Strict Off, a nonzero InStr result becomes True, so each flag only
                ' records whether the keyword appears anywhere in the line.
                attrIsSingleValue = InStr(strLine, "SINGLE-VALUE", CompareMethod.Text)
                attrIsNoUserMod = InStr(strLine, "NO-USER-MODIFICATION", CompareMethod.Text)

                ' Keys are compared ignoring case. A repeated attribute name makes Add throw, and
                ' this loop is not inside a Try.
                htSchemaAttributeTypes.Add(strAttrib, New Object() {attrSyntaxOID, attrIsSingleValue, attrIsNoUserMod})
            End If
        Next

        '/////////////////////////////////////////////////// extended
        arr_schemaExtendedClassInfo = par_ads_lists("extendedClassInfo")
        arr_schemaExtendedAttributeInfo = par_ads_lists("extendedAttributeInfo")

        For cnt = 0 To UBound(arr_schemaExtendedAttributeInfo)
            strLine = arr_schemaExtendedAttributeInfo(cnt)

            ' "NAME" is 4 characters, so +6 skips the following space and the opening quote. The
            ' length - 2 then drops the closing quote, as in the attribute type loop.
            i = InStr(strLine, "NAME", CompareMethod.Text) + 6
            If i > 0 Then
                strAttrib = Mid(strLine, i, InStr(Mid(strLine, i), " ", CompareMethod.Text) - 2)

                If InStr(strLine, "INDEXED", CompareMethod.Text) > 0 Then
                    ' Slot 7 is keyed by attribute name, each with value 0, and holds only
                    ' attributes whose extended info contains INDEXED.
                    lexv.G_schema(schIdx)(7).Add(strAttrib, 0)
                End If
            End If
        Next


        '/////////////////////////////////////////////////// ADSchema_01
        'Ermitteln aller Attribute in einem Verzeichnisdienst, die Syntax-OID 2.5.5.17 verwenden
        arr_SchemaEA101 = mod_ad.get_ad_syntax_attributes(objAddLdapConnection, dirSchemaNamingContext, "2.5.5.17", parentLex.ldapConInfo.ldapPageSize)

        'für alle im SchemaNC gefundenen Attribute, die Syntax-OID 2.5.5.17 verwenden -> SyntaxOID in htSchemaAttributeTypes anpassen
        For Each attrName In arr_SchemaEA101.Keys
            If htSchemaAttributeTypes.ContainsKey(attrName) Then
                htSchemaAttributeTypes(attrName)(0) = "2.5.5.17"
            End If
        Next


        '/////////////////////////////////////////////////// dsHeuristics
        Try
            ' Reads dsHeuristics from the Directory Service object in the configuration NC. Any
            ' failure is swallowed, leaving slot 12 as an empty string.
            searchRequest = New SearchRequest("CN=Directory Service,CN=Windows NT,CN=Services," + dirConfigurationNamingContext,
                                              "(objectClass=*)",
                                              SearchScope.Base,
                                              "dsHeuristics")

            '****************************** search
            response = objAddLdapConnection.SendRequest(searchRequest)

            If response.ResultCode = ResultCode.Success Then

                For Each searchResult In response.Entries

                    For Each directoryAttribute In searchResult.Attributes.Values
                        get_attribute_values(directoryAttribute, Attrib_Entries, True)

                        ' Stored only when the attribute has exactly one value.
                        If Attrib_Entries.Length = 1 Then
                            arr_ADS_Info(12) = Attrib_Entries(0)
                        End If

                    Next

                Next

            End If

        Catch ex As Exception

        End Try


        '/////////////////////////////////////////////////// globes
        lexv.G_schema(schIdx)(6) = htSchemaAttributeTypes.Clone()
        ' Slots 8 and 9 keep copies of the raw class and attribute type definitions, next to the
        ' parsed attribute table in slot 6.
        lexv.G_schema(schIdx)(8) = arr_classes.Clone()
        lexv.G_schema(schIdx)(9) = arr_schemaAttributeTypes.Clone()

        arr_ADS_Info(4) = arr_schemaExtendedClassInfo.Clone()
        arr_ADS_Info(5) = arr_schemaExtendedAttributeInfo.Clone()

        '/////////////////////////////////////////////////// domain SIDs
        arr_ADS_Info(6) = mod_ad.get_ad_domain_sids(parentLex, dirConfigurationNamingContext)

        For Each domainSID In arr_ADS_Info(6).Keys
            ' Each value in the domain SID table is read as a binary SID starting at offset 0.
            ' domainSIDs maps its string form back to the original key, and a repeated SID string
            ' makes Add throw.
            domSID = New Security.Principal.SecurityIdentifier(arr_ADS_Info(6)(domainSID), 0)
            domainSIDs.Add(domSID.Value, domainSID)
        Next

        arr_ADS_Info(8) = domainSIDs.Clone()

        '/////////////////////////////////////////////////// class Linked attributes
        mod_ad.get_ad_linked_attributes(objAddLdapConnection, dirSchemaNamingContext, parentLex.ldapConInfo.ldapPageSize, lexv.G_linkedAttribsADS)

        '/////////////////////////////////////////////////// class Extended rights
        arr_ADS_Info(7) = mod_ad.get_ad_extended_rights(parentLex, dirConfigurationNamingContext)


        '/////////////////////////////////////////////////// globes
        lexv.G_schema(schIdx)(12) = arr_ADS_Info
        ' Slot 13 is set only here, so when the error path returns, slot 12 has not received
        ' arr_ADS_Info and slot 13 has not been set.
        lexv.G_schema(schIdx)(13) = True
        ' Disposes only the extra connection opened for a global catalog port, and never the
        ' shared parentLex.ldapCon.
        If objAddLdapConnection IsNot Nothing AndAlso objAddLdapConnection IsNot parentLex.ldapCon Then
            objAddLdapConnection.Dispose()
        End If
        Exit Sub

schemaerror:
        ' Every failed schema query jumps here with msgTitle and errmsg set. The extra connection
        ' is released under the same rule as on success.
        If objAddLdapConnection IsNot Nothing AndAlso objAddLdapConnection IsNot parentLex.ldapCon Then
            objAddLdapConnection.Dispose()
        End If
        ' Clears the status label and resets the cursor before the modal dialog opens, so the form
        ' does not stay in a busy state.
        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Cursor = Cursors.Default
        parentLex.Update()

        schemaErrorMessage = New dlg_msgbox("Schema Error", msgTitle, errmsg, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 205, 48)
        schemaErrorMessage.ShowDialog()
    End Sub

End Module
