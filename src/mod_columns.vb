' Builds and keeps the column layout of the list view on a lex form: which attributes it shows,
' the header texts, the column widths, the per-type attribute tables used for comparing, and a
' sort marker in the header text. build_initial_lst_columns and paint_new_columns both end the
' same way: they trim the global export list to attributes that are still shown, then call
' build_lst_column_hashes, so lstAttrColumns must be filled first. lst_header_name and
' lst_headerattr_name translate between attribute names and header texts and must stay mirror
' images. Widths are saved as a comma list in the registry, one value per attribute set, and
' paint_new_columns reads that list back. Option Compare Text makes every string comparison here
' case-insensitive, including the Select Case in lst_headerattr_name.
Option Compare Text
Module mod_columns

    Public Sub build_initial_lst_columns(ByVal parentLex As lex)
        'Builds the columns based on the lstAttrColumnsStr array.

        Dim newClms() As System.Windows.Forms.ColumnHeader = {parentLex.clm_object}
        Dim columnI As New Windows.Forms.ColumnHeader
        Dim i As Integer
        Dim strFilteredExportFields() As String = {}
        ' Builds a comma list that starts with objectClass and leaves out the ~~objectType~~
        ' pseudo column, e.g. {"~~objectType~~","cn"} gives "objectClass,cn".
        parentLex.lstAttributes = "objectClass"

        For i = 0 To UBound(parentLex.lstAttrColumnsStr)
            If parentLex.lstAttrColumnsStr(i) <> "~~objectType~~" Then
                parentLex.lstAttributes &= "," & parentLex.lstAttrColumnsStr(i)
            End If
        Next

        parentLex.lst.Columns.Clear()
        ' Keys are 1-based positions that match the list column index, because column 0 is the
        ' object column: the attribute at array index 0 gets key 1 and sits in column 1.
        parentLex.lstAttrColumns = New SortedList
        ' Preserve keeps clm_object at index 0 while the array grows to hold the attribute
        ' columns.
        ReDim Preserve newClms(UBound(parentLex.lstAttrColumnsStr) + 1)
        For i = 0 To UBound(parentLex.lstAttrColumnsStr)
            columnI = New Windows.Forms.ColumnHeader
            columnI.Text = lst_header_name(parentLex.lstAttrColumnsStr(i))
            ' Tag keeps the unmarked header text, because addSortArrow rewrites Text;
            ' get_sorted_columnheader_strings reads Tag for that reason.
            columnI.Tag = columnI.Text
            newClms(i + 1) = columnI
            parentLex.lstAttrColumns.Add(parentLex.lstAttrColumns.Count + 1, parentLex.lstAttrColumnsStr(i))
        Next
        parentLex.myColumnsLstChanging = True
        parentLex.lst.Columns.AddRange(newClms)
        ' Takes widths from the saved full or half arrays, which must hold at least as many
        ' entries as there are columns.
        If parentLex.att_bottom = True Then
            For i = 0 To parentLex.lst.Columns.Count - 1
                parentLex.lst.Columns(i).Width = parentLex.myColumnsLstFull(i)
            Next
        Else
            For i = 0 To parentLex.lst.Columns.Count - 1
                parentLex.lst.Columns(i).Width = parentLex.myColumnsLstHalf(i)
            Next
        End If
        parentLex.myColumnsLstChanging = False

        ' Keeps only the export fields whose header text maps back to a shown attribute, in their
        ' original order; the empty array starts with UBound -1, so the first kept field lands at
        ' index 0.
        For i = 0 To UBound(lexv.G_export_filelink)
            If parentLex.lstAttrColumns.ContainsValue(lst_headerattr_name(lexv.G_export_filelink(i))) Then
                ReDim Preserve strFilteredExportFields(UBound(strFilteredExportFields) + 1)
                strFilteredExportFields(UBound(strFilteredExportFields)) = lexv.G_export_filelink(i)
            End If
        Next
        lexv.G_export_filelink = strFilteredExportFields.Clone

        build_lst_column_hashes(parentLex)
    End Sub

    Public Sub build_lst_column_hashes(ByVal parentLex As lex)
        'Builds the type-based column hashes that are used for comaparing.
        parentLex.lst_attr_Octet.Clear()
        parentLex.lst_attr_DN.Clear()
        parentLex.lst_attr_Int.Clear()
        parentLex.lst_attr_Time.Clear()
        parentLex.lst_attr_MSDT.Clear()
        parentLex.lst_attr_MSInterval.Clear()
        parentLex.lst_attr_NovTimer.Clear()
        parentLex.lst_attr_MSSids.Clear()
        parentLex.lst_attr_GUIDs.Clear()

        ' With a schema, lex_type turns the first element of the attribute's schema entry into a
        ' type code that picks the table. Attributes missing from the schema, or with any other
        ' code, go into no table. Only the keys matter; every value is 0.
        If parentLex.gotSchema Then
            For Each attr As String In parentLex.lstAttrColumns.Values
                If attr <> "~~objectType~~" Then
                    If lexv.G_schema(parentLex.schIdx)(6).ContainsKey(attr) Then
                        Select Case lex_type(parentLex.dirType, attr, lexv.G_schema(parentLex.schIdx)(6)(attr)(0))
                            Case 6, 19, 21, 22
                                If Not parentLex.lst_attr_Octet.ContainsKey(attr) Then parentLex.lst_attr_Octet.Add(attr, 0)
                            Case 5
                                If Not parentLex.lst_attr_DN.ContainsKey(attr) Then parentLex.lst_attr_DN.Add(attr, 0)
                            Case 2, 3
                                If Not parentLex.lst_attr_Int.ContainsKey(attr) Then parentLex.lst_attr_Int.Add(attr, 0)
                            Case 7
                                If Not parentLex.lst_attr_Time.ContainsKey(attr) Then parentLex.lst_attr_Time.Add(attr, 0)
                            Case 8
                                If Not parentLex.lst_attr_MSDT.ContainsKey(attr) Then parentLex.lst_attr_MSDT.Add(attr, 0)
                            Case 9
                                If Not parentLex.lst_attr_MSInterval.ContainsKey(attr) Then parentLex.lst_attr_MSInterval.Add(attr, 0)
                            Case 17
                                If Not parentLex.lst_attr_NovTimer.ContainsKey(attr) Then parentLex.lst_attr_NovTimer.Add(attr, 0)
                            Case 18
                                If Not parentLex.lst_attr_MSSids.ContainsKey(attr) Then parentLex.lst_attr_MSSids.Add(attr, 0)
                            Case 23
                                If Not parentLex.lst_attr_GUIDs.ContainsKey(attr) Then parentLex.lst_attr_GUIDs.Add(attr, 0)
                        End Select
                    End If
                End If
            Next attr
        Else
            ' Without a schema, only the two timestamp attributes are recognised, as time values,
            ' whatever their case.
            For Each attr As String In parentLex.lstAttrColumns.Values
                If attr.ToLower = "modifytimestamp" _
                OrElse attr.ToLower = "createtimestamp" Then
                    If Not parentLex.lst_attr_Time.ContainsKey(attr) Then parentLex.lst_attr_Time.Add(attr, 0)
                End If
            Next attr
        End If

    End Sub

    Public Sub paint_new_columns(ByVal parentLex As lex, ByVal clmArray() As System.Windows.Forms.ColumnHeader, ByVal updateList As Boolean)
        'Paints new columns based on the columns array fed to it.  This function will reset to  columns to defaults (evenly distributed)

        Dim iTmp As Integer
        Dim iLen As Integer = clmArray.Length
        Dim i As Integer
        Dim uwCols As Boolean = False
        Dim strColumnWidth As String = ""
        Dim strColumnWidths() As String = {}
        Dim strFilteredExportFields() As String

        ' A single selected item's Tag is kept in focusObj before the items are cleared below.
        If parentLex.lst.SelectedIndices.Count = 1 Then
            parentLex.focusObj = parentLex.lst.Items(parentLex.lst.SelectedIndices.Item(0)).Tag
        End If
        If parentLex.att.Focused Then parentLex.focusNewList = False
        ' The virtual list is emptied before its columns are swapped out.
        parentLex.lst.VirtualListSize = 0
        If parentLex.lst.Items.Count > 0 Then parentLex.lst.Items.Clear()
        parentLex.lstHighWater += 1

        parentLex.myColumnsLstChanging = True
        parentLex.lst.Columns.Clear()
        parentLex.lst.Columns.AddRange(clmArray)

        ' Saved widths are used only when the attribute set has a name and the saved count equals
        ' the new column count: "120,80,80" applies to three columns but is ignored for four.
        If parentLex.lstAttrSet <> "" Then
            If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\ColumnWidths\", parentLex.lstAttrSet, strColumnWidth) Then
                strColumnWidths = Split(strColumnWidth.Trim, ",")
                uwCols = strColumnWidths.Length = iLen
            End If
        End If
        If uwCols Then
            ReDim parentLex.myColumnsLstFull(iLen - 1)
            ReDim parentLex.myColumnsLstHalf(iLen - 1)
            For i = 0 To iLen - 1
                ' The string converts implicitly to Integer, and each width is raised to at least
                ' C_defaultMinimalColumnWidth. Full and half layouts get the same values.
                iTmp = strColumnWidths(i)
                If iTmp < lexv.C_defaultMinimalColumnWidth Then iTmp = lexv.C_defaultMinimalColumnWidth
                parentLex.lst.Columns(i).Width = iTmp
                parentLex.myColumnsLstHalf(i) = iTmp
                parentLex.myColumnsLstFull(i) = iTmp
            Next i
            parentLex.myColumnsLstChanging = False
        Else
            'Set them to the defaults
            iTmp = 0
            For i = 0 To parentLex.myColumnsLstFull.Length - 1
                iTmp += parentLex.myColumnsLstFull(i)
            Next i
            ReDim parentLex.myColumnsLstFull(iLen - 1)
            iTmp = Fix(iTmp / iLen)
            If iTmp < lexv.C_defaultMinimalColumnWidth Then iTmp = lexv.C_defaultMinimalColumnWidth
            For i = 0 To iLen - 1
                parentLex.myColumnsLstFull(i) = iTmp
                ' This condition and the one below are complements, so exactly one of the two
                ' layouts is applied to the visible columns; the other is only stored.
                If parentLex.att_exploded = False Or parentLex.att_bottom = True Then
                    parentLex.lst.Columns(i).Width = iTmp
                End If
            Next i

            iTmp = 0
            For i = 0 To parentLex.myColumnsLstHalf.Length - 1
                iTmp += parentLex.myColumnsLstHalf(i)
            Next i
            ReDim parentLex.myColumnsLstHalf(iLen - 1)
            iTmp = Fix(iTmp / iLen)
            If iTmp < lexv.C_defaultMinimalColumnWidth Then iTmp = lexv.C_defaultMinimalColumnWidth
            For i = 0 To iLen - 1
                parentLex.myColumnsLstHalf(i) = iTmp
                If parentLex.att_exploded And parentLex.att_bottom = False Then
                    parentLex.lst.Columns(i).Width = iTmp
                End If
            Next i
            parentLex.myColumnsLstChanging = False
        End If
        ' ReDim to -1 makes an empty array, so UBound starts at -1 for the appends below.
        ReDim strFilteredExportFields(-1)
        For i = 0 To UBound(lexv.G_export_filelink)
            If parentLex.lstAttrColumns.ContainsValue(lst_headerattr_name(lexv.G_export_filelink(i))) Then
                ReDim Preserve strFilteredExportFields(UBound(strFilteredExportFields) + 1)
                strFilteredExportFields(UBound(strFilteredExportFields)) = lexv.G_export_filelink(i)
            End If
        Next i
        lexv.G_export_filelink = strFilteredExportFields.Clone
        build_lst_column_hashes(parentLex)
        'Sort by the first column
        parentLex.lstSortColumn = 0
        parentLex.lstSortAsc = True
        addSortArrow(parentLex)
        ' With updateList False, the caller must refill the list itself.
        If updateList = True Then parentLex.show_new_lst()
    End Sub

    Public Sub save_column_widths(ByVal parentLex As lex)
        'Saves the current column widths to the registry under the current attribute set.
        Dim i As Integer
        Dim strCols As String = ""

        ' Without an attribute set name there is no registry value to write under.
        If parentLex.lstAttrSet = "" Then Exit Sub      'This happens in LAPS.
        For i = 0 To parentLex.lst.Columns.Count - 1
            ' Produces e.g. "150,150,90" in column index order, not display order, which is the
            ' format paint_new_columns splits; the IIf leaves off the trailing comma.
            strCols &= parentLex.lst.Columns(i).Width.ToString & IIf(i = parentLex.lst.Columns.Count - 1, "", ",")
        Next i
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\ColumnWidths\", parentLex.lstAttrSet, strCols)
    End Sub

    ''' <summary>
    ''' Names not listed are returned unchanged; matching ignores case.
    ''' </summary>
    Public Function lst_header_name(ByVal input As String) As String
        'Converts the specific attribute name to one that is suitable for display as a column header (possibly shorter).
        If input.ToLower = "~~objecttype~~" Then Return "Object type"
        If input.ToLower = "createtimestamp" Then Return "Date created"
        If input.ToLower = "modifytimestamp" Then Return "Date modified"
        If input.ToLower = "creatorsname" Then Return "Creators name"
        If input.ToLower = "modifiersname" Then Return "Modifiers name"
        Return input
    End Function

    ''' <summary>
    ''' Must stay the exact inverse of lst_header_name so a column Tag maps back to its attribute;
    ''' any other text is returned as is.
    ''' </summary>
    Public Function lst_headerattr_name(ByVal input As String) As String
        'Returns the attribute name for a given column header.  This may not match the AD display name for special cases.
        Select Case input
            Case "Object type"
                Return "~~objectType~~"
            Case "Date created"
                Return "createTimestamp"
            Case "Date modified"
                Return "modifyTimestamp"
            Case "Creators name"
                Return "creatorsName"
            Case "Modifiers name"
                Return "modifiersName"
            Case Else
                Return input
        End Select
    End Function

    Public Sub fill_StandardListColumns(ByVal parentLEx As lex)
        'Add columns to list
        parentLEx.lst_standard_columns.Add(0, {"~~objectType~~", parentLEx.ctx_lst_objecttype, parentLEx.mnu_view_field_objecttype})
        parentLEx.lst_standard_columns.Add(1, {"modifyTimestamp", parentLEx.ctx_lst_datemodified, parentLEx.mnu_view_field_datemodified})
        parentLEx.lst_standard_columns.Add(2, {"modifiersName", parentLEx.ctx_lst_modifiersname, parentLEx.mnu_view_field_modifiersname})
        parentLEx.lst_standard_columns.Add(3, {"createTimestamp", parentLEx.ctx_lst_datecreated, parentLEx.mnu_view_field_datecreated})
        parentLEx.lst_standard_columns.Add(4, {"creatorsName", parentLEx.ctx_lst_creatorsname, parentLEx.mnu_view_field_creatorsname})
    End Sub

    Public Sub addSortArrow(ByRef parentLex As lex)
        'Adds a sort arrow
        Dim tmpStr2 As String
        Dim tmpLabel As New Label()
        Dim i As Integer = 1
        Dim tmpStr3 As String = IIf(parentLex.lstSortAsc, "^", "v")
        ' The marker must fit within the sort column's width minus 10 pixels.
        Dim tmpWidth = parentLex.lst.Columns.Item(parentLex.lstSortColumn).Width - 10

        Try
            parentLex.myColumnsLstChanging = True
            ' Removes a trailing "^" or "v" and the padding before it from every header, so only
            ' the sort column ends up marked.
            For i = 0 To parentLex.lst.Columns.Count - 1
                If parentLex.lst.Columns.Item(i).Text.EndsWith("^") _
                OrElse parentLex.lst.Columns.Item(i).Text.EndsWith("v") Then
                    parentLex.lst.Columns.Item(i).Text = parentLex.lst.Columns.Item(i).Text.Substring(0, parentLex.lst.Columns.Item(i).Text.Length - 1).TrimEnd()
                End If
            Next i
            tmpStr2 = parentLex.lst.Columns.Item(parentLex.lstSortColumn).Text
            ' A Label's PreferredWidth is used to measure how wide the text would render.
            tmpLabel.Text = tmpStr2 & " " & tmpStr3
            ' If even one space and the marker do not fit, the header is left unmarked and the
            ' flag is reset before leaving.
            If tmpLabel.PreferredWidth > tmpWidth Then
                parentLex.myColumnsLstChanging = False
                Exit Sub
            End If
            i = 1
            ' Keeps adding spaces until the measured text is wider than the target, so the marker
            ' is pushed toward the right edge.
            While tmpLabel.PreferredWidth <= tmpWidth
                i += 1
                tmpLabel.Text = tmpStr2 & StrDup(i, " ") & tmpStr3
            End While
            parentLex.lst.Columns.Item(parentLex.lstSortColumn).Text = tmpLabel.Text
        Catch ex As Exception
        End Try
        parentLex.myColumnsLstChanging = False
    End Sub

    Public Function get_sorted_columnheader_strings(ByVal parentLex As lex) As String()
        'This sub takes a look at the current attribute set and return a string array with the column strings in the order they appear in the UI.

        Dim tmpArr() As String = {}
        Dim sortKeys As New SortedList
        Dim clmFound As Boolean
        Dim i As Integer

        For Each column As System.Windows.Forms.ColumnHeader In parentLex.lst.Columns
            'Skip the object column
            If column.Tag <> "Object name" Then
                clmFound = False
                For Each attr As String In parentLex.lstAttrColumns.Values
                    If lst_headerattr_name(column.Tag) = attr Then
                        ' Keying by DisplayIndex makes the SortedList return attributes in the
                        ' order the user sees them after dragging columns. A column whose Tag maps
                        ' to no attribute is left out.
                        sortKeys.Add(column.DisplayIndex, attr)
                        clmFound = True
                        Exit For
                    End If
                Next
            End If
        Next column

        ' An empty result gives ReDim to -1, which is an empty array.
        ReDim tmpArr(sortKeys.Keys.Count - 1)
        i = 0
        For Each col As Integer In sortKeys.Keys
            tmpArr(i) = sortKeys(col)
            i += 1
        Next col

        Return tmpArr
    End Function

End Module
