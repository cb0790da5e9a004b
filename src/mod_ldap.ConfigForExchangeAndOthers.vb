' Sets up a LEX window's directory profile and caches its schema in G_schema at the window's
' schIdx. config_for_E55 works from the rootDSE naming contexts. It finds the container whose name
' holds "Microsoft DMD" and reads objectClasses and attributeTypes from the subschema entry. It
' then pages through the Attribute-Schema entries to fill the per-attribute tables, and flags the
' schema as read only when every step succeeds. config_for_Unknown stores generic defaults and
' flags the schema as unread, while config_for_known copies whatever an earlier run cached back
' onto the window. Option Compare Text makes plain string comparisons here case-insensitive,
' including the bare InStr, the "TRUE" test and the dirVersion Select Case.
Option Compare Text

Imports System.IO
Imports Microsoft.VisualBasic
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography.X509Certificates

Partial Module mod_ldap

    ''' <summary>
    ''' Expects rootDSE to map attribute names to value arrays. Every failure sets a dialog header H
    ''' and message M and jumps to Early_exit, or to Schema_err, which falls through into it; only
    ''' the success path reaches Exit Sub.
    ''' </summary>
    Private Sub config_for_E55(ByVal parentLex As LEX, ByVal rootDSE As Hashtable)

        Dim rootDSEnc As Object()
        Dim attGeneric As String
        Dim dse_schema As String = ""
        Dim DMDentry As String = ""
        Dim checkExistence As Boolean
        Dim singleVall As Boolean
        Dim DMD_scope As System.DirectoryServices.Protocols.SearchScope
        Dim resultDMD As System.DirectoryServices.Protocols.SearchResponse
        Dim srDMD As System.DirectoryServices.Protocols.SearchRequest
        Dim entry As System.DirectoryServices.Protocols.SearchResultEntry
        Dim oneAttrHash As New Hashtable(ciComparer)
        Dim attrH As System.DirectoryServices.Protocols.DirectoryAttribute
        Dim pageControl As System.DirectoryServices.Protocols.PageResultRequestControl = Nothing
        Dim pageControlIdx As System.Int32
        ' A page size of zero turns paging off, so the attribute search then goes out as a single
        ' request with no control.
        Dim isPaged As Boolean = parentLex.ldapConInfo.ldapPageSize <> 0
        Dim sch_master As New Hashtable(ciComparer)
        Dim objectClasses As Object()
        Dim tmpAttVals As Object() = New Object() {}
        Dim schNamingContextMS As String = ""
        Dim schNamingContextOpenLDAP As String = ""
        Dim H As String
        Dim M As String
        Dim note As dlg_msgbox
        Dim i As Integer
        Dim schIdx As Integer = parentLex.schIdx
        Dim attID As String

        checkExistence = False
        ' One-element array that later holds the subschemaSubentry DN and is stored as
        ' namingContexts_schema.
        Dim rootDSEattVals As Object() = New Object() {""}
        resultDMD = Nothing
        parentLex.column_op_idx.Text = "Op"
        'OK, we will do some assumptions here...
        parentLex.timeStringSyntax = lexTimeStringSyntax.MS

        ' Recorded so that config_for_known can later restore dirType and dirVersion from the
        ' cache.
        G_schema(schIdx)(generic.dirVersion)(0) = parentLex.dirType
        G_schema(schIdx)(generic.dirVersion)(1) = parentLex.dirVersion

        '... and anothe couple assumptions
        parentLex.dirUserType = dirUserType.user

        ' Runs before containerClasses is cloned into G_schema on the next line, so the cached
        ' copy reflects whatever state this call leaves.
        build_specific_arrays(parentLex, G_containersE55, C_phantomMustsE55, G_pseudoContainersE55)

        G_schema(schIdx)(generic.containers) = parentLex.containerClasses.Clone()

        ' Errors are swallowed, so a missing or non-array namingContexts leaves checkExistence
        ' False and leads to the error dialog. If several contexts match, the last one wins, e.g.
        ' {"o=Org", "cn=Microsoft DMD,o=Org"} picks the second.
        Try
            rootDSEnc = rootDSE("namingContexts")

            For i = 0 To UBound(rootDSEnc)
                If InStr(rootDSEnc(i), "Microsoft DMD", CompareMethod.Text) > 0 Then
                    checkExistence = True
                    schNamingContextMS = rootDSEnc(i)
                End If
            Next

        Catch ex As Exception

        End Try

        If Not checkExistence Then
            'if we came here, we have a schema problem. 
            'Quick fix: show a popup and get out.
            H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
            M = "Error: Could not find directory schema container " & """" & "Microsoft DMD" & """" & "."
            GoTo Early_exit

        Else

            ' From here on, checkExistence is reused for other yes/no tests.
            G_schema(schIdx)(generic.namingContexts_schema_MS) = schNamingContextMS

            'if subschemaSubentry exists, then..
            If rootDSE.ContainsKey("subschemaSubentry") Then
                ' Only the first value of subschemaSubentry is used; the base search below reads
                ' objectClasses and attributeTypes from that entry.
                schNamingContextOpenLDAP = rootDSE("subschemaSubentry")(0)
            Else
                schNamingContextOpenLDAP = ""
            End If

            rootDSEattVals(0) = schNamingContextOpenLDAP
            ' Starts empty so that, without a namingContexts attribute, an empty array is what
            ' gets cached.
            rootDSEnc = New String() {}

            If rootDSE.ContainsKey("namingContexts") Then
                rootDSEnc = rootDSE("namingContexts")

                If Not schNamingContextMS = "" Then
                    'if schNamingContextMS is not an empty string, but is not in 
                    'the namingContexts array either, then..
                    If Array.IndexOf(rootDSEnc, schNamingContextMS) < 0 Then
                        'make room for one more value in rootDSEnc,
                        'and add schNamingContextMS to the array
                        ReDim Preserve rootDSEnc(UBound(rootDSEnc) + 1)
                        rootDSEnc(UBound(rootDSEnc)) = schNamingContextMS
                    End If
                End If

                If Not schNamingContextOpenLDAP = "" Then
                    'if schNamingContextOpenLDAP is not an empty string, but is not in 
                    'the namingContexts array either, then..
                    If Array.IndexOf(rootDSEnc, schNamingContextOpenLDAP) < 0 Then
                        'make room for one more value in rootDSEnc,
                        'and add schNamingContextOpenLDAP to the array
                        ReDim Preserve rootDSEnc(UBound(rootDSEnc) + 1)
                        rootDSEnc(UBound(rootDSEnc)) = schNamingContextOpenLDAP
                    End If
                End If

                'just to make sure that the ldap base is included in the array, 
                'even if OpenLDAP did not enlist it under the namingContexts attribute
                'of its rootDSE, while the user acts with an appropriate
                '"read-naming-contexts-add" ACL
                i = 0
                ' InStr returns the position of the context inside ldapBase, and any nonzero
                ' position counts as True, case-insensitively. For example, base "ou=Users,o=Org"
                ' contains "o=Org", so nothing is appended.
                checkExistence = False
                For i = 0 To UBound(rootDSEnc)
                    If InStr(parentLex.ldapConInfo.ldapBase, rootDSEnc(i)) Then
                        checkExistence = True
                        Exit For
                    End If
                Next
                If Not checkExistence Then
                    'ugly workaround, need to adjust array..
                    ReDim Preserve rootDSEnc(UBound(rootDSEnc) + 1)
                    ' The base is appended only when no listed context appears within it.
                    rootDSEnc(UBound(rootDSEnc)) = parentLex.ldapConInfo.ldapBase
                End If

            End If

            ' A clone is stored, so later changes to rootDSEnc cannot alter the cache.
            G_schema(schIdx)(generic.namingContexts) = rootDSEnc.Clone()

            Try
                'get the properties for all the custom classes from the dseschema
                dse_schema = schNamingContextOpenLDAP
                DMDentry = "(objectClass=*)"
                DMD_scope = DirectoryServices.Protocols.SearchScope.Base
                ' Base-scope read of the subschema entry, asking for just the two schema
                ' attributes.
                srDMD = New SearchRequest(dse_schema, DMDentry, DMD_scope, "objectClasses", "attributeTypes")
                resultDMD = parentLex.ldapCon.SendRequest(srDMD)

            Catch ex As Protocols.DirectoryOperationException
                H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                ' The response can be Nothing, in which case the VB Err object supplies the code
                ' and text.
                If Not IsNothing(ex.Response) Then
                    M = "[" & ex.Response.ResultCode & "] " & ex.Message & vbCrLf & vbCrLf & ex.Response.ErrorMessage
                Else
                    M = "[" & Err.Number & "] " & Trim(Err.Description)
                End If
                GoTo Early_exit
            Catch ex As Exception
                H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                M = "[" & Err.Number & "] " & Trim(Err.Description)
                GoTo Early_exit
            End Try

            If resultDMD.Entries.Count = 0 Then

                'if we came here, we have a schema problem.
                'Quick fix: show a popup and get out.
                H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                M = "No sub schema object was returned by the LDAP search"
                GoTo Early_exit

            Else
                ' Exactly two attributes must come back; if either objectClasses or attributeTypes
                ' is missing, the load stops here.
                If resultDMD.Entries(0).Attributes.Values.Count <> 2 Then
                    'Attribute objectClasses not in dse_schema container
                    H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                    M = "No sub schema object was returned by the LDAP search"
                    GoTo Early_exit
                Else
                    ' sch_master is keyed by attribute name through ciComparer, so the lookups on
                    ' the next lines ignore the case the server used.
                    For Each attrH In resultDMD.Entries(0).Attributes.Values
                        get_attribute_values(attrH, tmpAttVals, True)
                        sch_master.Add(attrH.Name, tmpAttVals)
                    Next
                    objectClasses = CType(sch_master("objectClasses"), Object())
                    ' build_class_struct turns the raw objectClasses values into the class
                    ' structure cached as objClass_schema.
                    G_schema(schIdx)(generic.objClass_schema) = build_class_struct(objectClasses)

                    Try
                        'first, get the list of attributes definitions
                        dse_schema = schNamingContextMS
                        DMDentry = "(objectClass=Attribute-Schema)"
                        DMD_scope = DirectoryServices.Protocols.SearchScope.OneLevel
                        ' One-level search directly under the DMD container, returning one entry
                        ' per attribute definition.
                        srDMD = New SearchRequest(dse_schema, DMDentry, DMD_scope, "Attribute-ID", "Attribute-Syntax", "Is-Single-Valued", "Access-Category", "Heuristics")
                        If isPaged Then
                            pageControl = New PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                            ' A critical control makes a server without paging support fail the
                            ' request rather than quietly return unpaged results.
                            pageControl.IsCritical = True
                            srDMD.Controls.Add(pageControl)
                        End If
                        Do
                            resultDMD = parentLex.ldapCon.SendRequest(srDMD)
                            ' pageControlIdx, passed in here, is used below to pick the page
                            ' response control out of resultDMD.Controls.
                            If isPaged AndAlso Not ldapResponse_PGControl_Check(resultDMD, pageControlIdx) Then
                                H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                                M = "Error while loading objectClass AUXILIARY info:" & vbCrLf & _
                                 "PagedResults are not supported."
                                GoTo Early_exit
                            End If
                            For Each entry In resultDMD.Entries
                                ' Like sch_master, this table uses ciComparer. The key lookups
                                ' below therefore do not depend on the attribute name case returned
                                ' by the server.
                                oneAttrHash = New Hashtable(ciComparer)
                                For Each attrH In entry.Attributes.Values
                                    get_attribute_values(attrH, tmpAttVals, True)
                                    oneAttrHash.Add(attrH.Name, tmpAttVals)
                                Next
                                'simple quality check
                                If Not oneAttrHash.ContainsKey("Attribute-ID") Then GoTo Schema_err
                                If Not oneAttrHash.ContainsKey("Attribute-Syntax") Then GoTo Schema_err
                                If Not oneAttrHash.ContainsKey("Is-Single-Valued") Then GoTo Schema_err
                                If Not oneAttrHash.ContainsKey("Access-Category") Then GoTo Schema_err
                                If Not oneAttrHash.ContainsKey("Heuristics") Then GoTo Schema_err
                                attID = oneAttrHash("Attribute-ID")(0)
                                attGeneric = oneAttrHash("Attribute-Syntax")(0)
                                ' The value counts as true only if its uppercase form is exactly
                                ' "TRUE".
                                singleVall = (UCase(oneAttrHash("Is-Single-Valued")(0)) = "TRUE")
                                ' Here checkExistence means that Access-Category equals zero, and
                                ' it is stored as the third element of the tuple.
                                checkExistence = (oneAttrHash("Access-Category")(0) = 0)
                                ' Tests bit value 8 of Heuristics: 12 And 8 = 8 adds the attribute
                                ' to attributeTypesEntryACP, while 5 And 8 = 0 skips it.
                                If (CInt(oneAttrHash("Heuristics")(0)) And 8) > 0 Then
                                    G_schema(schIdx)(generic.attributeTypesEntryACP).Add(attID, 0)
                                End If
                                ' Hashtable.Add throws on a repeated attID, which the generic
                                ' Catch below turns into the error dialog.
                                G_schema(schIdx)(generic.attributeTypesBasic).Add(attID, {attGeneric, singleVall, checkExistence})
                            Next entry
                            ' A non-empty cookie is copied into the request control to fetch the
                            ' next page; an empty cookie, or no paging, ends the loop.
                            If isPaged AndAlso ((CType(resultDMD.Controls(pageControlIdx), System.DirectoryServices.Protocols.PageResultResponseControl)).Cookie.Length <> 0) Then
                                pageControl.Cookie = (CType(resultDMD.Controls(pageControlIdx), System.DirectoryServices.Protocols.PageResultResponseControl)).Cookie
                            Else
                                Exit Do
                            End If
                        Loop

                        'save the obtained values in the class-scope array, for later use
                        'i)objectClasses
                        G_schema(schIdx)(generic.objectClasses) = objectClasses.Clone()

                        'ii)attributeTypes
                        G_schema(schIdx)(generic.attributeTypes) = sch_master("attributeTypes")

                        'iii)legacy tmp array
                        G_schema(schIdx)(generic.namingContexts_schema) = rootDSEattVals

                    Catch ex As DirectoryOperationException
                        H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                        If Not IsNothing(ex.Response) Then
                            M = "Error while loading objectClass AUXILIARY info:" & vbCrLf & _
                             "[" & ex.Response.ResultCode & "] " & ex.Message & vbCrLf & vbCrLf & ex.Response.ErrorMessage
                        Else
                            M = "Error while loading objectClass AUXILIARY info:" & vbCrLf & _
                             "[" & Err.Number & "] " & Trim(Err.Description)
                        End If
                        GoTo Early_exit
                    Catch ex As Exception
                        H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
                        M = "Error while loading objectClass AUXILIARY info:" & vbCrLf & _
                         "[" & Err.Number & "] " & Trim(Err.Description)
                        GoTo Early_exit
                    End Try
                    'show we se the schema has been read
                    G_schema(schIdx)(generic.schemaRead) = True

                End If
            End If
        End If
        ' Keeps the success path from running into the error labels below.
        Exit Sub

' Has no exit of its own, so after setting H and M it falls straight into Early_exit.
Schema_err:
        H = "Could not evaluate directory schema." & vbCrLf & vbCrLf & "Error message:"
        M = "Error while loading objectClass AUXILIARY info:" & vbCrLf & _
         "Incomplete schema data received."


Early_exit:
        ' Clears the status label and restores the cursor before the modal dialog, so the window
        ' is not left looking busy.
        parentLex.lbl_status1.Text = ""
        parentLex.lbl_status1.Visible = False
        parentLex.Cursor = Cursors.Default
        parentLex.Update()

        note = New dlg_msgbox("Schema Error", _
                    H, _
                    M, _
                    MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 205, 48)

        ' ShowDialog blocks until the user closes the message, after which the Sub returns without
        ' flagging the schema as read.
        note.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fallback profile when no schema is read. It records Unknown as the directory type, the user
    ''' profile and the generic container list.
    ''' </summary>
    Private Sub config_for_Unknown(ByVal parentLex As LEX)
        Dim i As Integer
        Dim schIdx As Integer = parentLex.schIdx

        ' Setting this flag tells config_for_known to report gotSchema as False, which in turn
        ' forces attUseSchema off.
        G_schema(schIdx)(generic.schemaRead) = False
        parentLex.column_op_idx.Text = "Op"
        'OK, we will do some assumptions here...
        parentLex.timeStringSyntax = lexTimeStringSyntax.MS
        'assume highest compatibility
        parentLex.dirType = lexDirTypes.Unknown
        G_schema(schIdx)(generic.dirVersion)(0) = parentLex.dirType
        G_schema(schIdx)(generic.dirVersion)(1) = parentLex.dirVersion
        'assume the lowest profile
        parentLex.dirUserType = dirUserType.user

        'fill generic containers, pseudocontainers are unknown
        parentLex.containerClasses.Clear()
        ' Each generic container class becomes a key with a placeholder value of 0; a repeated
        ' name would make Hashtable.Add throw.
        For i = 0 To UBound(G_containersGeneric)
            parentLex.containerClasses.Add(G_containersGeneric(i), 0)
        Next i
        ' The cache gets a clone, so later edits to parentLex.containerClasses leave it untouched.
        G_schema(schIdx)(generic.containers) = parentLex.containerClasses.Clone()

    End Sub

    ''' <summary>
    ''' Restores a window's settings from G_schema(schIdx), so one of the config routines above must
    ''' already have filled that slot.
    ''' </summary>
    Private Sub config_for_known(ByVal parentLex As LEX)
        Dim i As Integer
        Dim schIdx As Integer = parentLex.schIdx

        parentLex.dirType = CType(G_schema(schIdx)(generic.dirVersion)(0), lexDirTypes)
        parentLex.dirVersion = G_schema(schIdx)(generic.dirVersion)(1)
        parentLex.gotSchema = G_schema(schIdx)(generic.schemaRead)
        ' Schema-driven attribute handling is on only when the user wants it and the schema was
        ' read successfully.
        parentLex.attUseSchema = parentLex.wantUseSchema AndAlso parentLex.gotSchema
        ' Only these four version strings, compared case-insensitively, get the admin profile; any
        ' other value, including an empty one, gets user.
        Select Case parentLex.dirVersion
            Case "Windows Server 2008 R2 AD DS", "Windows Server 2008 AD DS", "Windows Server 2008 R2 AD LDS", "Windows Server 2008 AD LDS"
                parentLex.dirUserType = dirUserType.admin
            Case Else
                parentLex.dirUserType = dirUserType.user
        End Select

        'set the snapshot specific behaviour, depending on the specific profile (not yet used)
        parentLex.column_op_idx.Text = IIf(parentLex.dirType = lexDirTypes.ADS, "Idx", "Op")

        'fill the superior containers
        parentLex.containerClasses.Clear()
        ' The Clear acts on the old table, which is then replaced by a fresh clone of the cache,
        ' so the window never shares the cached table.
        parentLex.containerClasses = CType(G_schema(schIdx)(generic.containers).Clone(), Hashtable)

        'fill the pseudo-containers
        parentLex.pseudoContainers.Clear()
        ' OpenDJ reuses the OpenLDAP list and E2k3 uses the EDir list. Unknown and any type not
        ' listed get no pseudo-containers, because the table was just cleared.
        Select Case parentLex.dirType
            Case lexDirTypes.OpenLDAP
                For i = 0 To UBound(G_pseudoContainersOpenLDAP)
                    parentLex.pseudoContainers.Add(G_pseudoContainersOpenLDAP(i), 0)
                Next i
            Case lexDirTypes.ADS
                For i = 0 To UBound(G_pseudoContainersADS)
                    parentLex.pseudoContainers.Add(G_pseudoContainersADS(i), 0)
                Next i
            Case lexDirTypes.E2k3
                For i = 0 To UBound(G_pseudoContainersEDir)
                    parentLex.pseudoContainers.Add(G_pseudoContainersEDir(i), 0)
                Next i
            Case lexDirTypes.E55
                For i = 0 To UBound(G_pseudoContainersE55)
                    parentLex.pseudoContainers.Add(G_pseudoContainersE55(i), 0)
                Next i
            Case lexDirTypes.DirX
                For i = 0 To UBound(G_pseudoContainersDirX)
                    parentLex.pseudoContainers.Add(G_pseudoContainersDirX(i), 0)
                Next i
            Case lexDirTypes.OpenDJ
                For i = 0 To UBound(G_pseudoContainersOpenLDAP)
                    parentLex.pseudoContainers.Add(G_pseudoContainersOpenLDAP(i), 0)
                Next i
            Case lexDirTypes.Generic
                For i = 0 To UBound(G_pseudoContainersGeneric)
                    parentLex.pseudoContainers.Add(G_pseudoContainersGeneric(i), 0)
                Next i
        End Select

    End Sub
End Module 'mod_ldap
