' Rebuilds the attribute list view of the dialog once the object class selection has settled, then
' proposes a default RDN prefix. One timer tick gathers attribute names, from the selected items'
' attributes in multi-edit mode or from the entry's object classes plus its existing values in
' single mode. It looks up each name's syntax and flags in the schema and turns it into one or
' more ListViewItems. Items go into two sorted lists, with class-required attributes ahead of the
' others, and are then written to the list view with header rows for expanded multi-valued
' attributes. With Option Compare Text, every "=", "<>" and InStr string comparison here ignores
' case, including the focus and group-name checks further down.
Option Compare Text

Partial Public Class dlg_attributes
Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer tick handler that does all the work. It reads and overwrites the form's fields
    ''' attributes, mustAttributes, attSortAsc and attSortColumn, and it replaces every row in att.
    ''' </summary>
    Public Sub timer_objectclass_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timer_objectclass.Tick
        'wartet darauf, dass cmb_objectclass keinen anderen Wert mehr bekommen macht, damit nicht permanent
        'das lesen der Attribute angestossen wird falls der Anwender "durchcycled" durch die Objektklassen

        ' timer aus
        timer_objectclass.Stop()
        timer_objectclass.Enabled = False 'required for properly restart from scrolling when calling GUI_flow(changed...)

        ' mustAttributes is rebuilt from scratch on every tick and filled only where an attribute
        ' counts as required: in a selected class, not operational and not in schema table 10.
        mustAttributes = New Hashtable(ciComparer)

        Dim v() As String = Nothing             'names of the attributes to list
        Dim objClasses() As String = Nothing    'object classes of the entry
        Dim auxClass As String = Nothing	'loop auxcobject classes

        ' Takes the schema index once, so every G_schema lookup in this run uses the same schema
        ' set.
        Dim debug_pointer As Integer = parentLex.schIdx

        Dim attributeList As New ArrayList      'contains wrapped ListViewItems for normal attributes
        Dim changedList As New ArrayList        'contains wrapped ListViewItems for "new" items

        Dim hash_binAttrSchema As Hashtable = Nothing               'attributes that are not listed
        Dim hash_attinClasses As Hashtable = Nothing                'to collect attributes from class
        Dim tmp_hashAttributes As Hashtable = New Hashtable(ciComparer)
        Dim hashAttErase As Hashtable = New Hashtable(ciComparer)			'All types: set to erase
        Dim hashAttDel As Hashtable = New Hashtable(ciComparer)				'single value MULTI: set to erase but with specific value
        Dim hashAttEmpty As Hashtable = New Hashtable(ciComparer) 			'SINGLE: add empty value
        Dim fromClass As String = Nothing
        Dim schema_class As String = ""                                     'attribute used in rdn
        Dim item As ListViewItem
        Dim attCount As Integer
        Dim putIdx As Integer
        Dim pos_e As Integer
        Dim caretAtEnd As Boolean
        Dim attSyntax As String
        Dim claID As Integer
        Dim isSingleValue, isOperational, boolExist, corr_currAtt As Boolean
        Dim GenTime As DateTime
        Dim tmpValue As String = Nothing

        ' In multi-edit mode no class schema is consulted. hash_attinClasses stays empty, so
        ' corr_currAtt is false for every name, attributeList stays empty and every row lands in
        ' changedList.
        If multiEdit Then

            'get list of attributes
            Dim set_value As New Hashtable(ciComparer)
            Dim attName As String

            v = New String() {}	' clear out vars

            'collect all changed attributes
            For Each item In att.Items

                If (item.Tag And 2048) <> 0 AndAlso Not hashAttErase.ContainsKey(item.Text) Then hashAttErase.Add(item.Text, 0)
                If (item.Tag And 32768) <> 0 AndAlso Not hashAttDel.ContainsKey(item.Text) Then
                    ' Keeps both the shown value text and its raw Tag, so the rebuilt row for a
                    ' single-value delete can restore them exactly.
                    hashAttDel.Add(item.Text, New Object() {item.SubItems(1).Text, item.SubItems(1).Tag})
                End If
                If (item.Tag And 4096) <> 0 AndAlso Not hashAttEmpty.ContainsKey(item.Text) Then hashAttEmpty.Add(item.Text, 0)
            Next

            For Each attName In multiAttributes.Keys			' start with list of attributes from selected items
                ' v starts as an empty array with UBound -1, so the first ReDim Preserve makes
                ' room for index 0. Each pass grows the array by exactly one slot.
                ReDim Preserve v(UBound(v) + 1)
                v(UBound(v)) = attName
            Next

            For Each attName In attributes.Keys				' add missing attributes (e.g. objectclass)
                If Not multiAttributes.ContainsKey(attName) Then
                    ReDim Preserve v(UBound(v) + 1)
                    v(UBound(v)) = attName
                End If
            Next

            For Each attName In hashAttErase.Keys				' same for possibly newly added erase attributes
                If Not multiAttributes.ContainsKey(attName) Then
                    ReDim Preserve v(UBound(v) + 1)
                    v(UBound(v)) = attName
                End If
            Next

            For Each attName In hashAttDel.Keys				' same for possibly newly added delete attributes
                If Not multiAttributes.ContainsKey(attName) Then
                    ReDim Preserve v(UBound(v) + 1)
                    v(UBound(v)) = attName
                End If
            Next

            ' Both tables are empty here, so no attribute is hidden as binary-schema and none is
            ' marked as belonging to a class.
            hash_attinClasses = New Hashtable(ciComparer)
            hash_binAttrSchema = New Hashtable(ciComparer)

        Else	'single


            If attributes.ContainsKey("objectClass") Then
                ' Cloned so that appending auxiliary classes below does not change the array
                ' stored in attributes.
                objClasses = CType(attributes("objectClass").Clone, String())	' clone array
                'add aux objectclasses
                If dirType = 2 Then
                    For Each auxClass In auxArray.Keys
                        ReDim Preserve objClasses(UBound(objClasses) + 1)
                        objClasses(UBound(objClasses)) = auxClass
                    Next
                End If
                ' From here on v, hash_attinClasses and hash_binAttrSchema are used as left by
                ' this call. The UBound(v) loop below needs v to be an array afterwards.
                get_attributes_fromClass(objClasses, parentLex.schIdx, True, parentLex.ldapConInfo, v, hash_attinClasses, hash_binAttrSchema, fromClass)

                Dim objclass_added As Boolean = False
                ' When addObjectClass is set, objectClass is guaranteed a row and counts as a
                ' class attribute, even if no class lists it.
                If addObjectClass Then
                    For attCount = 0 To UBound(v)
                        If LCase(v(attCount)) = "objectclass" Then objclass_added = True : Exit For
                    Next

                    If Not objclass_added Then
                        ReDim Preserve v(UBound(v) + 1)
                        v(UBound(v)) = "objectClass"
                        If Not hash_attinClasses.ContainsKey("objectClass") Then
                            hash_attinClasses.Add("objectClass", 0)
                        End If
                    End If
                End If

            Else

                ' Entry without objectClass: there is no class to ask, so only the attributes it
                ' already holds are listed, through the loop below.
                v = New String() {}	' new array with just partners (e.g. ogr)
                hash_attinClasses = New Hashtable(ciComparer)
                hash_binAttrSchema = New Hashtable(ciComparer)
            End If

            Dim currAttName As String
            ' Adds every attribute the entry already holds that the classes did not list.
            ' Array.IndexOf matches by exact case, unlike the "=" comparisons in this file.
            For Each currAttName In attributes.Keys
                If Array.IndexOf(v, currAttName) = -1 Then
                    ReDim Preserve v(UBound(v) + 1)
                    v(UBound(v)) = currAttName
                End If
            Next

        End If


        Dim currAtt As String
        For attCount = 0 To v.Length - 1

            currAtt = v(attCount)

            ' Names listed in hash_binAttrSchema get no row at all, but they are still copied into
            ' tmp_hashAttributes further down.
            If Not hash_binAttrSchema.ContainsKey(currAtt) Then

                ' Schema entry table 6 holds, per attribute, an array of syntax, single-value flag
                ' and operational flag. Table 7 is only tested for membership.
                If parentLex.gotSchema AndAlso G_schema(debug_pointer)(6).ContainsKey(currAtt) Then
                    attSyntax = CStr(G_schema(debug_pointer)(6)(currAtt)(0))	'get schema syntax of the attribute
                    claID = lex_type(dirType, currAtt, attSyntax)	' get attribute type
                    isSingleValue = CBool(G_schema(debug_pointer)(6)(currAtt)(1)) 'att has single value flag
                    corr_currAtt = hash_attinClasses.ContainsKey(currAtt)
                    isOperational = CBool(G_schema(debug_pointer)(6)(currAtt)(2))
                    boolExist = CBool(G_schema(debug_pointer)(7).Contains(currAtt))
                Else
                    attSyntax = "???"
                    claID = lex_type(dirType, currAtt, "???")
                    ' With no schema type known, the type comes from the data: 6 if containsBinary
                    ' reports binary content, otherwise 4.
                    If claID = 0 Then
                        claID = IIf(containsBinary(attributes(currAtt)), 6, 4)
                    End If
                    isSingleValue = False
                    corr_currAtt = False
                    isOperational = False
                    boolExist = False
                End If


                ' Three row shapes follow. A name without values gets one empty row. A
                ' multi-valued attribute that stays collapsed gets one summary row. Otherwise each
                ' value gets its own row.
                If Not attributes.ContainsKey(currAtt) Then

                    item = New ListViewItem(currAtt)        'add attribute name
                    item.SubItems.Add("")                   'assume empty value

                    If attUseSchema Then
                        item.SubItems.Add(syntax_Name(attSyntax))	' syntax name
                    End If
                    item.SubItems.Add("") '#

                    If attUseSchema Then
                        item.SubItems.Add(IIf(isSingleValue, "x", ""))	'single value
                        item.SubItems.Add(IIf(multiEdit, "?", IIf(corr_currAtt, "x", "")))	'in class that has been selected
                        item.SubItems.Add(IIf(isOperational, "x", ""))	' operational
                        item.SubItems.Add(IIf(boolExist, "x", ""))
                    End If

                    item.ImageIndex = attributeIcon(claID)	' class related viewer icon
                    item.IndentCount = 0
                    ' 1152 is 1024 Or 128. The 1024 bit (&H400) is the one the outFilled checks
                    ' further down test.
                    item.Tag = 1152

                    'weitere informationen im tag-item bereitstellen
                    item.SubItems(CLM_SIZE).Tag = New Object() {claID, attSyntax}

                    'bestimmen, ob es sich um ein neu zu befüllendes attribut handelt
                    If corr_currAtt AndAlso Not isOperational AndAlso Not G_schema(debug_pointer)(10).Contains(currAtt) Then
                        item.ForeColor = G_ColorNewObj
                        item.Font = C_font_system_bold			' show new elements in bold
                        If Not mustAttributes.ContainsKey(currAtt) Then mustAttributes.Add(currAtt, 0)
                        attributeList.Add(New AttSortWrapper(item))	' add to listview

                        ' Picks the RDN attribute for the default RDN. Among names found in
                        ' C_specialRDNLabels, the one with the smallest value wins, e.g. values 2
                        ' and 1 leave the name with 1.
                        If C_specialRDNLabels.ContainsKey(currAtt.ToLower) Then
                            If schema_class.Length = 0 Then
                                schema_class = currAtt
                            ElseIf C_specialRDNLabels(currAtt.ToLower) < C_specialRDNLabels(schema_class) Then
                                schema_class = currAtt
                            End If
                        End If

                    ElseIf hashAttErase.ContainsKey(currAtt) Then

                        ' Each marking branch overwrites Tag 1152 with its single marker bit, the
                        ' same bits the collecting loop above reads back on the next rebuild.
                        item.Tag = 2048				'mark that field will be erased or set back
                        item.SubItems(1).Text = "*** WILL BE ERASED ***" ' mark in list
                        item.SubItems(CLM_SIZE).Text = 0			' length = 0
                        item.Font = C_font_system_bold
                        item.ForeColor = G_changedColor
                        changedList.Add(New AttSortWrapper(item))

                    ElseIf hashAttDel.ContainsKey(currAtt) Then

                        item.Tag = 32768			' multi-valued: delete single value
                        item.SubItems(1).Text = hashAttDel(currAtt)(0)	' mark in list
                        item.SubItems(1).Tag = hashAttDel(currAtt)(1)	' mark in list
                        item.SubItems(CLM_SIZE).Text = 0			' length = 0
                        item.Font = C_font_system_bold
                        item.ForeColor = G_changedColor
                        changedList.Add(New AttSortWrapper(item))

                    ElseIf hashAttEmpty.ContainsKey(currAtt) Then

                        item.Tag = 4096 			' add empty string to ldapmachine (delete)
                        item.SubItems(1).Text = "*** SET EMPTY VALUE ***" ' mark in list
                        item.SubItems(CLM_SIZE).Text = 0			' length = 0
                        item.Font = C_font_system_bold
                        item.ForeColor = G_changedColor
                        changedList.Add(New AttSortWrapper(item))

                    ElseIf Not outFilled Then
                        changedList.Add(New AttSortWrapper(item))	' add to changedList for later use
                    End If

                ElseIf UBound(attributes(currAtt)) > 0 AndAlso Not outMulti AndAlso Not parentLex.attExpandedLines.ContainsKey(currAtt) Then

                    ' calc single length of multivalued attribute
                    Dim intI As Integer
                    'bildet die summe der länge für array
                    putIdx = 0
                    ' putIdx is reused as an accumulator for the total Length of all values,
                    ' characters for strings and bytes for byte arrays. The result goes in the
                    ' size column.
                    For intI = 0 To UBound(attributes(currAtt))
                        putIdx += attributes(currAtt)(intI).Length
                    Next

                    item = New ListViewItem(currAtt)
                    ' Value count padded to three digits: 5 values give "(005)", 12 give "(012)",
                    ' exactly 100 give "(100)". Only past 100 values is the number used unpadded,
                    ' e.g. "(150)".
                    item.SubItems.Add("_______ [ARRAY] _______ (" & IIf(UBound(attributes(currAtt)) > 99, UBound(attributes(currAtt)) + 1, Strings.Right("00" & CStr(UBound(attributes(currAtt)) + 1), 3)) & ")")

                    If attUseSchema Then
                        item.SubItems.Add(syntax_Name(attSyntax))	' syntax name
                    End If

                    item.SubItems.Add(CStr(putIdx)) '#

                    If attUseSchema Then
                        item.SubItems.Add(IIf(isSingleValue, "x", ""))	'single value
                        item.SubItems.Add(IIf(multiEdit, "?", IIf(corr_currAtt, "x", "")))	'in class that has been selected
                        item.SubItems.Add(IIf(isOperational, "x", ""))	' operational
                        item.SubItems.Add(IIf(boolExist, "x", ""))
                    End If

                    item.Font = C_font_system_bold
                    item.ImageIndex = attributeIcon(claID)	' type-related viewer icon
                    item.IndentCount = 0
                    ' &H18 is 16 Or 8. Binary type 6 adds bit 2, giving &H1A (26).
                    item.Tag = &H18 Or IIf(claID = 6, &H2, 0)
                    item.SubItems(CLM_SIZE).Tag = New Object() {claID, attSyntax}
                    ' Stores the whole value array in the Tag of the summary row, because the row
                    ' shows no single value.
                    item.SubItems(1).Tag = attributes(currAtt)	 	'mehrere werte => tag Objekt [] werte in listview-kopfzeile speichern

                    'unterscheidung workflow
                    If corr_currAtt AndAlso Not isOperational AndAlso Not G_schema(debug_pointer)(10).Contains(currAtt) Then
                        item.ForeColor = G_ColorNewObj
                        item.Font = C_font_system_bold	' indicate by bold font
                        If Not mustAttributes.ContainsKey(currAtt) Then mustAttributes.Add(currAtt, 0)
                        attributeList.Add(New AttSortWrapper(item))
                        If C_specialRDNLabels.ContainsKey(currAtt.ToLower) Then
                            If schema_class.Length = 0 Then
                                schema_class = currAtt
                            ElseIf C_specialRDNLabels(currAtt.ToLower) < C_specialRDNLabels(schema_class) Then
                                schema_class = currAtt
                            End If
                        End If
                    ElseIf Not outFilled Or (item.Tag And &H400) = 0 Then
                        changedList.Add(New AttSortWrapper(item))
                    End If

                Else
                    'einzeln auflisten
                    Dim intI As Integer

                    'multivalued attributes - expansion of array
                    For intI = 0 To UBound(attributes(currAtt))

                        item = New ListViewItem(currAtt)                'attributname
                        item.SubItems.Add("")                           'attributwert

                        If attUseSchema Then
                            item.SubItems.Add(syntax_Name(attSyntax))	' syntax name
                        End If

                        item.SubItems.Add("") '#

                        If attUseSchema Then
                            item.SubItems.Add(IIf(isSingleValue, "x", ""))	'single value
                            item.SubItems.Add(IIf(multiEdit, "?", IIf(corr_currAtt, "x", "")))	'in class that has been selected
                            item.SubItems.Add(IIf(isOperational, "x", ""))	' operational
                            item.SubItems.Add(IIf(boolExist, "x", ""))
                        End If

                        item.ImageIndex = attributeIcon(claID)	' type-related viewer icon
                        item.IndentCount = 0
                        ' Bit 8 marks each row that belongs to a multi-valued attribute. The
                        ' commit loops use it to put a bold header row above the group and to
                        ' indent the rows.
                        item.Tag = IIf(UBound(attributes(currAtt)) > 0, 8, 0)

                        'weitere informationen im tag-item bereitstellen
                        'muss hier doch zugewiesen werden, da sonst kein drag and drop mgl.
                        item.SubItems(CLM_SIZE).Tag = New Object() {claID, attSyntax}

                        ' Turns the raw value into display text by attribute type. Tag and size
                        ' still use the raw value further down.
                        Select Case claID
                            Case 7	'bei dynamischen attributen den wert gleich zu beginn als datum anzeigen
                                ' Type 7 is shown as a local date if timestring_to_datetime
                                ' succeeds, otherwise as the raw string.
                                If timestring_to_datetime(attributes(currAtt)(intI), GenTime, False, parentLex) Then
                                    tmpValue = CStr(GenTime)
                                Else
                                    ' return original value in string format
                                    tmpValue = attributes(currAtt)(intI)
                                End If
                            Case 5
                                ' DN values are cut to their RDN value only for attribute names
                                ' registered in G_AttShortDNsList while outFriendlyNames is on.
                                ' Otherwise outNovDNs chooses get_novdn or the full DN.
                                If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(item.Text) Then
                                    'if object is registered convert cross reference item to short form
                                    tmpValue = get_rdn_pure(attributes(currAtt)(intI))	    ' CN
                                Else
                                    tmpValue = CStr(IIf(outNovDNs, get_novdn(attributes(currAtt)(intI)), attributes(currAtt)(intI)))	    ' DN
                                End If

                            Case 6, 19, 21, 22	' binary values
                                ' Binary rows get bit 2, plus bit 4 when shown as text rather than
                                ' hex. With Tag 8 and outHex off the result is 8 Or 2 Or 4 = 14.
                                item.Tag = item.Tag Or 2 Or IIf(outHex, 0, 4)
                                tmpValue = CStr(IIf(outHex, octet_to_hexstr_blank_max(CType(attributes(currAtt)(intI), Byte())), octet_to_ascii_max(CType(attributes(currAtt)(intI), Byte()))))

                            Case 8
                                tmpValue = intervalticks_to_datetime_string(attributes(currAtt)(intI))
                            Case 9
                                tmpValue = intervalticks_to_interval_string(CType(attributes(currAtt)(intI), Int64))
                            Case 17 'zusammengesetzter wert diesen umwandeln
                                ' Only a value with exactly three "#" parts is reformatted, with
                                ' its first part turned into a date. "a#b" has UBound 1 and is
                                ' shown unchanged.
                                Dim tmp_array() As String = Split(attributes(currAtt)(intI), "#")
                                If UBound(tmp_array) = 2 AndAlso epoch_to_datetime(CUInt(tmp_array(0)), GenTime) Then
                                    tmpValue = CStr(GenTime) & " #" & tmp_array(1) & "#" & tmp_array(2)
                                Else
                                    tmpValue = attributes(currAtt)(intI)
                                End If
                            Case 18
                                ' With outHex off, sidoctet_to_sidstring writes the text form into
                                ' tmpValue itself. Hex is the fallback when outHex is on or that
                                ' call returns False.
                                If Not outHex AndAlso sidoctet_to_sidstring(CType(attributes(currAtt)(intI), Byte()), tmpValue) Then
                                    ' conversion is part of sidoctet_to_sidstring
                                Else
                                    tmpValue = octet_to_hexstr_blank_max(CType(attributes(currAtt)(intI), Byte()))
                                End If
                            Case 23
                                If Not outHex AndAlso guidoctet_to_guidstring(CType(attributes(currAtt)(intI), Byte()), tmpValue) Then
                                    ' conversion is part of guidoctet_to_guidstring
                                Else
                                    tmpValue = octet_to_hexstr_blank_max(CType(attributes(currAtt)(intI), Byte()))
                                End If

                            Case Else
                                ' Unknown types are checked for binary content over the whole
                                ' value array, so one binary value switches every value of the
                                ' attribute to hex or ASCII display.
                                If containsBinary(attributes(currAtt)) Then
                                    item.Tag = item.Tag Or 2 Or IIf(outHex, 0, 4)
                                    tmpValue = CStr(IIf(outHex, octet_to_hexstr_blank_max(CType(attributes(currAtt)(intI), Byte())), octet_to_ascii_max(CType(attributes(currAtt)(intI), Byte()))))
                                Else
                                    tmpValue = attributes(currAtt)(intI)
                                End If
                        End Select

                        item.SubItems(1).Text = tmpValue
                        item.SubItems(1).Tag = attributes(currAtt)(intI) 	'wert im tag des test-items ablegen
                        ' The size column holds the raw value's length, not the length of the
                        ' converted display text.
                        item.SubItems(CLM_SIZE).Text = attributes(currAtt)(intI).Length 'wert im tag des eigenschaft-items ablegen


                        'unterscheidung workflow
                        If corr_currAtt AndAlso Not isOperational AndAlso Not G_schema(debug_pointer)(10).Contains(currAtt) Then
                            item.ForeColor = G_ColorNewObj
                            item.Font = C_font_system_bold
                            If Not mustAttributes.ContainsKey(currAtt) Then mustAttributes.Add(currAtt, 0)
                            attributeList.Add(New AttSortWrapper(item))
                            If C_specialRDNLabels.ContainsKey(currAtt.ToLower) Then
                                If schema_class.Length = 0 Then
                                    schema_class = currAtt
                                ElseIf C_specialRDNLabels(currAtt.ToLower) < C_specialRDNLabels(schema_class) Then
                                    schema_class = currAtt
                                End If
                            End If
                        ElseIf Not outFilled Or (item.Tag And &H400) = 0 Then
                            changedList.Add(New AttSortWrapper(item))
                        End If
                    Next
                End If
            End If

            ' Rebuilds attributes with ciComparer, including names that got no row. Each name is
            ' copied only once.
            If attributes.ContainsKey(currAtt) AndAlso Not tmp_hashAttributes.ContainsKey(currAtt) Then tmp_hashAttributes.Add(currAtt, attributes(currAtt))

        Next

        ' Hashtable.Clone keeps the comparer, so attributes is now looked up without regard to
        ' case.
        attributes = CType(tmp_hashAttributes.Clone, Hashtable)

        ' Counts list entries, so each separately listed value counts once, and the header rows
        ' added later are not counted.
        lbl_status.Text = (attributeList.Count + changedList.Count) & IIf(multiEdit, " common", "") & " attributes found"

        'list attribute names
        attSortAsc = True
        ' Sorting is reset to name ascending on every rebuild, which keeps rows of the same name
        ' next to each other for the grouping below.
        attSortColumn = 0
        'bei init nach namen sortieren falls nicht durch user eine andere sortierung
        'am leben gehalten wird
        attributeList.Sort(0, attributeList.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))
        changedList.Sort(0, changedList.Count, New AttSortWrapper.SortComparer(attSortAsc, attSortColumn, CLM_SIZE))

        ' Commit to the att list view
        att.BeginUpdate()
        att.Items.Clear()

        Dim strLastName As String = ""


        For attCount = 0 To attributeList.Count - 1

            ' attSortColumn was just set to 0, so grouping depends only on outMulti or the
            ' per-name expansion flag.
            If attSortColumn = 0 AndAlso (outMulti Or parentLex.attExpandedLines.ContainsKey(CType(attributeList(attCount), AttSortWrapper).sortItem.Text)) Then 'is sort by attname Then
                If (CType(attributeList(attCount), AttSortWrapper).sortItem.Tag And 8) <> 0 Then

                    ' One header per run of rows with the same name, e.g. three "mail" value rows
                    ' give one bold "mail" header tagged &H28 (32 Or 8) and three rows indented by
                    ' 1.
                    If strLastName <> CType(attributeList(attCount), AttSortWrapper).sortItem.Text Then
                        item = New ListViewItem
                        item.ImageIndex = CType(attributeList(attCount), AttSortWrapper).sortItem.ImageIndex
                        item.Text = CType(attributeList(attCount), AttSortWrapper).sortItem.Text
                        ' Blank subitems fill the header's columns, four more when the schema
                        ' columns are shown.
                        item.SubItems.AddRange(New String() {"", "", ""})
                        If attUseSchema Then
                            item.SubItems.AddRange(New String() {"", "", "", ""})
                        End If

                        item.Tag = &H28
                        item.Font = C_font_system_bold

                        att.Items.Add(item)
                    End If
                    CType(attributeList(attCount), AttSortWrapper).sortItem.IndentCount = 1
                End If
                strLastName = CType(attributeList(attCount), AttSortWrapper).sortItem.Text

            End If

            att.Items.Add(CType(attributeList(attCount), AttSortWrapper).sortItem)
        Next
        ' Reset so the first group in changedList gets its own header even if attributeList ended
        ' with the same name.
        strLastName = ""
        For attCount = 0 To changedList.Count - 1

            If attSortColumn = 0 AndAlso (outMulti Or parentLex.attExpandedLines.ContainsKey(CType(changedList(attCount), AttSortWrapper).sortItem.Text)) Then 'is sort by attname Then
                If (CType(changedList(attCount), AttSortWrapper).sortItem.Tag And 8) <> 0 Then

                    If strLastName <> CType(changedList(attCount), AttSortWrapper).sortItem.Text Then
                        item = New ListViewItem
                        item.ImageIndex = CType(changedList(attCount), AttSortWrapper).sortItem.ImageIndex
                        item.Text = CType(changedList(attCount), AttSortWrapper).sortItem.Text
                        item.SubItems.AddRange(New String() {"", "", ""})
                        If attUseSchema Then
                            item.SubItems.AddRange(New String() {"", "", "", ""})
                        End If

                        item.Tag = &H28
                        item.Font = C_font_system_bold

                        att.Items.Add(item)
                    End If
                    CType(changedList(attCount), AttSortWrapper).sortItem.IndentCount = 1
                End If
                strLastName = CType(changedList(attCount), AttSortWrapper).sortItem.Text

            End If

            att.Items.Add(CType(changedList(attCount), AttSortWrapper).sortItem)

        Next

        cmb_class.SelectionLength = 0			' no prefilled text selected (3.8.3)

        ' set focus to last selected att or to first

        If att.Items.Count > 0 Then
            ' Restores focus to the first row whose Text equals focusAtt, case ignored. For a
            ' grouped attribute that first row is its header.
            If focusAtt <> "" Then
                For Each item In att.Items
                    If item.Text = focusAtt Then item.Selected = True : item.Focused = True : item.EnsureVisible() : Exit For
                Next
            Else
                att.Items(0).Selected = True
            End If
        End If

        ' Ends the update only after selection, so the list view redraws once.
        att.EndUpdate()


        ' InStr is 1-based and returns 0 when there is no "=". For "cn=Smith" pos_e is 3. For an
        ' empty box pos_e and the length are both 0, so caretAtEnd is True.
        pos_e = InStr(txt_rdn.Text, "=")
        caretAtEnd = (pos_e = txt_rdn.Text.Length)

        ' set default RDN
        Select Case LCase(objClass)
            Case "organizationalunit"
                If pos_e = 0 Then txt_rdn.Text = "ou" & "=" & txt_rdn.Text Else txt_rdn.Text = "ou" & Mid$(txt_rdn.Text, pos_e)
            Case "organization"
                If pos_e = 0 Then txt_rdn.Text = "o" & "=" & txt_rdn.Text Else txt_rdn.Text = "o" & Mid$(txt_rdn.Text, pos_e)
            Case "country"
                If pos_e = 0 Then txt_rdn.Text = "C" & "=" & txt_rdn.Text Else txt_rdn.Text = "C" & Mid$(txt_rdn.Text, pos_e)
            Case Else
                ' Otherwise the prefix is the RDN attribute picked from C_specialRDNLabels, or
                ' "cn" if no listed attribute matched. In multi-edit mode schema_class stays
                ' empty, so "cn" is used.
                If schema_class.Length > 0 Then
                    If pos_e = 0 Then txt_rdn.Text = schema_class & "=" & txt_rdn.Text Else txt_rdn.Text = schema_class & "" & Mid$(txt_rdn.Text, pos_e)
                Else
                    If pos_e = 0 Then txt_rdn.Text = "cn" & "=" & txt_rdn.Text Else txt_rdn.Text = "cn" & Mid$(txt_rdn.Text, pos_e)
                End If
        End Select
        ' If the text ended at "=" before, for example "cn=", the caret goes back to the end so
        ' typing can go on.
        If caretAtEnd Then txt_rdn.Select(txt_rdn.Text.Length, 0)

        ' In single mode the RDN change handler is run by hand with Nothing arguments, so whatever
        ' it works out from txt_rdn follows the new prefix.
        If Not multiEdit Then txt_rdn_TextChanged(Nothing, Nothing)

    End Sub


End Class
