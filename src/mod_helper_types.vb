' Supplies the attribute display layer for LDAP attribute list views. It fills lookup tables that
' map syntax OIDs to a display name and a numeric type code, object classes to image indexes, and
' control OIDs to names. Those codes then drive how raw values are formatted, how multi-value rows
' are expanded or collapsed, the plain-text dump, SID-to-DN resolution and the side-by-side
' alignment of two lists. The lookups return 0 or the raw key until the fill routines have run.
' Each row keeps its state in the ListViewItem Tag bit mask and its raw value in SubItems(1).Tag,
' and the toggles and the comparer read and rewrite both. Option Compare Text makes the = tests
' and the Select Case on strings in this module case-insensitive.
Option Compare Text

Module mod_helper_types

    ''' <summary>
    ''' Image indexes that fill_ClassIcons and classIcon use under a name. iconIdx_Generic (11) is
    ''' returned for a container class that has no entry of its own; the others stand for table
    ''' values that one or more classes share.
    ''' </summary>
    Private Const iconIdx_Generic As Integer = 11
    Private Const iconIdx_ADS As Integer = 24
    Private Const iconIdx_Ex As Integer = 39
    Private Const iconIdx_Edir As Integer = 53
    Private Const iconIdx_E55 As Integer = 106

    ''' <summary>
    ''' Maps an object class name to an image index and is filled by fill_ClassIcons. Keys are
    ''' matched with ciComparer. Hashtable.Add throws on a key already present, so a second fill
    ''' fails on its first entry.
    ''' </summary>
    Public classIcons As New Hashtable(ciComparer)

    ''' <summary>
    ''' Maps a syntax OID to Object() {display name, type code}. Element 1 is the code that lex_type
    ''' and containsDN return; element 0 is the name that syntax_Name shows.
    ''' </summary>
    Public LDAPSyntax As New Hashtable(ciComparer)
    ''' <summary>
    ''' Maps an ADSI type number to Object() {name, code}, read the same way: lex_type_ADSI returns
    ''' element 1 and attrTypeADSI_Name returns element 0.
    ''' </summary>
    Public ADSISyntax As New Hashtable(ciComparer)

    ''' <summary>
    ''' Maps a control OID to a display name and is filled by fill_LDAPExtendedControls. Unlike the
    ''' other tables here it uses the default key comparer.
    ''' </summary>
    Public LDAPExtendedControl As New Hashtable

