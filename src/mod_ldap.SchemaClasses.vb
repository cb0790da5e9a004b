' Turns raw LDAP objectClass schema definitions into a lookup table, then uses that table to work
' out which classes an entry belongs to. build_class_struct parses each definition string into an
' entry array keyed by every NAME alias, and get_sup_classes then fills each entry's superclass
' list transitively. get_classes_fromObj reads an entry's objectClass values from the server, or
' falls back to a given class, and widens them with those superclass lists and, through
' get_aux_classes, with the classes held in entry slot 5. build_specific_arrays and the two small
' helpers fill per-schema name sets and pick values from a numeric directory type. Option Compare
' Text makes the string = and <> tests below case-insensitive.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Module mod_ldap

    Public Sub build_specific_arrays(parentLex As lex, containersArray() As String, phantomMustArray() As String, pseudoContaniersArray() As String)

        ' Each set is cleared and then refilled with the given names as keys and a dummy 0 value;
        ' if Add throws, such as on a repeated name, the empty Catch skips that item and the first
        ' occurrence stays.
        parentLex.containerClasses.Clear()
        For i As Integer = 0 To UBound(containersArray)
            Try
                parentLex.containerClasses.Add(containersArray(i), 0)
            Catch
            End Try
        Next
        ' Slot 10 of the schema entry for this lex is refilled the same way from the phantom-must
        ' names.
        G_schema(parentLex.schIdx)(10).Clear()
        For i As Integer = 0 To UBound(phantomMustArray)
            Try
                G_schema(parentLex.schIdx)(10).Add(phantomMustArray(i), 0)
            Catch
            End Try
        Next

        parentLex.pseudoContainers.Clear()
        For i As Integer = 0 To UBound(pseudoContaniersArray)
            Try
                parentLex.pseudoContainers.Add(pseudoContaniersArray(i), 0)
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Each definition becomes an Object array: 0 all MUST and MAY attribute names without repeats,
    ''' 1 a hashtable of only the MUST names, 2 the kind keyword, 3 the raw SUP text, 4 the
    ''' superclass list filled after parsing, 5 an empty array, 6 the description. Definitions
    ''' without " NAME " are skipped.
    ''' </summary>
    Public Function build_class_struct(ldapClasses() As Object) As Hashtable
        Dim res As New Hashtable(mod_helper.ciComparer)
        For i As Integer = 0 To UBound(ldapClasses)
            Dim thisClass As String = ldapClasses(i)

            ' InStr returns 0 when the token is absent, so cd is exactly 6 then; cd > 6 means "
            ' NAME " was found and cd points just past it.
            Dim cd As Integer = InStr(thisClass, " NAME ", CompareMethod.Text) + 6
            If cd > 6 Then
                Dim oArr() As String
                Dim names_raw As String
                If Mid(thisClass, cd, 1) = "(" Then
                    ' For NAME ( 'a' 'b' ) the closing parenthesis is 11 characters in; starting
                    ' two past "(" and taking 11 - 4 = 7 characters gives 'a' 'b', which after
                    ' dropping quotes splits into a and b.
                    names_raw = Mid(thisClass, cd + 2, InStr(Mid(thisClass, cd), ")", CompareMethod.Text) - 4)
                    oArr = Split(Replace(names_raw, "'", ""), " ")
                Else
                    ' For NAME 'person' DESC, the space after the closing quote is 9 characters
                    ' in, so 9 - 3 = 6 characters taken from after the opening quote give person.
                    oArr = New String() {Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd), " ", CompareMethod.Text) - 3)}
                End If

                Dim login_type() As String = New String() {}
                Dim login_c As New Hashtable(mod_helper.ciComparer)
                Dim str_group As String = ""
                Dim [of] As String = ""
                Dim desc As String = ""

                ' MUST names go both into the combined attribute list and into login_c, which
                ' keeps only the required ones.
                cd = InStr(thisClass, " MUST ", CompareMethod.Text) + 6
                If cd > 6 Then
                    Dim olClas() As String
                    If Mid(thisClass, cd, 1) = "(" Then
                        ' For MUST ( cn $ sn ) the text between the parentheses is " cn $ sn ";
                        ' removing spaces and splitting on $ gives cn and sn. A single unbracketed
                        ' name runs up to the next space.
                        Dim olStr As String = Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd), ")", CompareMethod.Text) - 2)
                        olClas = Split(Replace(olStr, " ", ""), "$")
                    Else
                        olClas = New String() {Mid(thisClass, cd, InStr(Mid(thisClass, cd), " ", CompareMethod.Text) - 1)}
                    End If
                    For i3 As Integer = 0 To UBound(olClas)
                        If Array.IndexOf(login_type, olClas(i3)) < 0 Then
                            ReDim Preserve login_type(UBound(login_type) + 1)
                            login_type(UBound(login_type)) = olClas(i3)
                        End If
                        If Not login_c.ContainsKey(olClas(i3)) Then
                            login_c.Add(olClas(i3), 0)
                        End If
                    Next
                End If

                ' MAY names only extend the combined list, so login_c stays limited to required
                ' attributes.
                cd = InStr(thisClass, " MAY ", CompareMethod.Text) + 5
                If cd > 5 Then
                    Dim olClas() As String
                    If Mid(thisClass, cd, 1) = "(" Then
                        Dim olStr As String = Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd), ")", CompareMethod.Text) - 2)
                        olClas = Split(Replace(olStr, " ", ""), "$")
                    Else
                        olClas = New String() {Mid(thisClass, cd, InStr(Mid(thisClass, cd), " ", CompareMethod.Text) - 1)}
                    End If

                    For i3 As Integer = 0 To UBound(olClas)
                        If Array.IndexOf(login_type, olClas(i3)) < 0 Then
                            ReDim Preserve login_type(UBound(login_type) + 1)
                            login_type(UBound(login_type)) = olClas(i3)
                        End If
                    Next
                End If

                ' -- just one class per definition should be OK...
                cd = InStr(thisClass, " DESC ", CompareMethod.Text) + 6
                If cd > 6 Then
                    ' A quoted description runs to the next quote and may contain spaces; an
                    ' unquoted one ends at the next space.
                    If Mid(thisClass, cd, 1) = "'" Then
                        desc = Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd + 1), "'", CompareMethod.Text) - 1)
                    Else
                        desc = Mid(thisClass, cd, InStr(Mid(thisClass, cd), " ", CompareMethod.Text) - 1)
                    End If
                Else
                    desc = ""
                End If

                ' The first three branches accept a kind keyword only when that word is neither an
                ' attribute name of the class nor part of its description, where a stray match
                ' could come from; the last three fall back to a plain match. Order also sets
                ' priority: ABSTRACT, then STRUCTURAL, then AUXILIARY.
                If InStr(thisClass, " ABSTRACT ", CompareMethod.Text) > 0 AndAlso Array.IndexOf(login_type, "ABSTRACT") < 0 AndAlso InStr(desc, "ABSTRACT", CompareMethod.Text) = 0 Then
                    str_group = "ABSTRACT"
                ElseIf InStr(thisClass, " STRUCTURAL ", CompareMethod.Text) > 0 AndAlso Array.IndexOf(login_type, "STRUCTURAL") < 0 AndAlso InStr(desc, "STRUCTURAL", CompareMethod.Text) = 0 Then
                    str_group = "STRUCTURAL"
                ElseIf InStr(thisClass, " AUXILIARY ", CompareMethod.Text) > 0 AndAlso Array.IndexOf(login_type, "AUXILIARY") < 0 AndAlso InStr(desc, "AUXILIARY", CompareMethod.Text) = 0 Then
                    str_group = "AUXILIARY"
                ElseIf InStr(thisClass, " ABSTRACT ", CompareMethod.Text) > 0 Then
                    str_group = "ABSTRACT"
                ElseIf InStr(thisClass, " STRUCTURAL ", CompareMethod.Text) > 0 Then
                    str_group = "STRUCTURAL"
                ElseIf InStr(thisClass, " AUXILIARY ", CompareMethod.Text) > 0 Then
                    str_group = "AUXILIARY"
                Else
                    str_group = ""
                End If

                cd = InStr(thisClass, " SUP ", CompareMethod.Text) + 5
                If cd > 5 Then
                    If Mid(thisClass, cd, 1) = "(" Then
                        ' For SUP ( top $ person ) this keeps " top person " as one
                        ' space-separated string; get_sup_classes trims and splits it later.
                        [of] = Replace(Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd + 1), ")", CompareMethod.Text) - 1), " $ ", " ")
                    ElseIf Mid(thisClass, cd, 1) = "'" Then
                        [of] = Mid(thisClass, cd + 1, InStr(Mid(thisClass, cd + 1), "'", CompareMethod.Text) - 1)
                    Else
                        [of] = Mid(thisClass, cd, InStr(Mid(thisClass, cd), " ", CompareMethod.Text) - 1)
                    End If
                Else
                    [of] = ""
                End If

                For j As Integer = 0 To UBound(oArr)
                    ' Every NAME alias gets its own entry built from the same parsed values; when
                    ' a name is already present, the earlier definition is kept.
                    If Not res.ContainsKey(oArr(j)) Then
                        res.Add(oArr(j), New Object() {login_type, login_c, str_group, [of], New String() {}, New String() {}, desc})
                    End If
                Next
            End If
        Next
        ' Superclass lists are resolved only after all definitions are in, because a class may
        ' name a superclass that appears later in the input.
        For Each key As String In res.Keys
            get_sup_classes(key, res(key)(4), res)
        Next

        Return res
    End Function


    ''' <summary>
    ''' Appends the direct superclasses of className to sups, skipping blanks from extra spaces and
    ''' names already present, then recurses on each, so sups ends up holding the whole chain
    ''' depth-first. Example: SUP organizationalPerson, whose SUP is person, whose SUP is top, gives
    ''' organizationalPerson, person, top. A name missing from classHash ends that branch.
    ''' </summary>
    Private Sub get_sup_classes(className As String, ByRef sups() As String, ByRef classHash As Hashtable)
        If classHash.ContainsKey(className) Then
            Dim these_sups() As String = Split(Trim(classHash(className)(3)), " ")
            For this_index As Integer = 0 To these_sups.Length - 1
                If these_sups(this_index) <> "" Then
                    If Array.IndexOf(sups, these_sups(this_index)) < 0 Then
                        ReDim Preserve sups(UBound(sups) + 1)
                        sups(UBound(sups)) = these_sups(this_index)
                    End If
                End If
            Next
            For this_index As Integer = 0 To these_sups.Length - 1
                get_sup_classes(these_sups(this_index), sups, classHash)
            Next
        End If
    End Sub

    Public Function linked_attribute_handling_default(dirType As Object) As Boolean
        Dim int_adt As Integer

        If TypeOf dirType Is Integer Then
            int_adt = dirType
        Else
            Try
                int_adt = CInt(dirType)
            Catch ex As Exception
                int_adt = 0
            End Try
        End If

        ' Returns True for 2, 3 and 4 and False for 0, 1, 5 and 7; any other value reaches the end
        ' with no Return and so yields False, the Boolean default.
        Select Case dirType
            Case 1
                Return False
            Case 2
                Return True
            Case 3, 4
                Return True
            Case 5, 7, 0
                Return False
        End Select
    End Function

    Public Function get_objectClass(dirType As Integer, ldapValues As Hashtable) As String
        Try
            ' With type 2 the last value of structuralObjectClass, or else of objectClass, is
            ' taken.
            If dirType = 2 Then
                If ldapValues.ContainsKey("structuralObjectClass") Then
                    Return ldapValues("structuralObjectClass")(UBound(ldapValues("structuralObjectClass")))
                Else
                    Return ldapValues("objectClass")(UBound(ldapValues("objectClass")))
                End If
            Else
                ' Otherwise the first value is taken unless it is top, in which case the last
                ' value is used instead.
                If ldapValues.ContainsKey("structuralObjectclass") Then
                    If ldapValues("structuralObjectclass")(0).Trim().Tolower() = "top" Then
                        Return ldapValues("structuralObjectclass")(UBound(ldapValues("structuralObjectclass")))
                    Else
                        Return ldapValues("structuralObjectclass")(0)
                    End If
                Else
                    If ldapValues("objectClass")(0).Trim().Tolower() = "top" Then
                        Return ldapValues("objectClass")(UBound(ldapValues("objectClass")))
                    Else
                        Return ldapValues("objectClass")(0)
                    End If
                End If
            End If
        Catch
            ' Any failure, such as a missing objectClass key or an empty value array, returns
            ' "???" instead of throwing.
            Return "???"
        End Try
    End Function

    ''' <summary>
    ''' Fills result with the classes of objDN, then widens it using the schema's class table at
    ''' slot 5, whose entries are read with the layout build_class_struct produces.
    ''' </summary>
    Public Sub get_classes_fromObj(objDN As String, objClass As String, schIdx As Integer, ldapCon As LdapConnection, showWarning As Boolean, parentForm As Form, ByRef result() As String)

        Dim c_str As Hashtable = G_schema(schIdx)(5)
        Dim adt As Object = G_schema(schIdx)(1)(0)


        ' For directory types 2 and 4 no query is made and objClass alone is the starting set; for
        ' other types the objectClass attribute is read from the entry itself.
        If adt <> 2 AndAlso adt <> 4 Then
            Dim cls_res As SearchResponse = Nothing
            Dim existing_classes As New Hashtable(mod_helper.ciComparer)
            Dim aL() As Object = New Object() {}

            Try
                ' A base-scope search with filter (objectClass=*) returns only this entry, and
                ' only its objectClass attribute is requested.
                Dim sr_req As New SearchRequest(objDN, "(objectClass=*)", SearchScope.Base, New String() {"objectClass"})
                cls_res = CType(ldapCon.SendRequest(sr_req), SearchResponse)
                For Each cls_part As DirectoryAttribute In cls_res.Entries(0).Attributes.Values
                    get_attribute_values(cls_part, aL, True)
                Next

                result = New String() {}
                ' UBound of an empty aL is -1, and New String(-1) {} is an empty array, so no
                ' values gives an empty result.
                result = New String(UBound(aL)) {}
                For i As Integer = 0 To UBound(aL)
                    result(i) = aL(i)
                Next
            Catch ex As Exception
                If showWarning Then
                    Dim msgDLG As New dlg_msgbox("Schema Error", " Could not read object classes.", "[" & Err.Number & "] " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentForm, 325, 160, 45)
                    msgDLG.ShowDialog()
                End If

                ' On any failure, after the optional dialog, the passed objClass is used so the
                ' expansion below still has a starting point.
                result = New String() {objClass}
            End Try
        Else
            result = New String() {objClass}
        End If

        ' The For bound is evaluated once, so only classes present before expansion are visited;
        ' appended superclasses are not expanded again, which relies on slot 4 already holding the
        ' full chain. Classes missing from the table are kept but not expanded.
        For i As Integer = 0 To UBound(result)
            If c_str.ContainsKey(result(i)) Then
                For j As Integer = 0 To UBound(c_str(result(i))(4))
                    If Array.IndexOf(result, c_str(result(i))(4)(j)) < 0 Then
                        ReDim Preserve result(UBound(result) + 1)
                        result(UBound(result)) = c_str(result(i))(4)(j)
                    End If
                Next
                get_aux_classes(result(i), c_str, result)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks slot 5 of className recursively, appending each class not yet in result. Every class
    ''' reached this way is looked up directly, so it must also be a key in classHash.
    ''' </summary>
    Public Sub get_aux_classes(className As String, classHash As Hashtable, ByRef result() As String)
        For aux_index As Integer = 0 To UBound(classHash(className)(5))
            If Array.IndexOf(result, classHash(className)(5)(aux_index)) < 0 Then
                ReDim Preserve result(UBound(result) + 1)
                result(UBound(result)) = classHash(className)(5)(aux_index)
            End If
            get_aux_classes(classHash(className)(5)(aux_index), classHash, result)
        Next
    End Sub

End Module
