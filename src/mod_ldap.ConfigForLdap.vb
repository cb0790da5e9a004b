' Loads an LDAP server's schema into this connection's slot of the shared schema table. It first
' records the directory type, version and container classes, then builds a list of valid search
' bases from the rootDSE. Next it reads objectClasses and attributeTypes from the subschema entry
' with a single base-scope search. Object classes go to build_class_struct, while each attribute
' definition is cut apart as a string to get its names, syntax, single-value flag and
' modifiability; attributes with no SYNTAX take the entry of the nearest ancestor in their SUP
' chain. On any failure, control drops to schema_error, which shows a modal error dialog. Option
' Compare Text makes the string comparisons here case-insensitive.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Module mod_ldap
    Private Sub config_for_LDAP(parentLex As Lex,rootDSE As Hashtable,dirType As Integer)
        ' does stuff common between unix and ad environments
        Dim schIdx As Integer=parentLex.schIdx
        Dim schBaseDN As String
        Dim attrs As Hashtable
        Dim syntax As String
        Dim singleValue As Boolean
        Dim notModifiable As Boolean
        Dim posn As Integer
        Dim bracePosn As Integer
        Dim msg As dlg_msgbox
        Dim idx As Integer
        Dim response As String
        ' Holds each returned schema attribute's value array, keyed by the attribute name the
        ' server returned, so the later lookups of "objectClasses" and "attributeTypes" use those
        ' names.
        Dim baseObjectClasses As Hashtable = New Hashtable(ciComparer)
        Dim nameList As String
        Dim message,detail As String
        Dim baseFound As Boolean
        Dim validBases() As Object

        Dim rawAttributes As Object() = New Object() {}
        ' Maps each attribute name that has a SUP but no SYNTAX to its SUP name; the first
        ' definition seen for a name is the one kept.
        Dim parentAttrs As Hashtable = New Hashtable(ciComparer)

        parentLex.column_op_idx.Text="Op"
        parentLex.timeStringSyntax=1
        ' A dirType other than 1, 3, 5, 6 or 7 leaves parentLex.dirType as it was and builds no
        ' type-specific arrays, yet the following lines still write that value into the schema
        ' slot.
        Select Case dirType
            Case 1
                parentLex.dirType=1
                build_specific_arrays(parentLex,lexv.G_containersOpenLDAP,lexc.C_phantomMustsOpenLDAP,lexv.G_pseudoContainersOpenLDAP)
            Case 3
                parentLex.dirType=3
                build_specific_arrays(parentLex,lexv.G_containersEDir,lexc.C_phantomMustsEDir,lexv.G_pseudoContainersEDir)
            Case 7
                parentLex.dirType=7
                build_specific_arrays(parentLex,lexv.G_containersGeneric,lexc.C_phantomMustsGeneric,lexv.G_pseudoContainersGeneric)
            Case 5
                parentLex.dirType=5
                build_specific_arrays(parentLex,lexv.G_containersDirX,lexc.C_phantomMustsDirX,lexv.G_pseudoContainersDirX)
            Case 6
                parentLex.dirType=6
                build_specific_arrays(parentLex,lexv.G_containersiPlanet,lexc.C_phantomMustsiPlanet,lexv.G_pseudoContainersiPlanet)
        End Select
        ' Slot (1) holds the type and version pair, and slot (3) holds a copy of the container
        ' classes so later changes to the form's list do not reach it.
        lexv.G_schema(schIdx)(1)(0)=parentLex.dirType
        lexv.G_schema(schIdx)(1)(1)=parentLex.dirVersion
        lexv.G_schema(schIdx)(3)=parentLex.containerClasses.Clone

        parentLex.dirUserType=0

        ' object-level storage for schema
        If rootDSE.ContainsKey("subSchemaSubentry")=TRUE Then
            ' Only the first value of subSchemaSubentry is used as the schema DN.
            schBaseDN=rootDSE("subSchemaSubentry")(0)
        Else
            schBaseDN=lexc.C_defaultSchemaBaseLDAP
        End If
        ' Starts empty, so slot (2) gets an empty array when the rootDSE lists no naming contexts.
        validBases=New String(){}
        If rootDSE.ContainsKey("namingContexts")=TRUE Then
            validBases=CType(rootDSE("namingContexts"),Object())
            If rootDSE.ContainsKey("subSchemaSubentry")=TRUE Then
                ' The schema DN is added only when it is not already a naming context, so it can
                ' be chosen as a search base.
                If Array.IndexOf(validBases,schBaseDN)<0 Then
                    ReDim Preserve validBases(UBound(validBases)+1)
                    validBases(UBound(validBases))=schBaseDN
                End If
            End If
            baseFound=FALSE
            For idx=0 To UBound(validBases)
                ' The configured base counts as covered when a valid base occurs inside it; for
                ' example, base "ou=people,dc=ex,dc=com" contains "dc=ex,dc=com", so nothing is
                ' appended.
                If InStr(parentLex.ldapConInfo.ldapBase,validBases(idx),CompareMethod.Text)<>0 Then
                    baseFound=TRUE
                    Exit For
                End If
            Next
            If baseFound=FALSE Then
                ReDim Preserve validBases(UBound(validBases)+1)
                validBases(UBound(validBases))=parentLex.ldapConInfo.ldapBase
            End If
        End If
        lexv.G_schema(schIdx)(2)=validBases.Clone

        Dim attrList() As String
        Dim sreq As System.DirectoryServices.Protocols.SearchRequest
        Dim sres As System.DirectoryServices.Protocols.SearchResponse = Nothing
        Dim dirAttr As DirectoryServices.Protocols.DirectoryAttribute
        ' new technique - search schema target for objectClasses and attributeTypes
        ' by-passes the occasional issue when subschemasubentry is not resolved externally
        Try
            ' Base scope on the schema DN, asking only for the two schema attributes, with a
            ' ten-second limit.
            sreq=New SearchRequest(schBaseDN,"(objectClass=*)",SearchScope.Base,{"objectClasses","attributeTypes"})
            sreq.TimeLimit=New TimeSpan(0,0,10)
            sres=CType(parentLex.ldapCon.SendRequest(sreq),SearchResponse)
        Catch lde As DirectoryOperationException
            message="Could not evaluate directory schema."+vbCrLf+vbCrLf+"Error message:"
            If Not IsNothing(lde.Response) Then
                ' When the server sent a response, the detail shows its result code and error
                ' text; otherwise it uses the Err object.
                detail="["+CStr(lde.Response.ResultCode)+"] "+lde.Message+vbCrLf+vbCrLf+lde.Response.ErrorMessage
            Else
                detail="["+CStr(Err.Number)+"] "+Trim(Err.Description)
            End If
            GoTo schema_error
        Catch ex As Exception
            message="Could not evaluate directory schema."+vbCrLf+vbCrLf+"Error message:"
            detail="["+CStr(Err.Number)+"] "+Trim(Err.Description)
            GoTo schema_error
        End Try
        ' Both requested attributes must come back; otherwise the error text is set and control
        ' falls through to schema_error.
        If sres.Entries.Count=0 Then
            message="Could not evaluate directory schema."+vbCrLf+vbCrLf+"Error message:"
            detail="No sub schema object was returned by the LDAP search"
        ElseIf sres.Entries(0).Attributes.Values.Count<>2 Then
            message="Could not evaluate directory schema."+vbCrLf+vbCrLf+"Error message:"
            detail="No sub schema object was returned by the LDAP search"
        Else
            Dim objectClassesVals As Object()
            For Each dirAttr In sres.Entries(0).Attributes.Values
                ' A fresh array per attribute keeps the two hashtable entries from sharing one
                ' array.
                rawAttributes=New Object(){}
                get_attribute_values(dirAttr,rawAttributes,TRUE)
                baseObjectClasses.Add(dirAttr.Name,rawAttributes)
            Next

            ' OCs
            objectClassesVals=CType(baseObjectClasses("objectClasses"),Object())
            lexv.G_schema(schIdx)(5)=build_class_struct(objectClassesVals)

            ' atts
            attrs=New Hashtable(ciComparer)
            Dim sup As String
            Dim parentOff As Integer

            Dim attrVals As Object()
            attrVals=CType(baseObjectClasses("attributeTypes"),Object())
            For idx=0 To UBound(attrVals)
                response=CStr(attrVals(idx))
                ' InStr returns 0 when " NAME " is absent, so posn>6 means a name exists. For
                ' "NAME ( 'cn' 'commonName' )" the list form takes the 17 characters after "( "
                ' and then removes quotes and splits on spaces, giving {"cn","commonName"}; for
                ' "NAME 'cn' DESC" the single form takes the text between the quotes, "cn".
                posn=InStr(response," NAME ",CompareMethod.Text)+6
                If posn>6 Then
                    If Mid(response,posn,1)="(" Then
                        nameList=Mid(response,posn+2,InStr(Mid(response,posn),")",CompareMethod.Text)-4)
                        attrList=Split(Replace(nameList,"'","")," ")
                    Else
                        attrList={Mid(response,posn+1,InStr(Mid(response,posn)," ",CompareMethod.Text)-3)}
                    End If
                    If InStr(response," SYNTAX ",CompareMethod.Text)>0 Then
                        posn=InStr(response," SYNTAX ",CompareMethod.Text)+8
                        If Mid(response,posn,1)="'" Then
                            ' A quoted syntax takes the text up to the closing quote; an unquoted
                            ' one runs to the next space.
                            syntax=Mid(response,posn+1,InStr(Mid(response,posn+1),"'",CompareMethod.Text)-1)
                        Else
                            syntax=Mid(response,posn,InStr(Mid(response,posn)," ",CompareMethod.Text)-1)
                        End If
                        ' Strips a length bound, so "1.2.3{64}" becomes "1.2.3".
                        bracePosn=InStr(syntax,"{",CompareMethod.Text)
                        If bracePosn>0 Then
                            syntax=Left(syntax,bracePosn-1)
                        End If
                    Else
                        ' With no SYNTAX but a SUP, each name is mapped to its parent and syntax
                        ' is left empty, so the attribute is skipped here and resolved after the
                        ' loop.
                        If InStr(response," SUP ",CompareMethod.Text)>0 Then
                            posn=InStr(response," SUP ",CompareMethod.Text)+5
                            If Mid(response,posn,1)="'" Then
                                sup=Mid(response,posn+1,InStr(Mid(response,posn+1),"'",CompareMethod.Text)-1)
                            Else
                                sup=Mid(response,posn,InStr(Mid(response,posn)," ",CompareMethod.Text)-1)
                            End If
                            For parentOff=0 To UBound(attrList)
                                If parentAttrs.ContainsKey(attrList(parentOff))=FALSE Then
                                    parentAttrs.Add(attrList(parentOff),sup)
                                End If
                            Next
                            syntax=""
                        Else
                            ' directories can omit the syntax from an attard if the field is a string
                            ' the standard says that you should provide a default not provide one at all
                            syntax="1.3.6.1.4.1.1466.115.121.1.15"
                        End If
                    End If
                    ' Only attributes with a known syntax are stored at this point; each entry is
                    ' {syntax, singleValue, notModifiable}.
                    If syntax<>"" Then
                        singleValue=(InStr(response,"SINGLE-VALUE",CompareMethod.Text)<>0)
                        ' COLLECTIVE attributes are treated as read-only, just like
                        ' NO-USER-MODIFICATION ones.
                        If InStr(response,"NO-USER-MODIFICATION",CompareMethod.Text)<>0 OrElse InStr(response,"COLLECTIVE",CompareMethod.Text)<>0 Then
                            notModifiable=TRUE
                        Else
                            notModifiable=FALSE
                        End If
                        Select Case dirType
                            Case 1,7,5,6
                                For parentOff=0 To UBound(attrList)

                                    ' Attributes with directoryOperation or dSAOperation usage are
                                    ' listed in slot (7), the operational-attribute set, with
                                    ' value 0.
                                    If InStr(response,"USAGE directoryOperation",CompareMethod.Text)>0 OrElse
                                        InStr(response,"USAGE dSAOperation ",CompareMethod.Text)>0 Then
                                        If lexv.G_schema(schIdx)(7).ContainsKey(attrList(parentOff))=FALSE Then lexv.G_schema(schIdx)(7).Add(attrList(parentOff),0)
                                    End If
                                    ' The empty Catch swallows the duplicate-key error, so the
                                    ' first definition of a name wins.
                                    Try
                                        attrs.Add(attrList(parentOff),New Object(){syntax,singleValue,notModifiable})
                                    Catch
                                    End Try
                                Next

                            Case 3
                                For parentOff=0 To UBound(attrList)
                                    ' For dirType 3, operational attributes are found by the text
                                    ' "'Operational Attribute'" instead of USAGE; the ContainsKey
                                    ' check gives the same first-wins result as the other types.
                                    If InStr(response,"'Operational Attribute'",CompareMethod.Text)>0 AndAlso lexv.G_schema(schIdx)(7).ContainsKey(attrList(parentOff))=FALSE Then
                                        lexv.G_schema(schIdx)(7).Add(attrList(parentOff),0)
                                    End If
                                    If attrs.ContainsKey(attrList(parentOff))=FALSE Then attrs.Add(attrList(parentOff),New Object(){syntax,singleValue,notModifiable})
                                Next
                        End Select
                    End If
                End If
            Next

            ' establish parents of subs
            For Each tkey As String In parentAttrs.Keys
                baseFound=FALSE
                sup=CStr(parentAttrs(tkey))
                ' Walks the SUP chain until it reaches a name that has an entry. With a→b, b→c and
                ' c in attrs, a gets c's entry; if the chain ends at an unknown name, the
                ' attribute is left out.
                Do Until baseFound=TRUE
                    If attrs.ContainsKey(sup)=TRUE Then
                        baseFound=TRUE
                    Else
                        If parentAttrs.ContainsKey(sup)=FALSE Then
                            Exit Do
                        Else
                            sup=CStr(parentAttrs(sup))
                        End If
                    End If
                Loop
                If baseFound=TRUE Then
                    ' The child stores the same array object as its ancestor, not a copy.
                    attrs.Add(tkey,attrs(sup))
                End If
            Next
            ' log it then protect
            lexv.G_schema(schIdx)(6)=attrs.Clone
            lexv.G_schema(schIdx)(8)=objectClassesVals.Clone
            lexv.G_schema(schIdx)(9)=attrVals.Clone
            lexv.G_schema(schIdx)(11)=schBaseDN
            lexv.G_schema(schIdx)(13)=TRUE
            ' Exiting here keeps a successful load from falling into the error handler below.
            Exit Sub
        End If
' Reached by GoTo from either Catch, or by falling through when the returned entry fails the
' checks above.
schema_error:
        parentLex.lbl_status1.Text=""
        parentLex.lbl_status1.Visible=FALSE
        parentLex.Cursor=Cursors.Default
        ' Clearing the status, restoring the cursor and repainting happen before the modal dialog
        ' blocks the form.
        parentLex.Update()
        msg=New dlg_msgbox("Schema Error",message,detail,MsgBoxStyle.Critical,MsgBoxStyle.OkOnly,False,True,parentLex,425,205,48)
        msg.ShowDialog()
    End Sub


End Module