#Region "Functions"
    Function lex_type(ByVal dirType As Integer, ByVal attrName As String, ByVal syntax As String) As Integer

        ' The lists are looked up with the lowered name. The later = tests would match any case
        ' anyway under Option Compare Text.
        attrName = attrName.ToLower

        'first check for known timestamp attributes --> time
        If G_MSDateTimeAttributesList.ContainsKey(attrName) Then Return 8
        If G_MSIntervalAttributesList.ContainsKey(attrName) Then Return 9
        If G_PasswordTextAttributesList.ContainsKey(attrName) Then Return 20
        If G_BitmapAttributesList.ContainsKey(attrName) Then Return 22
        If G_GUIDAttributesList.ContainsKey(attrName) Then Return 23
        If G_PasswordBinaryAttributesList.ContainsKey(attrName) Then Return 21
        If attrName = "modifiersname" Then Return 5
        If attrName = "creatorsname" Then Return 5
        If attrName = "subschemasubentry" Then Return 5

        Select Case dirType
            Case 4
                If syntax = "2.5.5.7" Then Return 5
        End Select

        If LDAPSyntax.ContainsKey(syntax) Then
            ' Returns element 1 of the table entry, the Integer code, converted to the function's
            ' Integer result.
            Return LDAPSyntax(syntax)(1)
        Else
            ' member and memberof count as DNs only when their syntax is missing from LDAPSyntax,
            ' for example when a caller without schema passes '???'.
            If attrName = "member" Then Return 5
            If attrName = "memberof" Then Return 5
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Picks the editor mode for an attribute. For dirType 2 some attribute names map to the
    ''' special codes 1001 to 1006, and objectClass maps to 2001 only when filterEditor is set;
    ''' every other case returns mode unchanged. The Case labels are mixed case, yet Select Case on
    ''' the lowered name still matches them because of Option Compare Text, so
    ''' msDS-User-Account-Control-Computed and systemFlags are reached. attributeIcon has an image
    ''' for 1001 to 1004 and returns 0 for 1005, 1006 and 2001.
    ''' </summary>
    Function lex_type_editbox(ByVal mode As Integer, ByVal filterEditor As Boolean, ByVal dirType As Integer, ByVal attrName As String) As Integer

        If dirType = 2 Then
            Select Case attrName.ToLower
                ' grouptype parameters
                Case "grouptype" : Return 1001
                ' useraccountcontrol
                Case "useraccountcontrol", "msDS-User-Account-Control-Computed" : Return 1002
                ' dsheuristics
                Case "dsheuristics" : Return 1003
                ' samaccounttype
                Case "samaccounttype" : Return 1004
                ' System Flags
                Case "systemFlags" : Return 1005
                ' Search Flags
                Case "searchFlags" : Return 1006
                ' Filter Editor
                Case "objectClass"
                    ' Without filterEditor, objectClass leaves the Select and falls through to
                    ' Return mode.
                    If filterEditor Then Return 2001
            End Select
        End If

        Return mode

    End Function

    ''' <summary>
    ''' Returns element 1 of the ADSISyntax entry for adsiType as a String. An unknown type gives
    ''' "0", the same code lex_type uses for an unknown syntax.
    ''' </summary>
    Function lex_type_ADSI(ByVal adsiType As Integer) As String

        If ADSISyntax.ContainsKey(adsiType) Then
            Return ADSISyntax(adsiType)(1)
        Else
            Return CStr(0)
        End If

    End Function

    ''' <summary>
    ''' Decides whether a value can be followed to another directory entry and, when it can, returns
    ''' that entry's DN in jumpDestDN (empty for an empty value). With valueItem Nothing the type
    ''' code comes from the schema; otherwise it comes from the type array on the row's size column.
    ''' The code then selects how the DN is cut out of valueStr. Any exception while cutting, such
    ''' as a missing '#' part, gives False.
    ''' </summary>
    Function containsDN(ByVal valueItem As ListViewItem, ByVal attrName As String, ByVal valueStr As String, ByVal gotSchema As Boolean, ByVal schIdx As Integer, ByRef jumpDestDN As String) As Boolean

        Dim lexTypeStr As String, lexType As String
        Dim avi As Integer

        ' Cleared first, so every False exit leaves an empty string rather than a value from an
        ' earlier call.
        jumpDestDN = ""

        If IsNothing(valueItem) Then

            ' Without a row the type can only come from the schema. So no schema, or an attribute
            ' the schema does not hold, means no jump.
            If gotSchema = False Then Return False

            If Not lexv.G_schema(schIdx)(6).ContainsKey(attrName) Then Return False

            lexTypeStr = lexv.G_schema(schIdx)(6)(attrName)(0)
            ' Element 0 of the schema entry is the syntax OID; element 1 of its LDAPSyntax entry
            ' is the type code. A syntax missing from the table gives type 0.
            If LDAPSyntax.ContainsKey(lexTypeStr) Then
                lexType = LDAPSyntax(lexTypeStr)(1)
            Else
                lexType = 0
            End If

        Else

            ' Rows with bit 32 or bit 16 set hold no single value to jump to. These are the header
            ' row an expansion inserts and a collapsed multi-value row whose SubItems(1).Tag is an
            ' array.
            If (valueItem.Tag And 32) <> 0 OrElse _
               (valueItem.Tag And 16) <> 0 Then Return False

            ' The type array sits on the size column. That is index 2 in the short layout (name,
            ' value, size) and index 3 in the long layout with a type column, matching how
            ' toggle_att_multi builds the rows.
            If valueItem.SubItems.Count < 8 Then
                lexType = valueItem.SubItems(2).Tag(0)
            Else
                lexType = valueItem.SubItems(3).Tag(0)
            End If

            ' Only codes 4, 5, 10, 11, 12, 14, 15 and 16 pass this filter. Code 4 passes but
            ' reaches Case Else below, so a plain string value only jumps for modifiersName and
            ' creatorsName.
            If CDbl(lexType) <> 5 AndAlso _
               CDbl(lexType) <> 4 AndAlso _
               CDbl(lexType) <> 11 AndAlso _
               CDbl(lexType) <> 10 AndAlso _
               CDbl(lexType) <> 15 AndAlso _
               CDbl(lexType) <> 14 AndAlso _
               CDbl(lexType) <> 12 AndAlso _
               CDbl(lexType) <> 16 Then Return False

            ' A Nothing valueStr takes the raw value from the row rather than the cell text, so a
            ' friendly-name or get_novdn display does not change the DN found.
            If IsNothing(valueStr) Then valueStr = valueItem.SubItems(1).Tag

            ' The row's own name replaces attrName, so the name check below uses the attribute the
            ' row shows.
            attrName = valueItem.Text

        End If

        ' These two names are taken as a whole DN whatever their type code, before the Select is
        ' reached; under Option Compare Text any case matches.
        If attrName = "modifiersName" Or attrName = "creatorsName" Then

            jumpDestDN = valueStr
            Return True

        End If

        Try

            Select Case lexType
                Case 5
                    jumpDestDN = valueStr
                    Return True

                Case 15, 14
                    ' Codes 15 and 14 keep the part before the first '#': 'CN=a,O=b#1#2' gives
                    ' 'CN=a,O=b'.
                    jumpDestDN = IIf(valueStr = "", "", Split(valueStr, "#")(0))

                    Return True

                Case 12
                    ' Code 12 keeps the second '#' part: 'x#CN=a,O=b#y' gives 'CN=a,O=b'. A value
                    ' with no '#' makes the index fail, and the Catch returns False.
                    jumpDestDN = IIf(valueStr = "", "", Split(valueStr, "#")(1))

                    Return True

                Case 16

                    If valueStr = "" Then
                        jumpDestDN = ""
                        Return True
                    End If

                    ' Code 16 keeps the third '#' part; a value with fewer than three parts throws
                    ' and ends in False. Only the five bracketed names below are refused. Any
                    ' other third part counts as a jump target, and the = tests ignore case.
                    jumpDestDN = Split(valueStr, "#")(2)

                    ' If entry is a special entry contained in [] no jump possible at the moment
                    Return If(jumpDestDN = "[Public]" OrElse _
                              jumpDestDN = "[Root]" OrElse _
                              jumpDestDN = "[Creator]" OrElse _
                              jumpDestDN = "[Self]" OrElse _
                              jumpDestDN = "[Inheritance Mask]", _
                              False, _
                              True)

                Case 11, 10
                    If valueStr = "" Then
                        jumpDestDN = ""
                        Return True
                    End If

                    ' The DN follows the second ':' found when searching from position 3, which
                    ' skips the colon at position 2. For 'B:4:ABCD:CN=x,DC=y' the first search
                    ' finds 4, the second finds 9, and Mid from 10 gives 'CN=x,DC=y'.
                    avi = InStr(3, valueStr, ":")
                    avi = InStr(avi + 1, valueStr, ":")

                    jumpDestDN = Mid(valueStr, avi + 1)
                    Return True

                Case Else
                    Return False

            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns element 1 of the attribute's schema entry, converted to Boolean. An attribute the
    ''' schema does not hold gives False, and so does any exception, such as an schIdx outside
    ''' G_schema.
    ''' </summary>
    Function isSingle(ByVal schIdx As Integer, ByVal attrName As String) As Boolean

        Try

            If lexv.G_schema(schIdx)(6).ContainsKey(attrName) Then
                Return lexv.G_schema(schIdx)(6)(attrName)(1)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Formats one raw value for a list cell according to lexType, using the codes lex_type
    ''' produces. When a converter reports failure, times and timestamps fall back to the raw value
    ''' and SIDs and GUIDs fall back to spaced hex. Codes without a case, strings and integers among
    ''' them, come back as the value itself. parentLex is passed only to timestring_to_datetime.
    ''' </summary>
    Function value_string(ByVal parentLex As lex, ByVal attrName As String, ByVal attrValue As Object, ByVal attrFlag As Integer, ByVal lexType As Integer, ByVal outFriendlyNames As Boolean, ByVal outNovDNs As Boolean, ByVal strMax As Boolean) As String

        value_string = ""

        Select Case lexType
            Case 7
                Dim dtm As DateTime
                If timestring_to_datetime(CType(attrValue, String), dtm, False, parentLex) Then
                    value_string = CStr(dtm)
                Else
                    value_string = attrValue
                End If

            Case 5
                ' The short RDN form applies only to attributes in G_AttShortDNsList. Other
                ' attributes get the full DN or, with outNovDNs, the form get_novdn returns.
                If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(attrName) Then
                    value_string = mod_ldap.get_rdn_pure(CType(attrValue, String))
                Else
                    value_string = IIf(outNovDNs, _
                                       mod_ldap.get_novdn(CType(attrValue, String)), _
                                       attrValue)
                End If

            Case 6, 19, 21, 22
                ' Bit 4 of attrFlag picks the form: clear gives hex, set gives octet_to_ascii.
                ' toggle_att_hex sets and clears the same bit. IIf evaluates both arguments, so
                ' both conversions run for each value.
                value_string = IIf((attrFlag And 4) = 0, _
                                   octet_to_hexstr(CType(attrValue, Byte())), _
                                   octet_to_ascii(CType(attrValue, Byte())))

            Case 8
                ' Code 8 values arrive as tick strings for intervalticks_to_datetime_string. Code
                ' 9 below is converted with CLng first and shown as an interval.
                value_string = intervalticks_to_datetime_string(CType(attrValue, String))

            Case 9
                value_string = intervalticks_to_interval_string(CLng(attrValue))

            Case 17
                Dim strArr() As String
                Dim tmpStr As String = CType(attrValue, String)
                Dim tmpDTM As DateTime

                ' Code 17 values have the form 'epoch#a#b'. When Split gives exactly three parts
                ' and epoch_to_datetime accepts the first part as a UInteger, the epoch becomes a
                ' date: '1200000000#5#7' shows as that date followed by ' #5#7'. Any other part
                ' count keeps the raw text.
                strArr = Split(tmpStr, "#")
                If (UBound(strArr) = 2) AndAlso epoch_to_datetime(CUInt(strArr(0)), tmpDTM) Then
                    value_string = CStr(tmpDTM) & " #" & strArr(1) & "#" & strArr(2)
                Else
                    value_string = attrValue
                End If

            Case 18
                ' On success the converter writes the SID string into value_string through its
                ' ByRef argument. Only on failure is the result overwritten with spaced hex.
                If sidoctet_to_sidstring(DirectCast(attrValue, Byte()), value_string) = False Then
                    value_string = octet_to_hexstr_blank(DirectCast(attrValue, Byte()))
                End If

            Case 23
                If guidoctet_to_guidstring(DirectCast(attrValue, Byte()), value_string) = False Then
                    value_string = octet_to_hexstr_blank(DirectCast(attrValue, Byte()))
                End If

            Case Else
                ' Strings and numbers are returned as they are, converted to String by the
                ' assignment.
                value_string = attrValue

        End Select

    End Function

    ''' <summary>
    ''' Reports whether a value is binary: either a Byte() itself, or an array whose first element
    ''' is a Byte(). Only the first element is checked, and an empty array gives False. The result
    ''' is a Boolean boxed As Object.
    ''' </summary>
    Function containsBinary(ByVal value As Object) As Object

        If TypeOf value Is Byte() Then Return True

        If TypeOf value Is Array Then
            If value.Length > 0 Then
                If TypeOf value(0) Is Byte() Then Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Switches one row's value cell between spaced hex and text. Each time it rebuilds the cell
    ''' from the raw bytes in SubItems(1).Tag, so repeated toggles do not compound. Only rows with
    ''' bit 2 set and bit 16 clear are touched, so collapsed multi-value rows whose Tag is an array
    ''' stay as they are. Bit 4 records the current form, cleared for hex and set for text, and
    ''' value_string reads it the same way.
    ''' </summary>
    Public Sub toggle_att_hex(ByRef item As ListViewItem, ByVal outHex As Boolean, ByVal CLM_SIZE As Integer)

        Dim tmpStr As String = Nothing

        If ((item.Tag And 2) <> 0) And ((item.Tag And 16) = 0) Then
            If outHex Then
                item.SubItems(1).Text = octet_to_hexstr_blank_max(item.SubItems(1).Tag)
                item.Tag = (item.Tag And Not 4)

            Else
                ' In text mode a SID (code 18) is shown as its string form when
                ' sidoctet_to_sidstring succeeds. Every other type, and a SID that fails to
                ' convert, goes through octet_to_ascii_max.
                Select Case item.SubItems(CLM_SIZE).Tag(0)
                    Case 18
                        If sidoctet_to_sidstring(DirectCast(item.SubItems(1).Tag, Byte()), tmpStr) Then
                            item.SubItems(1).Text = tmpStr
                        Else
                            item.SubItems(1).Text = octet_to_ascii_max(item.SubItems(1).Tag)
                        End If

                    Case Else
                        item.SubItems(1).Text = octet_to_ascii_max(item.SubItems(1).Tag)
                End Select

                item.Tag = (item.Tag Or 4)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Redraws the value cell of a DN row (type code 5) from the full DN kept in SubItems(1).Tag.
    ''' It applies the current short-name and get_novdn choices, following the same rule
    ''' value_string uses for a new row.
    ''' </summary>
    Public Sub toggle_att_dns(ByRef item As ListViewItem, ByVal lstattNovDNs As Boolean, ByVal showFriendyNames As Boolean, ByVal clmSize As Integer)

        ' 2544 is 16+32+64+128+256+2048, and a row with any of these bits keeps its text. That
        ' covers collapsed multi-value rows (16), header rows (32), value-less rows (128) and
        ' compare placeholders (256).
        If (item.Tag And 2544) <> 0 Then Exit Sub

        If item.SubItems(clmSize).Tag(0) = 5 Then

            If showFriendyNames AndAlso G_AttShortDNsList.ContainsKey(item.Text) Then
                item.SubItems(1).Text = mod_ldap.get_rdn_pure(item.SubItems(1).Tag)
            Else
                item.SubItems(1).Text = IIf(lstattNovDNs, _
                                            mod_ldap.get_novdn(item.SubItems(1).Tag), _
                                            item.SubItems(1).Tag)
            End If

            ' Bit 32768 puts the erase marker in front. The text is rebuilt from Tag on every
            ' call, so the marker appears only once.
            If (item.Tag And 32768) <> 0 Then
                item.SubItems(1).Text = "*** WILL BE ERASED ***  :  " & item.SubItems(1).Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Depending on outMulti, expands a collapsed multi-value row into one row per value, or
    ''' collapses all rows named attrNAme back into one array row. It returns True only when it
    ''' changed the list. Nothing happens unless the row has bit 8 set. Expanding needs bit 16 set
    ''' and collapsing needs it clear. Expanded names are recorded in parentLex.attExpandedLines and
    ''' removed again on collapse. Each value cell follows the per-type rules of value_string.
    ''' </summary>
    Public Function toggle_att_multi(ByRef item As ListViewItem, ByVal attrNAme As String, ByVal outMulti As Boolean, ByVal outHex As Boolean, ByVal longOut As Boolean, ByVal sortColumn As Integer, ByVal setFocus As Boolean, ByVal outNovDNs As Boolean, ByVal outFriendlyNames As Boolean, ByVal parentLex As lex, ByVal CLM_SIZE As Integer) As Boolean

        With item.ListView

            Dim endOfLoop As Boolean
            Dim deleteFlag As Boolean
            Dim firstFlag As Boolean
            Dim a As Integer
            Dim insertPos As Integer
            Dim plusItemPos As Integer
            Dim arrayItem As ListViewItem
            Dim IKey As String
            Dim sIKeys As New SortedList

            Dim newLstItem As ListViewItem
            Dim valueCount As Object

            Dim arrayKey As String
            Dim arrayList As Object() = {}
            Dim tmpClr As Color
            Dim dnStrArr() As String
            Dim tmpDTM As DateTime
            Dim valueToAdd As String = Nothing

            firstFlag = True
            ' The row's colour is copied onto every row built here, so change and compare colours
            ' survive expanding and collapsing.
            tmpClr = item.ForeColor

            If (item.Tag And 8) <> 0 Then

                If outMulti = True And (item.Tag And 16) <> 0 Then

                    ' BeginUpdate and EndUpdate wrap all inserts and removals so the list repaints
                    ' once. Both Returns inside the branches come after EndUpdate and the cursor
                    ' reset.
                    .Cursor = Cursors.WaitCursor
                    .BeginUpdate()

                    If Not parentLex.attExpandedLines.ContainsKey(item.Text) Then parentLex.attExpandedLines.Add(item.Text, 0)

                    ' Both positions are the collapsed row's index before it is removed. Value
                    ' rows go in from insertPos, and the header row is then inserted at
                    ' plusItemPos, in front of them.
                    insertPos = item.Index
                    plusItemPos = item.Index
                    .Items.Remove(item)

                    ' item is already out of the list, but its sub items and Tag still hold the
                    ' column texts and the value array this loop reads.
                    For a = 0 To UBound(item.SubItems(1).Tag)

                        newLstItem = New ListViewItem()
                        ' Values are indented under a header only when the list is sorted by name
                        ' (sortColumn 0). That is the only case in which a header row is added.
                        newLstItem.IndentCount = IIf(sortColumn = 0, 1, 0)
                        newLstItem.ImageIndex = item.ImageIndex
                        newLstItem.Text = item.Text

                        Select Case item.SubItems(CLM_SIZE).Tag(0)
                            Case 7
                                If timestring_to_datetime(CStr(item.SubItems(1).Tag(a)), tmpDTM, False, parentLex) Then
                                    valueToAdd = CStr(tmpDTM)
                                Else
                                    valueToAdd = item.SubItems(1).Tag(a)
                                End If

                            Case 5
                                If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(item.Text) Then
                                    valueToAdd = mod_ldap.get_rdn_pure(item.SubItems(1).Tag(a))
                                Else
                                    valueToAdd = IIf(outNovDNs, _
                                                     mod_ldap.get_novdn(item.SubItems(1).Tag(a)), _
                                                     item.SubItems(1).Tag(a))
                                End If

                            Case 6, 19, 21, 22
                                ' Here outHex picks the binary form directly; bit 4 of the row is
                                ' not read.
                                valueToAdd = IIf(outHex, _
                                                 mod_helper_convert.octet_to_hexstr_blank_max(item.SubItems(1).Tag(a)), _
                                                 mod_helper_convert.octet_to_ascii_max(item.SubItems(1).Tag(a)))

                            Case 8
                                valueToAdd = intervalticks_to_datetime_string(item.SubItems(1).Tag(a))

                            Case 9
                                valueToAdd = intervalticks_to_interval_string(CLng(item.SubItems(1).Tag(a)))

                            Case 17
                                dnStrArr = Split(item.SubItems(1).Tag(a), "#")
                                If (UBound(dnStrArr) = 2) AndAlso _
                                   epoch_to_datetime(CUInt(dnStrArr(0)), tmpDTM) Then
                                    valueToAdd = CStr(tmpDTM) & " #" & dnStrArr(1) & "#" & dnStrArr(2)
                                Else
                                    valueToAdd = item.SubItems(1).Tag(a)
                                End If

                            Case 18
                                If sidoctet_to_sidstring(DirectCast(item.SubItems(1).Tag(a), Byte()), valueToAdd) = False Then
                                    valueToAdd = octet_to_hexstr_blank_max(DirectCast(item.SubItems(1).Tag(a), Byte()))
                                End If

                            Case 23
                                If guidoctet_to_guidstring(DirectCast(item.SubItems(1).Tag(a), Byte()), valueToAdd) = False Then
                                    valueToAdd = octet_to_hexstr_blank_max(DirectCast(item.SubItems(1).Tag(a), Byte()))
                                End If

                            Case Else
                                valueToAdd = item.SubItems(1).Tag(a)

                        End Select

                        ' Sub items must follow the column order: value, then the type text in the
                        ' long layout, then size, then four flag columns. The size is the raw
                        ' value's Length, which is characters for a string and bytes for a Byte().
                        newLstItem.SubItems.Add(valueToAdd)

                        If longOut Then newLstItem.SubItems.Add(item.SubItems(2).Text)
                        newLstItem.SubItems.Add(item.SubItems(1).Tag(a).Length)
                        If longOut Then
                            newLstItem.SubItems.Add(item.SubItems(4).Text)
                            newLstItem.SubItems.Add(item.SubItems(5).Text)
                            newLstItem.SubItems.Add(item.SubItems(6).Text)
                            newLstItem.SubItems.Add(item.SubItems(7).Text)
                        End If

                        newLstItem.ForeColor = tmpClr
                        ' The new row keeps the collapsed row's bits except 16. It therefore
                        ' counts as a single value for containsDN, toggle_att_hex and
                        ' compare_objects.
                        newLstItem.Tag = (item.Tag And Not 16)
                        ' Each row gets its own copy of the type array, which holds the code at 0
                        ' and the syntax text at 1. resolve_sids_guids writes Tag(0) row by row,
                        ' and a shared array would retype every value row at once.
                        newLstItem.SubItems(CLM_SIZE).Tag = DirectCast(item.SubItems(CLM_SIZE).Tag, Array).Clone
                        ' SubItems(1).Tag now holds one raw value instead of the whole array.
                        newLstItem.SubItems(1).Tag = item.SubItems(1).Tag(a)

                        ' Each key is the display text plus the value's index, so the SortedList
                        ' orders rows by their shown text and keeps equal texts apart. Example:
                        ' values 'b' and 'a' at indexes 0 and 1 become keys 'b0' and 'a1' and are
                        ' inserted as a, then b.
                        sIKeys.Add(newLstItem.SubItems(1).Text & a, newLstItem)

                    Next

                    ' Inserting at a rising position keeps the sorted order below the place where
                    ' the collapsed row was.
                    For Each IKey In sIKeys.Keys
                        .Items.Insert(insertPos, sIKeys(IKey))
                        insertPos += 1
                    Next

                    If sortColumn = 0 Then
                        newLstItem = New ListViewItem()
                        newLstItem.ImageIndex = item.ImageIndex
                        newLstItem.Text = item.Text
                        newLstItem.SubItems.AddRange(New String() {"", ""})
                        If longOut Then
                            newLstItem.SubItems.AddRange(New String() {"", "", "", ""})
                        End If
                        newLstItem.ForeColor = tmpClr
                        ' 40 sets bits 32 and 8. Bit 32 makes containsDN and redraw_ascii_text
                        ' skip the header as a value, and makes compare_objects treat it as the
                        ' head of an expanded group. Bit 8 lets the header itself be passed back
                        ' here to collapse the group.
                        newLstItem.Tag = 40
                        newLstItem.Font = C_font_system_bold
                        .Items.Insert(plusItemPos, newLstItem)
                    End If

                    If setFocus Then
                        ' Focus and selection go to plusItemPos. That is the header when one was
                        ' added and the first value otherwise.
                        .Items.Item(plusItemPos).Focused = True
                        .Items.Item(plusItemPos).Selected = True
                    End If

                    .EndUpdate()
                    .Cursor = Cursors.Default

                    Return True

                ElseIf outMulti = False And ((item.Tag And 16) = 0) Then

                    .Cursor = Cursors.WaitCursor
                    .BeginUpdate()

                    ' Removing the name undoes what the expand branch recorded in
                    ' attExpandedLines.
                    If parentLex.attExpandedLines.ContainsKey(item.Text) Then
                        parentLex.attExpandedLines.Remove(item.Text)
                    End If

                    valueCount = 0
                    ' Each pass scans from the top, removes the first row named attrNAme and
                    ' starts again, because a removal shifts the indexes under the For. The loop
                    ' ends after a full pass that removes nothing. insertPos is the index of the
                    ' first row found, taken before any removal.
                    Do Until endOfLoop
                        deleteFlag = False
                        For a = 0 To .Items.Count - 1
                            arrayItem = .Items(a)
                            If arrayItem.Text = attrNAme Then
                                If firstFlag Then
                                    insertPos = arrayItem.Index
                                    firstFlag = False
                                End If

                                ' Rows with bit 32 or 512, the header among them, are removed but
                                ' add no value. item ends up as the last value row collected, and
                                ' that row supplies the image, the columns and the Tag for the new
                                ' row.
                                If (arrayItem.Tag And 544) = 0 Then
                                    item = arrayItem
                                    ' valueCount sums the raw Lengths, the same numbers the
                                    ' expanded rows showed in their size column.
                                    valueCount += arrayItem.SubItems(1).Tag.Length
                                    ReDim Preserve arrayList(UBound(arrayList) + 1)
                                    arrayList(UBound(arrayList)) = arrayItem.SubItems(1).Tag
                                End If

                                .Items.Remove(arrayItem)
                                deleteFlag = True

                                Exit For
                            End If
                        Next
                        endOfLoop = Not deleteFlag
                    Loop

                    ' The count is zero-padded to three digits up to 100 values and printed
                    ' unpadded beyond that. Three values give '(003)', 100 give '(100)' and 101
                    ' give '(101)'. With no value collected, UBound is -1 and the label reads
                    ' '(000)'.
                    arrayKey = "_______ [ARRAY] _______ (" & IIf(UBound(arrayList) > 99, _
                                                                 UBound(arrayList) + 1, _
                                                                 Right("00" & CStr(UBound(arrayList) + 1), 3)) & ")"
                    newLstItem = New ListViewItem()
                    newLstItem.ImageIndex = item.ImageIndex
                    newLstItem.Text = item.Text
                    newLstItem.SubItems.Add(arrayKey)
                    If longOut Then newLstItem.SubItems.Add(item.SubItems(2).Text)
                    newLstItem.SubItems.Add(valueCount)
                    If longOut Then
                        newLstItem.SubItems.Add(item.SubItems(4).Text)
                        newLstItem.SubItems.Add(item.SubItems(5).Text)
                        newLstItem.SubItems.Add(item.SubItems(6).Text)
                        newLstItem.SubItems.Add(item.SubItems(7).Text)
                    End If
                    ' Setting bit 16 marks the row as collapsed again. SubItems(1).Tag receives
                    ' the collected values in their list order, which after an expansion is the
                    ' sorted display order.
                    newLstItem.Tag = (item.Tag Or 16)
                    newLstItem.ForeColor = tmpClr
                    newLstItem.SubItems(CLM_SIZE).Tag = DirectCast(item.SubItems(CLM_SIZE).Tag, Array).Clone
                    newLstItem.SubItems(1).Tag = arrayList
                    newLstItem.Font = C_font_system_bold

                    .Items.Insert(insertPos, newLstItem) 'insert just before first item found and removed

                    If setFocus Then
                        .Items.Item(insertPos).Focused = True
                        .Items.Item(insertPos).Selected = True
                    End If

                    .EndUpdate()
                    .Cursor = Cursors.Default

                    Return True

                End If

            End If

        End With

        ' Reached when the row lacks bit 8 or is already in the requested state; the list is left
        ' untouched.
        Return False

    End Function

    ''' <summary>
    ''' Builds a plain-text report of one attribute list. It starts with the object DN, the number
    ''' of distinct attribute names and the summed size. Then comes one block per name, with an
    ''' optional type, size and flags header and the formatted values. parent is either a lex or a
    ''' lexatt, and each supplies the list, the layout flag, widthOut for hex dumps, the values-only
    ''' setting and the DN. CLM_SIZE is read late-bound from parent.
    ''' </summary>
    Function redraw_ascii_text(ByVal parent As Object) As String

        Dim att As ListView
        Dim c As Integer
        Dim attrCount As Integer = 0
        Dim g, s, attrName, valueTypeStr, typeStr As String
        Dim flag, lexType As Integer
        Dim singleValue, mustAttr, [readOnly], operational As Boolean
        Dim value As Object
        Dim valuestr As String
        Dim accLength As Integer
        Dim li As ListViewItem
        Dim outOnlyValues As Boolean
        Dim objDN As String
        Dim hashOutStr As New SortedList
        Dim hashOutVal As New Hashtable
        Dim attrSingle As Boolean
        Dim widthOut As Integer
        Dim tmpStr() As String
        Dim utcOut As DateTime
        Dim parentLex As lex
        Dim schIdx As Integer
        Dim valueArr As Object()
        Dim tmpStrSID As String
        Dim tmpStrGUID As String
        Dim attParent As lexatt

        ' A lex parent always prints full blocks, with widthOut 16 for hex dumps. A lexatt brings
        ' its own width and values-only setting.
        If TypeOf parent Is lex Then

            parentLex = parent
            att = parentLex.att
            attrSingle = parentLex.attUseSchema
            widthOut = 16
            outOnlyValues = False
            objDN = parentLex.attObj

        Else

            attParent = parent
            parentLex = attParent.parentLex
            att = attParent.att
            attrSingle = attParent.attUseSchema
            widthOut = attParent.widthOut
            outOnlyValues = attParent.outOnlyValues
            objDN = attParent.objDN

            attParent = Nothing

        End If

        schIdx = parentLex.schIdx

        ' An empty list gives only the three header lines, with zero counts.
        If att.Items.Count = 0 Then
            redraw_ascii_text = objDN & vbNewLine & "Attributes:" & vbTab & "0" & vbNewLine & "Object size:" & vbTab & "0"

        Else
            For Each li In att.Items

                attrName = li.Text
                flag = li.Tag
                value = li.SubItems(1).Tag
                ' A single value is wrapped in a one-element array so that every type case below
                ' loops the same way. A bit-16 row already holds an array.
                valueArr = IIf((flag And 16) = 0, _
                               New Object() {value}, _
                               value)

                Try
                    ' The size cell is parsed as an integer, and a blank or non-numeric cell, as
                    ' on header rows, counts 0. Every row adds to the object size, including rows
                    ' the next check skips.
                    valuestr = CInt(li.SubItems(parent.CLM_SIZE).Text)
                Catch
                    valuestr = 0
                End Try

                accLength += valuestr

                ' Rows with bit 32 (headers) produce no block and no value lines.
                If (flag And 32) = 0 Then

                    If attrSingle Then

                        ' in single line format we get all information of the first item only
                        lexType = li.SubItems(parent.CLM_SIZE).Tag(0)
                        ' The long layout supplies the type text, the syntax (Tag(1)) and the 'x'
                        ' marks in columns 4 to 7 that feed the flags line.
                        typeStr = li.SubItems(2).Text
                        valueTypeStr = li.SubItems(parent.CLM_SIZE).Tag(1)

                        singleValue = (li.SubItems(4).Text = "x")
                        mustAttr = (li.SubItems(5).Text = "x")
                        [readOnly] = (li.SubItems(6).Text = "x")
                        operational = (li.SubItems(7).Text = "x")

                    Else

                        ' Without the long layout, the syntax comes from the schema when schIdx is
                        ' valid and element 13 of G_schema(schIdx) is true. Type text and flags
                        ' stay blank, since this layout prints no type or flags line.
                        If schIdx >= 0 AndAlso _
                           lexv.G_schema(schIdx)(13) AndAlso _
                           lexv.G_schema(schIdx)(6).ContainsKey(attrName) Then
                            valueTypeStr = lexv.G_schema(schIdx)(6)(attrName)(0)
                            lexType = lex_type(parentLex.dirType, attrName, valueTypeStr)
                            typeStr = ""

                            singleValue = False
                            mustAttr = False
                            [readOnly] = False
                            operational = False
                        Else
                            ' With no schema, the syntax '???' is not in LDAPSyntax, so lex_type
                            ' can match only its name lists. A 0 result is then settled by the
                            ' value itself: a Byte() gives 6 (binary) and anything else gives 4
                            ' (string).
                            valueTypeStr = "???"
                            lexType = lex_type(parentLex.dirType, attrName, valueTypeStr)
                            If lexType = 0 Then
                                If (valueArr.Length > 0) AndAlso TypeOf valueArr(0) Is Byte() Then
                                    lexType = 6
                                Else
                                    lexType = 4
                                End If
                            End If
                            typeStr = ""

                            ' If we have no schema at all then use attributes that cant be set at all.
                            singleValue = False
                            mustAttr = False
                            [readOnly] = False
                            operational = False
                        End If
                    End If

                    ' g collects the value lines. Each line is preceded by vbNewLine, so the first
                    ' value lands on the line after 'Value:'.
                    g = ""

                    ' Rows with bit 128 get no value lines, and their block reads 'No Value'.
                    If (flag And 128) = 0 Then
                        Select Case lexType
                            Case 7
                                For c = 0 To UBound(valueArr)
                                    Dim tmpVal As String = CType(valueArr(c), String)
                                    Dim utcOutCheck As Boolean = False
                                    If timestring_to_datetime(tmpVal, utcOut, utcOutCheck, parentLex) Then
                                        g = g & vbNewLine & CStr(utcOut)
                                    Else
                                        g = g & vbNewLine & CType(valueArr(c), String)
                                    End If
                                Next

                            Case 6, 19, 21, 22
                                For c = 0 To UBound(valueArr)
                                    ' Binary values are printed twice: first as a printout_hex
                                    ' dump at widthOut, then as octet_to_ascii_crlf text.
                                    g = g & vbNewLine & _
                                        printout_hex(valueArr(c), widthOut) & _
                                        vbNewLine & _
                                        octet_to_ascii_crlf(valueArr(c))
                                Next

                            Case 8
                                For c = 0 To UBound(valueArr)
                                    g = g & vbNewLine & _
                                        intervalticks_to_datetime_string(CStr(valueArr(c)))
                                Next

                            Case 9
                                For c = 0 To UBound(valueArr)
                                    g = g & vbNewLine & _
                                        intervalticks_to_interval_string(CLng(valueArr(c)))
                                Next

                            Case 17
                                For c = 0 To UBound(valueArr)
                                    tmpStr = Split(CType(valueArr(c), String), "#")
                                    If UBound(tmpStr) = 2 AndAlso _
                                       epoch_to_datetime(CUInt(tmpStr(0)), utcOut) Then
                                        g = g & vbNewLine & CStr(utcOut) & " #" & tmpStr(1) & "#" & tmpStr(2)
                                    Else
                                        g = g & vbNewLine & CStr(valueArr(c))
                                    End If
                                Next

                            Case 18
                                For c = 0 To UBound(valueArr)
                                    tmpStrSID = vbNullString
                                    If sidoctet_to_sidstring(DirectCast(valueArr(c), Byte()), tmpStrSID) = False Then
                                        tmpStrSID = octet_to_hexstr_blank_max(DirectCast(valueArr(c), Byte()))
                                    End If

                                    g = g & vbNewLine & tmpStrSID
                                Next

                            Case 23
                                For c = 0 To UBound(valueArr)
                                    tmpStrGUID = vbNullString
                                    If guidoctet_to_guidstring(DirectCast(valueArr(c), Byte()), tmpStrGUID) = False Then
                                        tmpStrGUID = octet_to_hexstr_blank_max(DirectCast(valueArr(c), Byte()))
                                    End If

                                    g = g & vbNewLine & tmpStrGUID
                                Next

                            Case Else
                                For c = 0 To UBound(valueArr)
                                    g = g & vbNewLine & CStr(valueArr(c))
                                Next

                        End Select

                    End If

                    ' The first row of a name creates the block and its header text, including
                    ' that row's size. Later rows with the same name, such as expanded values,
                    ' only append their value lines. attrCount therefore counts names, not rows.
                    If Not hashOutStr.ContainsKey(attrName) Then
                        attrCount += 1
                        ' With outOnlyValues only the underline and the name remain. Otherwise
                        ' Size is always printed, while Type and Flags appear only in the long
                        ' layout, whose columns supply them.
                        hashOutStr.Add(attrName, _
                                       "________________________________________________________________________________" & _
                                        vbNewLine & attrName & vbNewLine & _
                                       IIf(outOnlyValues, _
                                           "", _
                                           IIf(attrSingle, _
                                               "Type: " & vbTab & _
                                               typeStr & "   (" & valueTypeStr & _
                                               ")" & vbNewLine, _
                                               "") & _
                                           "Size: " & vbTab & _
                                           valuestr & vbNewLine & _
                                           IIf(attrSingle, _
                                               "Flags: " & vbTab & _
                                               IIf(singleValue, _
                                                   "SINGLE-VALUE   ", _
                                                   "") & _
                                               IIf(mustAttr, _
                                                   "MUST-ATTRIBUTE   ", _
                                                   "") & _
                                               IIf([readOnly], _
                                                   "READ-ONLY   ", _
                                                   "") & _
                                               IIf(operational, _
                                                   "OPERATIONAL", _
                                                   "") & _
                                               vbNewLine, _
                                               "")))
                        ' The value text is kept in a second table under the same key, so later
                        ' rows can append to it.
                        hashOutVal.Add(attrName, _
                                       IIf((flag And 128) = 0, "Value:" & g, "No Value"))
                    Else
                        hashOutVal(attrName) &= g
                    End If

                End If

            Next

            ' Blocks come out in hashOutStr's key order, sorted by attribute name, not in list
            ' order.
            redraw_ascii_text = objDN & vbNewLine & "Attributes:" & vbTab & attrCount & vbNewLine & "Object size:" & vbTab & accLength

            For Each s In hashOutStr.Keys
                redraw_ascii_text &= vbNewLine & hashOutStr(s) & hashOutVal(s)
            Next

        End If

    End Function

    ''' <summary>
    ''' Replaces SID values (type code 18) with the DNs get_ad_dn_by_sid finds and retypes converted
    ''' rows to 5, so that later toggles and expansion format them as DNs. Rows that change get
    ''' G_changedColor. Rows without a type array on the size column are skipped.
    ''' </summary>
    Public Sub resolve_sids_guids(ByVal parentLex As lex, ByVal att As ListView, ByVal outFriendlyNames As Boolean, ByVal outNovDNs As Boolean, ByVal CLM_SIZE As Integer)

        Dim attName As String = Nothing
        Dim itemIDX As Integer
        Dim valueIDX As Integer
        Dim changedAttributeNames As Hashtable
        Dim dn As String
        Dim tmpSID As String = Nothing

        dn = Nothing
        changedAttributeNames = New Hashtable()

        For itemIDX = 0 To att.Items.Count - 1

            attName = att.Items(itemIDX).Text

            ' A row with too few sub items, or with a Nothing Tag on the size column, has no type
            ' array to read. OrElse stops the test before the index could fail.
            If Not (att.Items(itemIDX).SubItems.Count <= CLM_SIZE OrElse IsNothing(att.Items(itemIDX).SubItems(CLM_SIZE).Tag)) Then

                If att.Items(itemIDX).SubItems(CLM_SIZE).Tag(0) = 18 Then

                    attName = att.Items(itemIDX).Text
                    att.Items(itemIDX).ForeColor = lexv.G_changedColor

                    ' A collapsed multi-value row converts each byte value to a SID string, then
                    ' stores the DN, or the SID string when no DN is found, back into the same
                    ' array slot. Only the raw array changes here; the cell text is redrawn later.
                    If (att.Items(itemIDX).Tag And 16) <> 0 Then
                        ' attribute is multi valued
                        For valueIDX = 0 To (att.Items(itemIDX).SubItems(1).Tag.Length - 1)
                            sidoctet_to_sidstring(DirectCast(att.Items(itemIDX).SubItems(1).Tag(valueIDX), Byte()), tmpSID)
                            ' The tag keeps the full DN; the friendly or short form is made when
                            ' the values are shown. An unresolved SID keeps its string form.
                            If get_ad_dn_by_sid(parentLex, tmpSID, dn) Then
                                att.Items(itemIDX).SubItems(1).Tag(valueIDX) = dn
                            Else
                                att.Items(itemIDX).SubItems(1).Tag(valueIDX) = tmpSID
                            End If

                        Next

                        ' After the loop, every slot holds a string, and the whole row is retyped
                        ' to 5.
                        att.Items(itemIDX).SubItems(CLM_SIZE).Tag(0) = 5
                    Else
                        ' A single value is looked up by its cell text, which already shows the
                        ' SID as a string. The row changes only when a DN is found, so an
                        ' unresolved single SID keeps type 18.
                        If get_ad_dn_by_sid(parentLex, att.Items(itemIDX).SubItems(1).Text, dn) Then
                            If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(attName) Then
                                att.Items(itemIDX).SubItems(1).Text = mod_ldap.get_rdn_pure(dn)
                            Else
                                att.Items(itemIDX).SubItems(1).Text = _
                                    IIf(outNovDNs, mod_ldap.get_novdn(dn), dn)
                            End If
                            att.Items(itemIDX).SubItems(1).Tag = dn
                            att.Items(itemIDX).SubItems(CLM_SIZE).Tag(0) = 5
                        End If
                    End If
                End If

                ' For an indented row (an expanded value), the first row with the same name and no
                ' indent, which is the header, is coloured too. changedAttributeNames makes this
                ' happen once per name.
                If att.Items(itemIDX).IndentCount > 0 Then
                    ' this is a multi attrib
                    If Not changedAttributeNames.ContainsKey(attName) Then
                        ' first colored attrib item
                        For valueIDX = 0 To (att.Items.Count - 1)
                            If att.Items(valueIDX).Text = attName AndAlso _
                               att.Items(valueIDX).IndentCount = 0 Then
                                att.Items(valueIDX).ForeColor = lexv.G_changedColor
                                Exit For
                            End If
                        Next
                        changedAttributeNames.Add(attName, 0)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Aligns the left list (attLi) and right list (attRe) of a lexatt row by row, so that equal
    ''' attributes sit side by side. Where one side lacks an attribute or value it inserts '---'
    ''' placeholder rows, and it colours rows G_CmpColorSame or G_CmpColorDiff. One index walks both
    ''' lists like a sorted merge, so both lists must be ordered by name as StrComp's text compare
    ''' orders them. Example: left cn, mail and right cn, sn end as left cn, mail, --- and right cn,
    ''' ---, sn.
    ''' </summary>
    Public Sub compare_objects(ByVal parentAtt As lexatt)

        Dim compareDiff As Integer
        Dim leftDiff As Boolean

        Dim attListLeftCmp As ListView = parentAtt.attLi
        Dim valueFlagLeft As Integer
        Dim valueTypeLeft As Object
        Dim valueLeft As Object = Nothing
        Dim valueArrayLeft As Object() = Nothing

        Dim attListRightCmp As ListView = parentAtt.attRe
        Dim firstDiff As Integer
        Dim valueFlagRight As Integer
        Dim valueRight As Object = Nothing
        Dim valueArrayRight As Object() = Nothing
        Dim tmpItem As ListViewItem
        Dim cmpRefLeft As Boolean = False
        Dim cmpRefAttrName As String = ""
        Dim cmpItemPointer As Integer
        Dim cmpDiffColor As Color

        cmpDiffColor = G_CmpColorDiff

        cmpItemPointer = 0
        ' cmpItemPointer indexes both lists at once. Each insertion on one side keeps the two
        ' lists paired up to that index.
        Do Until cmpItemPointer > (attListLeftCmp.Items.Count - 1)
            valueTypeLeft = attListLeftCmp.Items(cmpItemPointer).Text
            leftDiff = False

            ' --- Phase 1: Cleanup old GRID entries ---
            ' check first if item is already compared and merged into grid and removes the grid substitute
            Do While attListLeftCmp.Items(cmpItemPointer).Text = "---"
                attListLeftCmp.Items.RemoveAt(cmpItemPointer)
                If cmpItemPointer > (attListLeftCmp.Items.Count - 1) Then
                    Exit Do
                End If
            Loop

            ' Removing old placeholders can empty the rest of the left list, which ends the walk
            ' before the right side is read.
            If cmpItemPointer > (attListLeftCmp.Items.Count - 1) Then Exit Do

            If cmpItemPointer <= (attListRightCmp.Items.Count - 1) Then
                Do While attListRightCmp.Items(cmpItemPointer).Text = "---"
                    attListRightCmp.Items.RemoveAt(cmpItemPointer)
                    If cmpItemPointer > (attListRightCmp.Items.Count - 1) Then
                        Exit Do
                    End If
                Loop
            End If

            ' The right list has run out, so the left row gets a placeholder partner.
            If cmpItemPointer > (attListRightCmp.Items.Count - 1) Then
                tmpItem = New ListViewItem("---")
                ' 256 marks a placeholder. 8 is added while the walk is inside a group started by
                ' a header row (cmpRefLeft).
                tmpItem.Tag = (256 Or (IIf(cmpRefLeft, 8, 0)))
                tmpItem.SubItems.Add("")
                attListRightCmp.Items.Insert(cmpItemPointer, tmpItem)
                leftDiff = True
            Else
                ' StrComp with vbTextCompare returns 0, 1 or -1. 0 pairs the rows, 1 means the
                ' name exists only on the right, and -1 means it exists only on the left.
                compareDiff = StrComp(attListLeftCmp.Items(cmpItemPointer).Text, _
                                      attListRightCmp.Items(cmpItemPointer).Text, _
                                      vbTextCompare)

                If compareDiff = 0 Then
                    ' Phase 2: same attribute found left/right, compare all values

                    If cmpRefLeft AndAlso (attListLeftCmp.Items(cmpItemPointer).Text = cmpRefAttrName) Then
                        ' already compared

                        valueFlagLeft = IIf((attListLeftCmp.Items(cmpItemPointer).Tag And 128) <> 0, 3, 1)
                        ' Rows after a header that carry the header's name are expanded values.
                        ' Each side counts 3 when its row has bit 128 and 1 otherwise.
                        valueFlagRight = IIf((attListRightCmp.Items(cmpItemPointer).Tag And 128) <> 0, 3, 1)

                        attListLeftCmp.Items(cmpItemPointer).IndentCount = 1
                        attListRightCmp.Items(cmpItemPointer).IndentCount = 1

                        ' A value-less row on either side is not compared. Instead it becomes a
                        ' placeholder (Tag 264, which is 256 or 8) with no icon and the diff
                        ' colour.
                        If valueFlagLeft = 3 OrElse valueFlagRight = 3 Then

                            If valueFlagLeft = 3 Then
                                attListLeftCmp.Items(cmpItemPointer).Text = "---"
                                attListLeftCmp.Items(cmpItemPointer).Tag = 264
                                attListLeftCmp.Items(cmpItemPointer).ImageIndex = -1
                                attListLeftCmp.Items(cmpItemPointer).IndentCount = 0
                                attListLeftCmp.Items(cmpItemPointer).ForeColor = G_CmpColorDiff
                            Else
                                attListRightCmp.Items(cmpItemPointer).Text = "---"
                                attListRightCmp.Items(cmpItemPointer).Tag = 264
                                attListRightCmp.Items(cmpItemPointer).ImageIndex = -1
                                attListRightCmp.Items(cmpItemPointer).IndentCount = 0
                                attListRightCmp.Items(cmpItemPointer).ForeColor = G_CmpColorDiff
                            End If

                        Else

                            ' Both paired value rows get bit 8 as well.
                            attListLeftCmp.Items(cmpItemPointer).Tag = attListLeftCmp.Items(cmpItemPointer).Tag Or 8
                            attListRightCmp.Items(cmpItemPointer).Tag = attListRightCmp.Items(cmpItemPointer).Tag Or 8

                            ' Expanded values are paired by display text using the culture-aware
                            ' compare that sorted them. The side whose text sorts later gets a
                            ' placeholder in front, so both lists must hold their values sorted by
                            ' text, as toggle_att_multi leaves them.
                            compareDiff = String.Compare(attListLeftCmp.Items(cmpItemPointer).SubItems(1).Text, _
                                                  attListRightCmp.Items(cmpItemPointer).SubItems(1).Text, _
                                                  StringComparison.CurrentCulture)

                            ' compareDiff < 0 means the left text sorts first. The right side then
                            ' gets the placeholder, and its own value is compared at the next
                            ' index.
                            If compareDiff < 0 Then

                                ' insert GRID for right scroll adjustment
                                tmpItem = New ListViewItem("---")
                                tmpItem.Tag = 264
                                tmpItem.SubItems.AddRange(New String() {"", ""})
                                attListRightCmp.Items.Insert(cmpItemPointer, tmpItem)
                                leftDiff = True

                            ElseIf compareDiff > 0 Then

                                ' insert GRID for left scroll adjustment
                                tmpItem = New ListViewItem("---")
                                tmpItem.Tag = 264
                                tmpItem.SubItems.AddRange(New String() {"", ""})
                                attListLeftCmp.Items.Insert(cmpItemPointer, tmpItem)
                                leftDiff = True
                            End If
                        End If

                    Else

                        ' A pair with a different name ends any group that a header row started.
                        cmpRefLeft = False
                        cmpRefAttrName = ""

                        ' Attribute is present in both lists. Check now for binary, multi values and different values
                        If (attListLeftCmp.Items(cmpItemPointer).Tag And 32) <> 0 Then

                            ' valueFlag codes are 2 for a header row (bit 32), 0 for a collapsed
                            ' multi-value array (bit 16), 3 for no value (bit 128) and 1 for a
                            ' single value. The bits are tested in that order, so a header is
                            ' never read as an array.
                            valueFlagLeft = 2

                        ElseIf (attListLeftCmp.Items(cmpItemPointer).Tag And 16) <> 0 Then

                            valueFlagLeft = 0
                            valueArrayLeft = attListLeftCmp.Items(cmpItemPointer).SubItems(1).Tag

                        ElseIf (attListLeftCmp.Items(cmpItemPointer).Tag And 128) <> 0 Then

                            valueFlagLeft = 3
                            valueLeft = ""

                        Else

                            valueFlagLeft = 1
                            valueLeft = attListLeftCmp.Items(cmpItemPointer).SubItems(1).Tag

                        End If

                        If (attListRightCmp.Items(cmpItemPointer).Tag And 32) <> 0 Then

                            valueFlagRight = 2

                        ElseIf (attListRightCmp.Items(cmpItemPointer).Tag And 16) <> 0 Then

                            valueFlagRight = 0
                            valueArrayRight = attListRightCmp.Items(cmpItemPointer).SubItems(1).Tag

                        ElseIf (attListRightCmp.Items(cmpItemPointer).Tag And 128) <> 0 Then

                            valueFlagRight = 3
                            valueRight = ""

                        Else

                            valueFlagRight = 1
                            valueRight = attListRightCmp.Items(cmpItemPointer).SubItems(1).Tag

                        End If

                        ' Differing codes already count as a difference. Two arrays are compared
                        ' by count and then element by element with values_different, in stored
                        ' order. Two rows coded 2, or two coded 3, are not compared here.
                        If valueFlagLeft <> valueFlagRight Then
                            leftDiff = True
                        ElseIf valueFlagLeft = 0 Then
                            ' Both attributes have multiple values, check if any different
                            If UBound(valueArrayRight) <> UBound(valueArrayLeft) Then
                                ' Different number of values
                                leftDiff = True
                            Else
                                ' SAME number of values check if any different
                                For firstDiff = 0 To UBound(valueArrayRight)
                                    leftDiff = values_different(valueArrayLeft(firstDiff), valueArrayRight(firstDiff))
                                    If leftDiff Then Exit For
                                Next
                            End If
                        ElseIf valueFlagLeft = 1 Then
                            leftDiff = values_different(valueLeft, valueRight)
                        End If
                    End If
                ElseIf compareDiff > 0 Then
                    ' attribute is only present in right list. add it now

                    tmpItem = New ListViewItem("---")
                    ' Name present only on the right: the left side gets the placeholder. Codes 3
                    ' and 1 lead Phase 3 to plain diff colouring.
                    tmpItem.Tag = 256 Or _
                                  IIf(cmpRefLeft, 8, 0)
                    tmpItem.SubItems.AddRange(New String() {"", ""})
                    attListLeftCmp.Items.Insert(cmpItemPointer, tmpItem)

                    valueFlagLeft = 3
                    valueFlagRight = 1
                    leftDiff = True
                Else
                    ' attribute is only present in left list. add it now

                    tmpItem = New ListViewItem("---")
                    ' Name present only on the left: the right side gets the placeholder, with the
                    ' codes mirrored.
                    tmpItem.Tag = 256 Or _
                                  IIf(cmpRefLeft, 8, 0)
                    tmpItem.SubItems.AddRange(New String() {"", ""})
                    attListRightCmp.Items.Insert(cmpItemPointer, tmpItem)

                    valueFlagRight = 3
                    valueFlagLeft = 1
                    leftDiff = True
                End If
            End If

            ' --- Phase 3: Fill differences on both sides. ---
            If leftDiff Then

                ' A header (2) facing a row coded 3 just turns both rows bold in the diff colour.
                ' Facing a value row, the other side gets a header row of its own (Tag 40, bold,
                ' same name and icon) inserted, so the headers line up and the value rows follow
                ' them.
                If valueFlagLeft = 2 Then
                    If valueFlagRight = 3 Then
                        attListLeftCmp.Items(cmpItemPointer).Font = C_font_system_bold
                        attListLeftCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                        attListRightCmp.Items(cmpItemPointer).Font = C_font_system_bold
                        attListRightCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                    Else
                        ' fill empty right side with a filled left side object
                        tmpItem = New ListViewItem(attListLeftCmp.Items(cmpItemPointer).Text)
                        tmpItem.ImageIndex = attListLeftCmp.Items(cmpItemPointer).ImageIndex
                        tmpItem.Tag = 40
                        tmpItem.Font = C_font_system_bold
                        tmpItem.SubItems.AddRange(New String() {"", ""})
                        attListRightCmp.Items.Insert(cmpItemPointer, tmpItem)

                        attListLeftCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                        attListRightCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                    End If
                ElseIf valueFlagRight = 2 Then
                    If valueFlagLeft = 3 Then
                        attListLeftCmp.Items(cmpItemPointer).Font = C_font_system_bold
                        attListLeftCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                        attListRightCmp.Items(cmpItemPointer).Font = C_font_system_bold
                        attListRightCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor

                    Else
                        ' fill empty left side with a filled right side object
                        tmpItem = New ListViewItem(attListRightCmp.Items(cmpItemPointer).Text)
                        tmpItem.ImageIndex = attListRightCmp.Items(cmpItemPointer).ImageIndex
                        tmpItem.Tag = 40
                        tmpItem.Font = C_font_system_bold
                        tmpItem.SubItems.AddRange(New String() {"", ""})
                        attListLeftCmp.Items.Insert(cmpItemPointer, tmpItem)

                        attListLeftCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                        attListRightCmp.Items(cmpItemPointer).ForeColor = cmpDiffColor
                    End If
                Else
                    ' Other differences only colour both rows.
                    attListLeftCmp.Items(cmpItemPointer).ForeColor = G_CmpColorDiff
                    attListRightCmp.Items(cmpItemPointer).ForeColor = G_CmpColorDiff
                End If

            ElseIf (Not valueFlagLeft = 2) And (Not valueFlagRight = 2) Then

                ' With no difference and no header on either side, both rows take G_CmpColorSame,
                ' and each is bold unless it is empty (3).
                attListLeftCmp.Items(cmpItemPointer).ForeColor = G_CmpColorSame
                If Not (valueFlagLeft = 3) Then
                    attListLeftCmp.Items(cmpItemPointer).Font = C_font_system_bold
                End If
                attListRightCmp.Items(cmpItemPointer).ForeColor = G_CmpColorSame
                If Not (valueFlagRight = 3) Then
                    attListRightCmp.Items(cmpItemPointer).Font = C_font_system_bold
                End If

            End If

            If (valueFlagLeft = 2) OrElse (valueFlagRight = 2) Then
                'the last value was a binary attribute so set cmp flag just in case the next attribute is
                ' also binary and has the same name
                cmpRefLeft = True
                ' The name is taken from whichever side holds the header, so the following rows
                ' with that name are compared as its values.
                cmpRefAttrName = IIf(valueFlagLeft = 2, _
                                     attListLeftCmp.Items(cmpItemPointer).Text, _
                                     attListRightCmp.Items(cmpItemPointer).Text)
            End If

            cmpItemPointer += 1

        Loop

        ' Each row left on the right after the left list ends gets one placeholder on the left,
        ' and the right row takes the diff colour. Every insert goes to the same index, and since
        ' the placeholders are identical the result is the same.
        For firstDiff = cmpItemPointer To (attListRightCmp.Items.Count - 1)
            tmpItem = New ListViewItem("---")
            tmpItem.Tag = 256
            tmpItem.SubItems.AddRange(New String() {"", ""})
            tmpItem.ForeColor = G_CmpColorDiff
            attListLeftCmp.Items.Insert(cmpItemPointer, tmpItem)
            attListRightCmp.Items(firstDiff).ForeColor = G_CmpColorDiff
        Next

    End Sub

    ''' <summary>
    ''' Returns the attribute name shown for a row. In compare mode a placeholder row (bit 256) has
    ''' no name of its own, so the name comes from the row at the same index in the other list,
    ''' which compare_objects keeps aligned. Outside compare mode, or with no lexatt, the row's own
    ''' text is used.
    ''' </summary>
    Function get_items_attributename(ByVal parentAtt As lexatt, ByVal item As ListViewItem) As String

        If IsNothing(parentAtt) OrElse _
           (Not parentAtt.cmpMode) OrElse ((item.Tag And 256) = 0) Then
            get_items_attributename = item.Text
        Else
            With CType(IIf(item.ListView.Equals(parentAtt.attLi), _
                           parentAtt.attRe, _
                           parentAtt.attLi), _
                           ListView)
                get_items_attributename = .Items(item.Index).Text
            End With
        End If

    End Function

    ''' <summary>
    ''' Same rule for the type code: a compare placeholder reads Tag(0) of the size column from its
    ''' partner row.
    ''' </summary>
    Function get_items_lextype(ByVal parentAtt As lexatt, ByVal item As ListViewItem, ByVal CLM_SIZE As Integer) As Integer

        If IsNothing(parentAtt) OrElse _
           (Not parentAtt.cmpMode) OrElse ((item.Tag And 256) = 0) Then
            get_items_lextype = item.SubItems(CLM_SIZE).Tag(0)
        Else
            With CType(IIf(item.ListView.Equals(parentAtt.attLi), _
                           parentAtt.attRe, _
                           parentAtt.attLi), _
                           ListView)
                get_items_lextype = .Items(item.Index).SubItems(CLM_SIZE).Tag(0)
            End With
        End If

    End Function

    ''' <summary>
    ''' Same rule for the icon index; the Integer is returned as a String.
    ''' </summary>
    Function get_items_imageindex(ByVal parentAtt As lexatt, ByVal item As ListViewItem) As String

        If IsNothing(parentAtt) OrElse _
           (Not parentAtt.cmpMode) OrElse ((item.Tag And 256) = 0) Then
            get_items_imageindex = item.ImageIndex
        Else
            With CType(IIf(item.ListView.Equals(parentAtt.attLi), _
                           parentAtt.attRe, _
                           parentAtt.attLi), _
                           ListView)
                get_items_imageindex = .Items(item.Index).ImageIndex
            End With
        End If

    End Function

    ''' <summary>
    ''' True when both tables hold the same keys; keys are looked up with hash2's comparer
    ''' (ciComparer for the attribute filter lists). Two Nothing tables are equal.
    ''' </summary>
    Function hashkey_is_equal(ByVal hash1 As Hashtable, ByVal hash2 As Hashtable) As Boolean
        If IsNothing(hash1) OrElse IsNothing(hash2) Then Return IsNothing(hash1) AndAlso IsNothing(hash2)
        If hash1.Count <> hash2.Count Then Return False
        For Each key As Object In hash1.Keys
            If Not hash2.ContainsKey(key) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same length and the same text at every position (case-insensitive under Option Compare
    ''' Text, like the attribute names these lists hold).
    ''' </summary>
    Function array_is_equal(ByVal arr1() As String, ByVal arr2() As String) As Boolean
        If IsNothing(arr1) OrElse IsNothing(arr2) Then Return IsNothing(arr1) AndAlso IsNothing(arr2)
        If arr1.Length <> arr2.Length Then Return False
        For i As Integer = 0 To arr1.Length - 1
            If arr1(i) <> arr2(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Byte-wise equality of two binary values; Nothing equals only Nothing.
    ''' </summary>
    Function hexray_is_equal(ByVal octet1() As Byte, ByVal octet2() As Byte) As Boolean
        If IsNothing(octet1) OrElse IsNothing(octet2) Then Return octet1 Is octet2
        If octet1.Length <> octet2.Length Then Return False
        For i As Integer = 0 To octet1.Length - 1
            If octet1(i) <> octet2(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when one of the raw values (String or Byte()) equals value, compared as
    ''' values_different does, so byte arrays are compared by content.
    ''' </summary>
    Function array_contains(ByVal values() As Object, ByVal value As Object) As Boolean
        If IsNothing(values) Then Return False
        For Each v As Object In values
            If Not values_different(v, value) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Key test like ContainsKey, but byte-array keys are compared by content instead of by
    ''' reference.
    ''' </summary>
    Function hash_contains(ByVal table As Hashtable, ByVal value As Object) As Boolean
        If IsNothing(table) Then Return False
        For Each key As Object In table.Keys
            If Not values_different(key, value) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the list shows a vertical scroll bar: it is scrolled down, or its last row ends
    ''' below the visible area.
    ''' </summary>
    Function scroll_bar_visible(ByVal lv As ListView) As Boolean
        If lv.Items.Count = 0 Then Return False
        ' TopItem is checked for Nothing first. A top row past index 0 means the list is scrolled
        ' down.
        If Not IsNothing(lv.TopItem) AndAlso lv.TopItem.Index > 0 Then Return True
        ' Otherwise the last row's bottom edge, in client coordinates, is compared with the client
        ' height. Example: 20 rows of 17 pixels end at 340, which is more than a 300-pixel client
        ' area, so the result is True.
        Return lv.Items(lv.Items.Count - 1).Bounds.Bottom > lv.ClientSize.Height
    End Function

    ''' <summary>
    ''' True while the system clipboard still holds the text the program copied itself (the
    ''' vbCrLf-join of G_clipboard), so a paste can take the raw values from G_clipboardRaw.
    ''' Line breaks are compared without regard to CR, which some clipboards drop.
    ''' </summary>
    Function clipBoardisLexed() As Boolean
        ' When the program has copied nothing there is nothing to match, and the clipboard is not
        ' read.
        If G_clipboard.Length = 0 Then Return False
        Try
            If Not Clipboard.ContainsText() Then Return False
            ' The Ordinal comparison overrides Option Compare Text, so apart from CR the text must
            ' match exactly, case included.
            Return String.Equals(Clipboard.GetText().Replace(vbCr, ""), _
                                 Join(G_clipboard, vbCrLf).Replace(vbCr, ""), StringComparison.Ordinal)
        Catch ex As Exception
            ' The clipboard may be held by another program.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Brings the displayed tree below treeRoot in line with newTree, a freshly loaded tree of
    ''' the same root, in place: children are matched by their DN (Tag), kept nodes keep their
    ''' expansion and selection and are updated and synced below, new containers are inserted as
    ''' copies at newTree's position and containers that are gone are removed. The tree view
    ''' handlers are suppressed meanwhile.
    ''' </summary>
    Public Sub sync_nodes(ByVal parentLex As lex, ByVal treeRoot As TreeNode, ByVal newTree As TreeNode)
        Dim oldChildren As New Hashtable(ciComparer)
        Dim oldChild, newChild As TreeNode
        Dim i As Integer
        ' The caller's suppression state is saved here and restored at the end. The recursive
        ' calls for child nodes therefore leave suppression on until the outermost call returns.
        Dim handlersSupressed As Boolean = parentLex.supressTrvHandler

        parentLex.supressTrvHandler = True

        ' The root node object stays where it is; only its display properties and Tag are copied,
        ' so the node itself with its state survives.
        treeRoot.Text = newTree.Text
        treeRoot.Tag = newTree.Tag
        treeRoot.ToolTipText = newTree.ToolTipText
        treeRoot.ImageIndex = newTree.ImageIndex
        treeRoot.SelectedImageIndex = newTree.SelectedImageIndex

        For Each oldChild In treeRoot.Nodes
            ' Old children are indexed by DN. With a repeated DN only the first node enters the
            ' table, and the others are left over and removed below.
            If Not oldChildren.ContainsKey(CStr(oldChild.Tag)) Then oldChildren.Add(CStr(oldChild.Tag), oldChild)
        Next

        ' Position i gets newTree's i-th child, moved or inserted; what is left after the loop
        ' has no counterpart in newTree.
        For i = 0 To newTree.Nodes.Count - 1
            newChild = newTree.Nodes(i)
            If oldChildren.ContainsKey(CStr(newChild.Tag)) Then
                oldChild = oldChildren(CStr(newChild.Tag))
                oldChildren.Remove(CStr(newChild.Tag))
                ' A kept node is moved only when it sits at the wrong index. Remove and Insert
                ' move the same node object together with its children.
                If oldChild.Index <> i Then
                    oldChild.Remove()
                    treeRoot.Nodes.Insert(i, oldChild)
                End If
                ' The kept node's children are then synced in turn against the new node's
                ' children.
                sync_nodes(parentLex, oldChild, newChild)
            Else
                ' A node not seen before is inserted as a Clone, which copies its subtree, so
                ' newTree itself is left unchanged.
                treeRoot.Nodes.Insert(i, CType(newChild.Clone(), TreeNode))
            End If
        Next
        ' The first newTree.Nodes.Count positions now match newTree. Everything beyond them has no
        ' counterpart and is removed from the end, so the indexes of nodes still to be removed do
        ' not shift.
        For i = treeRoot.Nodes.Count - 1 To newTree.Nodes.Count Step -1
            treeRoot.Nodes(i).Remove()
        Next

        parentLex.supressTrvHandler = handlersSupressed
    End Sub

#End Region

#Region "Resource Data"
    ''' <summary>
    ''' Fills classIcons with object class name to image index pairs and must run before classIcon.
    ''' Add throws on a key already present, so a second call fails. Several classes share an image:
    ''' the group-style entries use 13 and the person-style entries use 12.
    ''' </summary>
    Public Sub fill_ClassIcons()

        classIcons.Add("LEX_DeletedObjects", 20)
        classIcons.Add("???", 7)
        classIcons.Add("group", 13)
        classIcons.Add("groupOfNames", 13)
        classIcons.Add("groupOfUniqueNames", 13)
        classIcons.Add("posixGroup", 13)
        classIcons.Add("rfc822MailGroup", 13)
        classIcons.Add("user", 12)
        classIcons.Add("organizationalPerson", 12)
        classIcons.Add("inetOrgPerson", 12)
        classIcons.Add("posixAccount", 12)
        classIcons.Add("person", 12)
        classIcons.Add("contact", 14)
        classIcons.Add("computer", 15)
        classIcons.Add("msExchExchangeServer", 44)
        classIcons.Add("server", 44)
        classIcons.Add("printQueue", 16)
        classIcons.Add("groupPolicyContainer", 18)
        classIcons.Add("domainPolicy", 18)
        classIcons.Add("configuration", 19)
        classIcons.Add("domainDNS", 7)
        ' Printer and printServer also appear in classIcon's dirType 3 branch with the same
        ' indexes, so every dirType gets the same image for them.
        classIcons.Add("Printer", 104)
        classIcons.Add("printServer", 105)

        ' Active Directory Sites and Services
        classIcons.Add("site", iconIdx_ADS)
        classIcons.Add("nTDSDSA", 25)
        classIcons.Add("siteLink", 26)
        classIcons.Add("siteLinkBridge", 26)
        classIcons.Add("subnet", 27)

        'msDNS
        classIcons.Add("dnsZone", 31)
        classIcons.Add("dnsNode", 32)

        'Basic OIDs
        classIcons.Add("wellKnownSID", 62)

        'PSO
        classIcons.Add("msDS-PasswordSettingsContainer", 23)
        classIcons.Add("msDS-PasswordSettings", 23)

        'ms-FRS (Replication)
        classIcons.Add("nTFRSSettings", 30)
        classIcons.Add("nTFRSSubscriber", 30)
        classIcons.Add("nTFRSSubscriptions", 30)
        classIcons.Add("nTFRSMember", 36)

        ' MS DFS
        classIcons.Add("msDFS-Linkv2", 33)
        classIcons.Add("msDFS-Namespacev2", 34)
        classIcons.Add("msDFS-NamespaceAnchor", 35)
        classIcons.Add("dfsConfiguration", 30)
        classIcons.Add("fTDfs", 35)

        ' MS DFSR
        classIcons.Add("msDFSR-LocalSettings", 30)
        classIcons.Add("msDFSR-GlobalSettings", 30)
        classIcons.Add("msDFSR-ReplicationGroup", 34)
        classIcons.Add("msDFSR-Topology", 36)
        classIcons.Add("msDFSR-Member", 36)
        classIcons.Add("msDFSR-ContentSet", 33)
        classIcons.Add("msDFSR-Content", 33)

        ' SMS
        classIcons.Add("mSSMSSite", 37)
        classIcons.Add("mSSMSManagementPoint", 38)

        ' Microsoft Exchange Server Classes
        classIcons.Add("msExchOrganizationContainer", iconIdx_Ex)
        classIcons.Add("exchangeAdminService", iconIdx_Ex)
        classIcons.Add("publicFolder", 40)
        classIcons.Add("msExchAdminGroup", 41)
        classIcons.Add("msExchRoutingGroup", 42)
        classIcons.Add("msExchRoutingSMTPConnector", 43)
        classIcons.Add("msExchInformationStore", 45)
        classIcons.Add("msExchStorageGroup", 45)
        classIcons.Add("msExchPrivateMDB", 46)
        classIcons.Add("msExchPublicMDB", 47)
        classIcons.Add("msExchRecipientPolicy", 48)
        classIcons.Add("msExchAddressListService", 49)
        classIcons.Add("msExchSchemaMapPolicy", 28)
        classIcons.Add("msExchRecipientPolicyContainer", 18)
        classIcons.Add("msExchSystemPolicyContainer", 18)
        classIcons.Add("msExchSystemPolicy", 18)

        classIcons.Add("msExchConnectionAgreement", 29)
        classIcons.Add("addressBookContainer", 50)
        classIcons.Add("msExchOAB", 50)
        classIcons.Add("displayTemplate", 51)
        classIcons.Add("addressTemplate", 51)
        classIcons.Add("protocolCfgSharedServer", 52)
        classIcons.Add("msExchProtocolCfgSharedContainer", 52)
        classIcons.Add("msExchProtocolCfgSMTPContainer", 52)
        classIcons.Add("msExchProtocolCfgHTTPContainer", 52)
        classIcons.Add("msExchProtocolCfgIMAPContainer", 52)
        classIcons.Add("msExchProtocolCfgPOPContainer", 52)

        ' Novell specific Objects
        classIcons.Add("workstation", 15)
        classIcons.Add("ncpserver", iconIdx_Edir)
        classIcons.Add("appApplication", 54)
        classIcons.Add("volume", 55)
        classIcons.Add("ldapGroup", 56)
        classIcons.Add("ldapServer", 56)
        classIcons.Add("queue", 57)
        classIcons.Add("nLSLicenseServer", 58)
        classIcons.Add("nssfsPool", 59)
        classIcons.Add("sASService", 60)
        classIcons.Add("nLSProductContainer", 61)
        classIcons.Add("nDSPKIKeyMaterial", 62)
        classIcons.Add("ndsPredicateStats", 63)
        classIcons.Add("zenWorkstationPackage", 64)
        classIcons.Add("zenContainerPackage", 65)
        classIcons.Add("zendmSearchPolicy", 65)
        classIcons.Add("zenUserPackage", 66)
        classIcons.Add("zenimgWorkstationImage", 67)
        classIcons.Add("zenwmiPrintPolicy", 67)
        classIcons.Add("nCSNetWareCluster", 68)
        classIcons.Add("nDPSBroker", 69)
        classIcons.Add("nDPSManager", 70)
        classIcons.Add("dynamicLocalUserPolicy", 71)
        classIcons.Add("zenwmWorkstationImport", 72)
        classIcons.Add("workstationInventory", 73)
        classIcons.Add("zenimgServerPolicy", 74)
        classIcons.Add("zenwmWorkstationRemoval", 75)
        classIcons.Add("zeninvDictionaryUpdatePolicy", 76)
        classIcons.Add("nTUserPrinter", 77)
        classIcons.Add("zeninvRollUpPolicy", 78)
        classIcons.Add("remoteControlPolicy", 79)
        classIcons.Add("zenlocDatabaseLocationPolicy", 80)
        classIcons.Add("zenServerPackage", 81)
        classIcons.Add("zenwmGroupPolicy", 82)
        classIcons.Add("zenwmZENConfigPolicy", 82)
        classIcons.Add("userExtensiblePolicies", 82)
        classIcons.Add("nTDesktopPreferences", 83)
        classIcons.Add("profile", 84)
        classIcons.Add("sLPScopeUnit", 85)
        classIcons.Add("organizationalRole", 86)
        classIcons.Add("advansysFvConfig", 87)
        classIcons.Add("advansysFvScriptLib", 88)
        classIcons.Add("nDPSPrinter", 89)
        classIcons.Add("zenWorkstationGroup", 90)
        classIcons.Add("groupWisePostOffice", 91)
        classIcons.Add("groupWiseDomain", 92)
        classIcons.Add("aliasObject", 93)
        classIcons.Add("alias", 93)
        classIcons.Add("groupWiseDistributionList", 94)
        classIcons.Add("groupWiseResource", 95)
        classIcons.Add("groupWiseExternalEntity", 96)
        classIcons.Add("Template", 97)
        classIcons.Add("zendmWolService", 98)
        classIcons.Add("nisServer", 99)
        classIcons.Add("nisDomain", 100)
        classIcons.Add("nisNetgroup", 101)
        classIcons.Add("nisObject", 102)
        classIcons.Add("Device", 103)

        'cn=Vendor
        classIcons.Add("Remote-Address", 107)
        'cn=Pub
        classIcons.Add("Public-Folder", 109)
        'cn=Store
        classIcons.Add("MHS-Message-Store", 111)
        classIcons.Add("MHS-Public-Store", 112)

        'ADAM / LDS
        classIcons.Add("Directory-Cfg", 113)

        ' CN=Configuration
        classIcons.Add("Information-Store-Cfg", 114)
        ' The hyphenated class names in this last group use indexes 107 to 122. Of that range 108
        ' and 110 are not in the table, and 106 (iconIdx_E55) is not either; those three come only
        ' from classIcon's dirType 4 branch.
        classIcons.Add("MTA-Cfg", 115)
        classIcons.Add("Site-Addressing", 116)
        classIcons.Add("Encryption-Cfg", 117)
        classIcons.Add("MSFT-DSA", 118)
        classIcons.Add("MTA", 119)
        classIcons.Add("Exchange-Admin-Service", 120)
        classIcons.Add("Protocol-Cfg-Shared-Server", 121)
        classIcons.Add("Protocol-Cfg-IMAP-Server", 121)
        classIcons.Add("Protocol-Cfg-LDAP-Server", 121)
        classIcons.Add("Protocol-Cfg-NNTP-Server", 121)
        classIcons.Add("Protocol-Cfg-POP-Server", 121)
        classIcons.Add("Protocol-Cfg-Shared-Site", 121)
        classIcons.Add("RFC1006-Stack", 122)

    End Sub

    ''' <summary>
    ''' Chooses the image for an object class. Directory-type rules come first, then the classIcons
    ''' table, then iconIdx_Generic (11) for a class that parentLex lists as a container, and 0
    ''' otherwise. Example: 'group' in dirType 2 with dirUserType 1 gives 22, while any other
    ''' combination gives the table's 13. In dirType 2, domainDNS gives 2 instead of the table's 7.
    ''' </summary>
    Public Function classIcon(ByVal oClass As String, ByVal parentLex As lex) As Integer

        If parentLex.dirType = 2 Then

            If oClass = "domainDNS" Then Return 2

            If parentLex.dirUserType = 1 Then
                If oClass = "group" OrElse _
                   oClass = "groupOfNames" OrElse _
                   oClass = "groupOfUniqueNames" OrElse _
                   oClass = "posixGroup" Then Return 22

                If oClass = "user" OrElse _
                   oClass = "inetOrgPerson" OrElse _
                   oClass = "person" OrElse _
                   oClass = "posixAccount" Then Return 21

            End If

        ElseIf parentLex.dirType = 3 Then
            If oClass = "Printer" Then Return 104
            If oClass = "printServer" Then Return 105

        ElseIf parentLex.dirType = 4 Then

            ' dirType 4 overrides three classes with images that the table never returns (106, 108
            ' and 110).
            If oClass = "organizationalPerson" Then Return iconIdx_E55
            If oClass = "groupOfNames" Then Return 108
            If oClass = "computer" Then Return 110

        End If

        ' The checks above use = under Option Compare Text, while the table lookup uses
        ' ciComparer.
        If classIcons.ContainsKey(oClass) Then
            Return classIcons.Item(oClass)
        ElseIf parentLex.containerClasses.Contains(oClass) Then
            Return iconIdx_Generic
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Maps a type code from lex_type or lex_type_editbox to a small image index, with codes that
    ''' share an image grouped together. The DN-like codes 5, 10, 11, 12, 14 and 15, for example,
    ''' all give 5. Unlisted codes, 1005, 1006 and 2001 among them, fall to 0 just like code 0. The
    ''' Integer is returned boxed As Object.
    ''' </summary>
    Public Function attributeIcon(ByVal attrType As Integer) As Object

        Select Case attrType
            Case 6, 23 : Return 1
            Case 1 : Return 2
            Case 2, 3, 1001, 1002, 1003, 1004 : Return 3
            Case 4 : Return 4
            Case 5, 10, 11, 12, 14, 15 : Return 5
            Case 7, 8, 9, 17 : Return 6
            Case 16, 19 : Return 7
            Case 13 : Return 8
            Case 18, 20, 21 : Return 9
            Case 22 : Return 10

            Case 0 : Return 0
            Case Else : Return 0
        End Select

    End Function

    Public Sub fill_LDAPSyntaxes()

        ' 1.3.6.1.1
        LDAPSyntax.Add("1.3.6.1.1.16.1", New Object() {"UUID", 4})

        ' 1.3.6.1.4.1.1466.115.121.1 -> RFC-2252
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.1", New Object() {"ACI Item", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.2", New Object() {"Access Point", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.3", New Object() {"Attribute Type Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.4", New Object() {"Audio", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.5", New Object() {"Binary", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.6", New Object() {"Bit String", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.7", New Object() {"Boolean", 1})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.8", New Object() {"Certificate", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.9", New Object() {"Certificate List", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.10", New Object() {"Certificate Pair", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.11", New Object() {"Country String", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.12", New Object() {"DN", 5})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.13", New Object() {"Data Quality Syntax", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.14", New Object() {"Delivery Method", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.15", New Object() {"String", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.16", New Object() {"DIT Content Rule Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.17", New Object() {"DIT Structure Rule Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.18", New Object() {"DL Submit Permission", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.19", New Object() {"DSA Quality Syntax", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.20", New Object() {"DSE Type", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.21", New Object() {"Enhanced Guide", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.22", New Object() {"Facsimile Telephone Number", 4})
        ' Fax and JPEG get code 22, the code lex_type also gives to G_BitmapAttributesList, and
        ' value_string formats them like binary values.
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.23", New Object() {"Fax", 22})
        ' Generalized Time and UTC Time both map to 7, which value_string converts through
        ' timestring_to_datetime.
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.24", New Object() {"Generalized Time", 7})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.25", New Object() {"Guide", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.26", New Object() {"IA5 String", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.27", New Object() {"Integer", 2})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.28", New Object() {"JPEG", 22})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.54", New Object() {"LDAP Syntax Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.56", New Object() {"LDAP Schema Definition", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.57", New Object() {"LDAP Schema Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.29", New Object() {"Master And Shadow Access Points", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.30", New Object() {"Matching Rule Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.31", New Object() {"Matching Rule Use Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.32", New Object() {"Mail Preference", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.33", New Object() {"MHS OR Address", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.55", New Object() {"Modify Rights", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.34", New Object() {"Name And Optional UID", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.35", New Object() {"Name Form Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.36", New Object() {"Numeric String", 2})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.37", New Object() {"Object Class Description", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.40", New Object() {"Octet String", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.38", New Object() {"OID", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.39", New Object() {"Other Mailbox", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.41", New Object() {"Postal Address", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.42", New Object() {"Protocol Information", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.43", New Object() {"Presentation Address", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.44", New Object() {"Printable String", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.58", New Object() {"Substring Assertion", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.45", New Object() {"Subtree Specification", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.46", New Object() {"Supplier Information", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.47", New Object() {"Supplier Or Consumer", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.48", New Object() {"Supplier And Consumer", 0})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.49", New Object() {"Supported Algorithm", 6})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.50", New Object() {"Telephone Number", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.51", New Object() {"Teletex Terminal Identifier", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.52", New Object() {"Telex Number", 4})
        LDAPSyntax.Add("1.3.6.1.4.1.1466.115.121.1.53", New Object() {"UTC Time", 7})

        ' 1.2.840.113556.1.4 -> Microsoft defined syntaxes
        LDAPSyntax.Add("1.2.840.113556.1.4.903", New Object() {"Object(DN-Binary) {MS}", 10})
        LDAPSyntax.Add("1.2.840.113556.1.4.904", New Object() {"Object(DN-String) {MS}", 11})
        LDAPSyntax.Add("1.2.840.113556.1.4.905", New Object() {"String(Teletext) {MS}", 4})
        ' Large Integer gets code 3, which has no case in value_string, so the number is shown as
        ' it is. Dates and intervals stored as large integers are reached only through the name
        ' lists, as codes 8 and 9.
        LDAPSyntax.Add("1.2.840.113556.1.4.906", New Object() {"Large Integer/Interval {MS}", 3})
        LDAPSyntax.Add("1.2.840.113556.1.4.907", New Object() {"String(NT-Sec-Desc) {MS}", 19})
        LDAPSyntax.Add("1.2.840.113556.1.4.1221", New Object() {"Object(OR-Name) {MS}", 5})
        LDAPSyntax.Add("1.2.840.113556.1.4.1362", New Object() {"String(CaseSensitive) {MS}", 4}) ' Object is Case Sensitive
        ' 2.16.840.1.113719.1.1.5.1.x -> Novell defined syntaxes
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.6", New Object() {"CaseIgnore List {Nov}", 4})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.12", New Object() {"Net Address {Nov}", 6})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.13", New Object() {"Octet List {Nov}", 0})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.14", New Object() {"EMail Address {Nov}", 13})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.15", New Object() {"Path {Nov}", 14})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.16", New Object() {"Replica Pointer {Nov}", 6})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.17", New Object() {"Object ACL {Nov}", 16})
        ' Timestamp gets 17, the 'epoch#a#b' form that value_string turns into a date.
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.19", New Object() {"Timestamp {Nov}", 17})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.22", New Object() {"Counter {Nov}", 2})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.23", New Object() {"Backlink {Nov}", 12})
        LDAPSyntax.Add("2.16.840.1.113719.1.1.5.1.25", New Object() {"Typed Name {Nov}", 15})
        ' 2.5.5.x -> Microsoft attribute syntaxes
        LDAPSyntax.Add("2.5.5.1", New Object() {"Object(DS-DN) {MS}", 5}) 'Object(DS-DN)
        LDAPSyntax.Add("2.5.5.2", New Object() {"String(Object-Identifier) {MS}", 4}) 'OID
        LDAPSyntax.Add("2.5.5.3", New Object() {"String(CaseSensitive) {MS}", 4}) 'Case sensitive string
        LDAPSyntax.Add("2.5.5.4", New Object() {"String(Teletext) {MS}", 4}) 'Teletext
        LDAPSyntax.Add("2.5.5.5", New Object() {"String(IA5/Printable) {MS}", 4}) 'IA5 or printable string
        LDAPSyntax.Add("2.5.5.6", New Object() {"String(Numeric) {MS}", 2}) 'Numeric string (0-9 and space)
        LDAPSyntax.Add("2.5.5.7", New Object() {"Object(DN-Binary) {MS}", 10}) 'DN-Binary
        LDAPSyntax.Add("2.5.5.8", New Object() {"Boolean {MS}", 1}) 'Boolean
        LDAPSyntax.Add("2.5.5.9", New Object() {"Integer {MS}", 2}) 'Integer
        LDAPSyntax.Add("2.5.5.10", New Object() {"String(Octet) {MS}", 6}) 'Octet String
        LDAPSyntax.Add("2.5.5.11", New Object() {"String(Generalized-Time) {MS}", 7}) 'Time/Date
        LDAPSyntax.Add("2.5.5.12", New Object() {"String(Unicode) {MS}", 4}) 'Unicode string
        LDAPSyntax.Add("2.5.5.13", New Object() {"Object(Presentation-Address) {MS}", 4}) 'Presentation Address
        LDAPSyntax.Add("2.5.5.14", New Object() {"Object(DN-String) {MS}", 11}) 'DN-String
        LDAPSyntax.Add("2.5.5.15", New Object() {"String(NT-Sec-Desc) {MS}", 19}) 'NT-Sec-Desc
        LDAPSyntax.Add("2.5.5.16", New Object() {"Large Integer/Interval {MS}", 3}) 'Large Integer
        ' SID gets 18, the code resolve_sids_guids looks for and replaces with 5.
        LDAPSyntax.Add("2.5.5.17", New Object() {"String(SID) {MS}", 18}) 'SID

    End Sub

    ''' <summary>
    ''' Returns the syntax's display name, or the OID itself when the syntax is unknown, so callers
    ''' always get text to show.
    ''' </summary>
    Public Function syntax_Name(ByVal syntax As String) As String
        If LDAPSyntax.ContainsKey(syntax) Then
            Return LDAPSyntax.Item(syntax)(0)
        Else
            Return syntax
        End If
    End Function

    ''' <summary>
    ''' Returns the entry's name for an ADSI type, or the number as text when the type is unknown.
    ''' </summary>
    Public Function attrTypeADSI_Name(ByVal syntax As Integer) As String
        If ADSISyntax.ContainsKey(syntax) Then
            Return ADSISyntax.Item(syntax)(0)
        Else
            Return CStr(syntax)
        End If
    End Function

    ''' <summary>
    ''' Fills LDAPExtendedControl with control OID to display name pairs. Run it once, since Add
    ''' throws on a key already present. The names are display text only and are not parsed anywhere
    ''' in this module.
    ''' </summary>
    Public Sub fill_LDAPExtendedControls()

        LDAPExtendedControl.Add("1.2.840.113556.1.4.319", "Paged Results {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.417", "Show Deleted {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.473", "Sort {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.474", "Sort Response {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.521", "Cross Domain Move {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.528", "Notification {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.529", "Extended DN {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.619", "Lazy Commmit {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.800", "Active Directory {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.801", "Security Descriptor Flag {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.802", "Range Retrieval {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.805", "Tree Delete {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.841", "DirSync {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.970", "Get Statistics {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1338", "Verify Name {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1339", "Domin Scope {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1340", "Search Options {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1341", "RODC User / DCPROMO {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1413", "Permissive Modify {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1504", "Attribute Scoped Query {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1670", "AD V51 (Windows 2003) {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1781", "Fast Bind {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1791", "AD NTLM Signing and Sealing {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1851", "AD LDS / ADAM {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1852", "Quota {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1880", "AD LDS Digest-MD5 {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1907", "Shutdown Notify {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1920", "AD RODC {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1935", "AD V60 (Windows 2008) {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1948", "Range Retrieval NoErr{MS} {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.1974", "Force Update {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.2026", "Input DN {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.2064", "Show Recycled {MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.2065", "Show Deativated Link{MS}")
        LDAPExtendedControl.Add("1.2.840.113556.1.4.2080", "AD V61 (Windows 2008 R2) {MS}")

        LDAPExtendedControl.Add("1.3.6.1.4.1.1466.20037", "Start TLS")
        LDAPExtendedControl.Add("1.3.6.1.4.1.1466.101.119.1", "Dynamic Refresh")
        LDAPExtendedControl.Add("1.3.6.1.4.1.4203.1.11.3", "Who Am I")

        LDAPExtendedControl.Add("2.16.840.1.113730.3.4.9", "Virtual List View {Netscape}")
        LDAPExtendedControl.Add("2.16.840.1.113730.3.4.10", "Virtual List View Response {Netscape}")

    End Sub

    ''' <summary>
    ''' Auth type name -> System.DirectoryServices.Protocols.AuthType value. The names are written
    ''' with one leading capital, the form create_cli_connection gives the /auth value, so every
    ''' method splash_usage lists is found.
    ''' </summary>
    Public Sub fill_LDAPAuthtypeValues()
        ' A new SortedList is made on each call, so unlike the Hashtable fills above this one can
        ' be repeated without duplicate-key errors.
        C_AuthTypeValue = New SortedList
        ' CInt stores each enum value as an Integer, so the reverse table built by
        ' fill_LDAPAuthtypeStrings is keyed by Integer.
        C_AuthTypeValue.Add("Anonymous", CInt(System.DirectoryServices.Protocols.AuthType.Anonymous))
        C_AuthTypeValue.Add("Basic", CInt(System.DirectoryServices.Protocols.AuthType.Basic))
        C_AuthTypeValue.Add("Negotiate", CInt(System.DirectoryServices.Protocols.AuthType.Negotiate))
        C_AuthTypeValue.Add("Ntlm", CInt(System.DirectoryServices.Protocols.AuthType.Ntlm))
        C_AuthTypeValue.Add("Digest", CInt(System.DirectoryServices.Protocols.AuthType.Digest))
        C_AuthTypeValue.Add("Sicily", CInt(System.DirectoryServices.Protocols.AuthType.Sicily))
        C_AuthTypeValue.Add("Dpa", CInt(System.DirectoryServices.Protocols.AuthType.Dpa))
        C_AuthTypeValue.Add("Msn", CInt(System.DirectoryServices.Protocols.AuthType.Msn))
        C_AuthTypeValue.Add("External", CInt(System.DirectoryServices.Protocols.AuthType.External))
        C_AuthTypeValue.Add("Kerberos", CInt(System.DirectoryServices.Protocols.AuthType.Kerberos))
    End Sub

    ''' <summary>
    ''' Value -> name, the reverse of C_AuthTypeValue, plus C_AuthTypeAutoDiscovery (9999, the
    ''' connection's "try Negotiate, then Basic" marker).
    ''' </summary>
    Public Sub fill_LDAPAuthtypeStrings()
        ' Reads C_AuthTypeValue, so fill_LDAPAuthtypeValues must run first. The table is recreated
        ' on each call.
        C_AuthTypeString = New SortedList
        For Each authName As String In C_AuthTypeValue.Keys
            C_AuthTypeString.Add(C_AuthTypeValue(authName), authName)
        Next
        C_AuthTypeString.Add(C_AuthTypeAutoDiscovery, "AutoDiscovery")
    End Sub

    ''' <summary>
    ''' Naming attributes (lower case) that dlg_attributes proposes as the RDN of a new object when
    ''' they are required by its classes; of several the one with the lowest number wins, so
    ''' dcObject's dc goes before organization's o and a person is named by cn rather than uid.
    ''' </summary>
    Public Sub fill_specialRDNLabels()
        ' Recreated on each call, so calling it twice does no harm.
        C_specialRDNLabels = New Hashtable(ciComparer)
        C_specialRDNLabels.Add("dc", 1)
        C_specialRDNLabels.Add("c", 2)
        C_specialRDNLabels.Add("o", 3)
        C_specialRDNLabels.Add("ou", 4)
        C_specialRDNLabels.Add("l", 5)
        C_specialRDNLabels.Add("st", 6)
        C_specialRDNLabels.Add("cn", 7)
        C_specialRDNLabels.Add("uid", 8)
    End Sub

    ''' <summary>
    ''' G_appPath is the program's folder with a trailing separator; the template folders
    ''' (C_filterSubDir, ...) and pipe commands are appended to it directly.
    ''' </summary>
    Public Sub set_app_path()
        G_appPath = Application.StartupPath
        ' A path that already ends in the separator is left as it is, so the separator is never
        ' doubled.
        If Not G_appPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then G_appPath &= System.IO.Path.DirectorySeparatorChar
    End Sub
#End Region

End Module
