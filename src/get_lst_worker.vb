' Loads the objects under one LDAP container into the list view of the owning lex window, off the
' UI thread, and prepares them as a sorted cache for a virtual list. The constructor registers
' itself by bumping the window's list watermark; DoWork sends a one-level or subtree search, paged
' when a page size is set, and turns each entry into a ListViewItem whose subitems follow the
' configured attribute columns. The Completed handler then sorts the cache, sizes the virtual list
' and restores focus and selection. Any newer worker moves the watermark, which makes an older one
' stop and leave the shared UI alone. Status, progress and cursor updates from the worker thread
' go through Invoke-based setters.
Option Compare Text
Option Explicit On
Option Strict Off

''' <summary>
''' One instance serves one list load; the caller is expected to start workerThread after
''' construction, and DoWork and the Completed handler share the canceled and myShowProgress fields.
''' </summary>
Public Class get_lst_worker
    ''' <summary>
    ''' Progress reporting and cancellation through this BackgroundWorker are both switched off;
    ''' progress goes through the Invoke setters and stopping goes through the watermark comparison.
    ''' </summary>
    Public workerThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set by DoWork on any early exit or error, so the Completed handler jumps straight to its
    ''' cleanup instead of sorting and showing a partial cache.
    ''' </summary>
    Public canceled As Boolean = False
    ''' <summary>
    ''' This worker's ticket number, taken from parentLex.lstHighWater at construction; when it no
    ''' longer equals lstHighWater, a newer load has started and this one must quit.
    ''' </summary>
    Private myWaterMark As Integer
    Private parentLex As lex
    Private ldapBase As String
    Private myShowProgress As Boolean
    ''' <summary>
    ''' Running suffix for subitem names, never reset inside DoWork, so each subitem of this load
    ''' gets a distinct number such as 0, 1, 2 across all items and columns.
    ''' </summary>
    Private subItemNameCounter As Integer = 0

    Public Sub New(ByVal parentVar As lex, ByVal baseVar As String)
        parentLex = parentVar
        ldapBase = baseVar
        ' Incrementing the shared high-water mark and copying it means that creating a second
        ' worker, for example when the user clicks another container quickly, leaves the first one
        ' with a stale myWaterMark.
        parentLex.lstHighWater += 1
        myWaterMark = parentLex.lstHighWater
        workerThread = New System.ComponentModel.BackgroundWorker
        workerThread.WorkerReportsProgress = False
        workerThread.WorkerSupportsCancellation = False
        AddHandler workerThread.DoWork, AddressOf get_lst_worker_DoWork
        AddHandler workerThread.RunWorkerCompleted, AddressOf get_lst_worker_Completed
        ' The wait cursor set here is put back in the Completed handler, or in the DoWork error
        ' paths, only while this worker is still the current one.
        parentLex.lst.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub get_lst_worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim dateVal As Date
        Dim typePrefix As String = ""
        Dim respDirCon As DirectoryServices.Protocols.SearchResponse = Nothing
        Dim controlDirAtt As DirectoryServices.Protocols.DirectoryAttribute = Nothing
        Dim cookieOffset As Integer
        Dim cookieVal As DirectoryServices.Protocols.PageResultRequestControl = Nothing
        ' A page size of zero means one plain search; any other value adds a PageResult control
        ' and loops over pages.
        Dim pageNow As Boolean = parentLex.ldapConInfo.ldapPageSize <> 0
        ' These resets happen before the watermark check, so even a worker that is already
        ' superseded clears lstCache and the hex-column flag.
        parentLex.hexColumnThere = False
        parentLex.lstCache.Clear()
        Dim objectCounter As Integer = 0
        If myWaterMark <> parentLex.lstHighWater Then
            canceled = True
            Exit Sub
        End If
        Try
            ' Scope is Subtree when deep-tree output is on, otherwise OneLevel;
            ' structuralObjectClass is always appended to the comma-separated column attributes so
            ' it comes back with every entry.
            Dim reqDirCon As New DirectoryServices.Protocols.SearchRequest(ldapBase, _
                    parentLex.ldapFilter, _
                    CType(IIf(parentLex.outDeepTree, DirectoryServices.Protocols.SearchScope.Subtree, _
                    DirectoryServices.Protocols.SearchScope.OneLevel), DirectoryServices.Protocols.SearchScope), _
                    Split(parentLex.lstAttributes & ",structuralObjectClass", ",", , CompareMethod.Text))
            add_ldapcontrols(reqDirCon, parentLex.ldapConInfo.ldapControls)
            If pageNow Then
                ' Non-critical, so a server without paging support may still answer instead of
                ' rejecting the whole request.
                cookieVal = New DirectoryServices.Protocols.PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                cookieVal.IsCritical = False
                reqDirCon.Controls.Add(cookieVal)
            End If
            ' Waits in steps of delay100(3) while the attribute pane is busy loading, but stops
            ' waiting as soon as a newer list load takes over.
            Do While parentLex.attWorking AndAlso myWaterMark = parentLex.lstHighWater
                delay100(3)
            Loop
            If myWaterMark <> parentLex.lstHighWater Then
                canceled = True
                Exit Sub
            End If
            Dim lstIndex As Integer = 0
            ' With objectCounter still zero this sets the progress maximum to 1 until the first
            ' page tells how many entries exist.
            set_lst_max(objectCounter + 1)
            set_pgb_visible(True)
            set_lst_progress(0)
            Do
                ' Each pass sends the same request object; on later pages its PageResult control
                ' carries the cookie copied at the end of the loop.
                respDirCon = CType(parentLex.ldapCon.SendRequest(reqDirCon), DirectoryServices.Protocols.SearchResponse)
                If pageNow Then
                    ' The check also yields cookieOffset, which is later used to index
                    ' respDirCon.Controls to read the returned cookie; without that control the
                    ' load cannot continue and is aborted with a dialog.
                    If Not ldapResponse_PGControl_Check(respDirCon, cookieOffset) Then
                        Dim errMsg As New dlg_msgbox("Object read error", _
                                "Could not read object list from container " & vbCrLf & _
                                tailorString(ldapBase, 370) & vbCrLf & _
                                vbCrLf & "No PageResult cookie was returned.", "", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
                                False, False, parentLex, 425, 120, 35)
                        errMsg.ShowDialog()
                        canceled = True
                        Exit Sub
                    End If
                End If
                set_lst_status("Receiving results...")
                objectCounter += respDirCon.Entries.Count
                ' The bar is driven only once more than 50 objects are known; for example, with
                ' pages of 40 the first page shows no progress, and on the second page the maximum
                ' becomes 81 and lstIndex starts counting from 0.
                myShowProgress = objectCounter > 50
                set_lst_objCount("Objects (" & objectCounter & ")")
                If myShowProgress Then set_lst_max(objectCounter + 1)
                For Each obj As DirectoryServices.Protocols.SearchResultEntry In respDirCon.Entries
                    If myWaterMark <> parentLex.lstHighWater Then
                        canceled = True
                        Exit Sub
                    End If
                    If myShowProgress Then
                        Try
                            ' Errors from setting the bar are swallowed, so a value beyond the
                            ' current maximum cannot stop the load.
                            set_lst_progress(lstIndex)
                        Catch
                        End Try
                        lstIndex += 1
                    End If
                    '***** - put all received objects in hash for correct value access
                    Dim attrColHash As Hashtable
                    Try
                        ' The hashtable uses the case-insensitive comparer, so lookups by column
                        ' name match whatever case the server used for attribute names.
                        attrColHash = New Hashtable(ciComparer)
                        For Each controlDirAtt In obj.Attributes.Values
                            'cache attributes with octets as values
                            If Not parentLex.gotSchema AndAlso controlDirAtt.Count > 0 Then
                                If TypeOf controlDirAtt(0) Is Byte() AndAlso Not parentLex.lst_attr_Octet.Contains(controlDirAtt.Name) Then
                                    parentLex.lst_attr_Octet.Add(controlDirAtt.Name, 0)
                                End If
                            End If
                            'first check if any attribute is octet-stringed or well-known and must be displayed in hex
                            Dim hex As Boolean = parentLex.lst_attr_Octet.Contains(controlDirAtt.Name) _
                                OrElse parentLex.lst_attr_MSSids.Contains(controlDirAtt.Name) _
                                OrElse parentLex.lst_attr_GUIDs.Contains(controlDirAtt.Name)
                            Dim croppedAttrName As String
                            Dim attValueArray(-1) As Object
                            If hex Then
                                ' Stays True for the rest of the load once any binary attribute is
                                ' seen, since it is only reset at the start of DoWork.
                                parentLex.hexColumnThere = True    'signals that at least 1 bin att is present, to set the hex checkbox in the menu
                                get_attribute_octets(controlDirAtt, attValueArray, True)
                            Else
                                get_attribute_values(controlDirAtt, attValueArray, True)
                            End If
                            croppedAttrName = controlDirAtt.Name
                            '***** - test for ranged attributes and get full values
                            If croppedAttrName.ToLower.Contains(";range=") Then
                                Dim pos As Integer = croppedAttrName.ToLower.IndexOf(";range=")
                                Dim range As String = croppedAttrName.Substring(pos + 7)
                                croppedAttrName = croppedAttrName.Substring(0, pos)
                                get_full_range _
                                        (parentLex.ldapCon, obj.DistinguishedName, croppedAttrName, range, hex, attValueArray)
                                ' Dropping any earlier entry under the plain name lets the full
                                ' ranged array replace it, because the add below only inserts
                                ' names that are not yet present.
                                If attrColHash.ContainsKey(croppedAttrName) Then attrColHash.Remove(croppedAttrName)
                            End If
                            ' For names seen twice without a range, the first array wins.
                            If Not attrColHash.ContainsKey(croppedAttrName) Then _
                                    attrColHash.Add(croppedAttrName, attValueArray)
                        Next
                    Catch
                        ' Any failure while reading one entry's attributes ends the whole load
                        ' after the dialog, not just that entry.
                        Dim errMsg As New dlg_msgbox("Object read error", _
                                "Could not get attributes from object " & vbCrLf & _
                                tailorString(obj.DistinguishedName, 370) & vbCrLf & vbCrLf & _
                                "Error message:", _
                                "[" & Err.Number & "] " & Trim(Err.Description), MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
                                False, True, parentLex, 425, 205, 60)
                        errMsg.ShowDialog()
                        canceled = True
                        Exit Sub
                    End Try
                    ' Escaped slashes in the distinguished name are unescaped; the result is both
                    ' the item's Tag and the input for its display name.
                    Dim strNewUFN As String = Replace(obj.DistinguishedName, "\/", "/")
                    Dim objClass As String = get_objectClass(parentLex.dirType, attrColHash)
                    Dim newItem As New ListViewItem
                    newItem.Text = lst_name_output(strNewUFN, parentLex.outFriendlyNames, parentLex.outDeepTree, parentLex.outNovDNs)
                    newItem.Tag = strNewUFN
                    newItem.ToolTipText = objClass
                    newItem.ImageIndex = classIcon(objClass, parentLex)
                    ' Exactly one subitem is added per configured column in every branch below, so
                    ' subitem positions keep lining up with the list columns.
                    For Each colIndex As Integer In parentLex.lstAttrColumns.Keys
                        Dim colName As String = CStr(parentLex.lstAttrColumns(colIndex))
                        ' Option Compare Text makes this comparison case-insensitive; the
                        ' pseudo-column shows the class derived from the entry instead of an
                        ' attribute value.
                        If colName = "~~objectType~~" Then
                            Dim newSubItem As New ListViewItem.ListViewSubItem
                            newSubItem.Text = objClass
                            newSubItem.Tag = objClass
                            newItem.SubItems.Add(newSubItem)
                        ElseIf attrColHash.ContainsKey(colName) Then
                            Dim newSubItem As New ListViewItem.ListViewSubItem
                            ' With multi-value display off, a multi-valued column shows a
                            ' placeholder with the value count padded to three digits, for example
                            ' 5 becomes "005", while counts over 99 are shown as they are; the
                            ' full array still goes into the Tag.
                            If Not G_showMultiLst AndAlso attrColHash(colName).Length > 1 Then
                                newSubItem.Text = "_______ [ARRAY] _______ (" & _
                                        IIf(attrColHash(colName).Length > 99, attrColHash(colName).Length, _
                                        Right("00" & attrColHash(colName).Length, 3)) & ")"
                                If parentLex.lst_attr_DN.ContainsKey(colName) Then
                                    ' The type letter chosen here becomes the first character of
                                    ' the subitem Name, with "S" added for DN attributes listed as
                                    ' short-DN attributes.
                                    typePrefix = "N" & IIf(G_AttShortDNsList.ContainsKey(colName), "S", "")
                                ElseIf parentLex.lst_attr_Time.ContainsKey(colName) Then
                                    typePrefix = "T"
                                ElseIf parentLex.lst_attr_MSDT.ContainsKey(colName) Then
                                    typePrefix = "D"
                                ElseIf parentLex.lst_attr_Int.ContainsKey(colName) Then
                                    typePrefix = "I"
                                ElseIf parentLex.lst_attr_Octet.ContainsKey(colName) Then
                                    typePrefix = "H"
                                ElseIf parentLex.lst_attr_MSInterval.ContainsKey(colName) Then
                                    typePrefix = "V"
                                ElseIf parentLex.lst_attr_NovTimer.ContainsKey(colName) Then
                                    typePrefix = "O"
                                ElseIf parentLex.lst_attr_MSSids.ContainsKey(colName) Then
                                    typePrefix = "A"
                                ElseIf parentLex.lst_attr_GUIDs.ContainsKey(colName) Then
                                    typePrefix = "G"
                                Else
                                    typePrefix = ""
                                End If
                            ElseIf attrColHash(colName).Length > 0 Then
                                ' Each branch builds the text as ";value" pieces; for values "a"
                                ' and "b" that is ";a;b", and the leading separator is stripped
                                ' afterwards to give "a;b".
                                Dim valueText As String = ""
                                If parentLex.lst_attr_DN.ContainsKey(colName) Then
                                    typePrefix = "N" & IIf(G_AttShortDNsList.ContainsKey(colName), "S", "")
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        ' With friendly names on and the attribute in the short-DN
                                        ' list, only the bare RDN is shown; otherwise the full DN,
                                        ' or its get_novdn form when that output mode is set.
                                        If parentLex.outFriendlyNames And G_AttShortDNsList.ContainsKey(colName) Then
                                            valueText &= ";" & get_rdn_pure(CStr(attrColHash(colName)(valIndex)))
                                        Else
                                            valueText &= ";" & IIf(parentLex.outNovDNs, _
                                                    get_novdn(CStr(attrColHash(colName)(valIndex))), attrColHash(colName)(valIndex))
                                        End If
                                    Next
                                ElseIf parentLex.lst_attr_Time.ContainsKey(colName) Then
                                    typePrefix = "T"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        ' Values that cannot be parsed as a time are shown
                                        ' unchanged instead of being dropped.
                                        If timestring_to_datetime(CStr(attrColHash(colName)(valIndex)), dateVal, True, parentLex) Then
                                            valueText &= ";" & dateVal
                                        Else
                                            valueText &= ";" & attrColHash(colName)(valIndex)
                                        End If
                                    Next
                                ElseIf parentLex.lst_attr_MSDT.ContainsKey(colName) Then
                                    typePrefix = "D"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        valueText &= ";" & intervalticks_to_datetime_string(CStr(attrColHash(colName)(valIndex)))
                                    Next
                                ElseIf parentLex.lst_attr_Int.ContainsKey(colName) Then
                                    typePrefix = "I"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        valueText &= ";" & attrColHash(colName)(valIndex)
                                    Next
                                ElseIf parentLex.lst_attr_Octet.ContainsKey(colName) Then
                                    typePrefix = "H"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        ' Octet values are shown as spaced hex when hex output is
                                        ' on, otherwise as ASCII, both through the helpers that
                                        ' take a maximum length.
                                        valueText &= ";" & IIf(parentLex.outHex, _
                                                octet_to_hexstr_blank_max(attrColHash(colName)(valIndex)), _
                                                octet_to_ascii_max(attrColHash(colName)(valIndex)))
                                    Next
                                ElseIf parentLex.lst_attr_MSInterval.ContainsKey(colName) Then
                                    typePrefix = "V"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        valueText &= ";" & intervalticks_to_interval_string(CLng(attrColHash(colName)(valIndex)))
                                    Next
                                ElseIf parentLex.lst_attr_NovTimer.ContainsKey(colName) Then
                                    typePrefix = "O"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        ' A value split on "#" into exactly three parts has its
                                        ' first part read as an epoch time, so "E#x#y" shows as
                                        ' the date followed by " #x#y"; any other shape is shown
                                        ' as it stands.
                                        Dim timerParts() As String = Split(CStr(attrColHash(colName)(valIndex)), "#")
                                        If UBound(timerParts) = 2 AndAlso epoch_to_datetime(CUInt(timerParts(0)), dateVal) Then
                                            valueText = valueText & ";" & dateVal & " #" & timerParts(1) & "#" & timerParts(2)
                                        Else
                                            valueText &= ";" & attrColHash(colName)(valIndex)
                                        End If
                                    Next
                                ElseIf parentLex.lst_attr_MSSids.ContainsKey(colName) Then
                                    typePrefix = "A"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        Dim sidString As String = ""
                                        ' SIDs are shown as SID strings unless hex output is on or
                                        ' the conversion fails, in which case the hex form is
                                        ' used.
                                        If Not parentLex.outHex AndAlso sidoctet_to_sidstring(attrColHash(colName)(valIndex), sidString) Then
                                            valueText = valueText & ";" & sidString
                                        Else
                                            valueText &= ";" & octet_to_hexstr_blank_max(attrColHash(colName)(valIndex))
                                        End If
                                    Next
                                ElseIf parentLex.lst_attr_GUIDs.ContainsKey(colName) Then
                                    typePrefix = "G"
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        Dim guidString As String = ""
                                        ' GUIDs fall back to hex only when conversion fails;
                                        ' unlike SIDs, the hex output setting does not affect
                                        ' them.
                                        If Not guidoctet_to_guidstring(attrColHash(colName)(valIndex), guidString) Then
                                            valueText &= ";" & octet_to_hexstr_blank_max(attrColHash(colName)(valIndex))
                                        Else
                                            valueText = valueText & ";" & guidString
                                        End If
                                    Next
                                Else
                                    typePrefix = ""
                                    For valIndex As Integer = 0 To attrColHash(colName).Length - 1
                                        valueText &= ";" & attrColHash(colName)(valIndex)
                                    Next
                                End If
                                If valueText.Length > 0 Then valueText = valueText.Substring(1)
                                newSubItem.Text = valueText
                            Else
                                newSubItem.Text = ""
                            End If
                            ' The raw value array is kept in the Tag so that display and sorting
                            ' can work from the original values instead of the joined text.
                            newSubItem.Tag = attrColHash(colName)
                            ' For example, a time column on the eighteenth subitem of the load is
                            ' named "T17".
                            newSubItem.Name = typePrefix & subItemNameCounter
                            newItem.SubItems.Add(newSubItem)
                            subItemNameCounter += 1
                        Else
                            ' A column the entry does not have still gets an empty subitem, named
                            ' only by the counter, so later columns do not shift left.
                            Dim newSubItem As New ListViewItem.ListViewSubItem
                            newSubItem.Text = ""
                            newSubItem.Tag = ""
                            newSubItem.Name = CStr(subItemNameCounter)
                            newItem.SubItems.Add(newSubItem)
                            subItemNameCounter += 1
                        End If
                    Next
                    ' Items are only cached here; the virtual list reads them from lstCache after
                    ' the Completed handler sets VirtualListSize.
                    parentLex.lstCache.Add(New LstSortWrapper(newItem))
                Next
                ' Without paging the first response is the whole result; with paging an empty
                ' returned cookie marks the last page.
                If Not pageNow Then Exit Do
                If CType(respDirCon.Controls(cookieOffset),  _
                        DirectoryServices.Protocols.PageResultResponseControl).Cookie.Length = 0 Then Exit Do
                ' Sending the server's cookie back in the same request control asks for the next
                ' page.
                cookieVal.Cookie = CType(respDirCon.Controls(cookieOffset), _
                        DirectoryServices.Protocols.PageResultResponseControl).Cookie
            Loop
        Catch oE As DirectoryServices.Protocols.DirectoryOperationException
            ' UI indicators are only reset if no newer load owns them.
            If myWaterMark = parentLex.lstHighWater Then
                set_pgb_visible(False)
                set_lst_status("")
                set_lst_cursor(Cursors.Default)
            End If
            If Not IsNothing(oE.Response) Then
                If oE.Response.ResultCode = DirectoryServices.Protocols.ResultCode.NoSuchObject Then
                    ' A missing container is reported unless the base equals the value at index 11
                    ' of the current schema record, in which case the error passes without a
                    ' dialog.
                    If ldapBase <> G_schema(parentLex.schIdx)(11) Then
                        Dim errMsg As New dlg_msgbox("Object read error", _
                                "Could not read objects from container " & vbCrLf & _
                                tailorString(ldapBase, 375) & vbCrLf & _
                                vbCrLf & _
                                "Container not found. Maybe you should reload your Browser cache by pressing <F5> in the treeview panel.", _
                                "", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, False, False, parentLex, 425, 140, 55)
                        errMsg.ShowDialog()
                    End If
                Else
                    Dim strVar As String = "[" & oE.Response.ResultCode & "] " & oE.Message & vbCrLf & vbCrLf & _
                            oE.Response.ErrorMessage
                    Dim errMsg As New dlg_msgbox("Object read error", _
                            "Could not read objects from container " & vbCrLf & _
                            tailorString(ldapBase, 375) & vbCrLf & _
                            vbCrLf & "Error message:", _
                            strVar, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, _
                            200, 60)
                    errMsg.ShowDialog()
                End If
            Else
                ' The response carries no result code here, so the text comes from the VB Err
                ' object.
                Dim strVar As String = "[" & Err.Number & "] " & Trim(Err.Description)
                Dim errMsg As New dlg_msgbox("Object read error", _
                        "Could not read objects from container " & vbCrLf & _
                        tailorString(ldapBase, 375) & vbCrLf & _
                        vbCrLf & "Error message:", _
                        strVar, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, _
                        200, 60)
                errMsg.ShowDialog()
            End If
            canceled = True
            Exit Sub
        Catch oE As Exception
            If myWaterMark = parentLex.lstHighWater Then
                set_pgb_visible(False)
                set_lst_status("")
                set_lst_cursor(Cursors.Default)
            End If
            ' During shutdown errors are expected as connections close, so no dialog is shown.
            If Not parentLex.isOnShutDown Then
                Dim strVar As String = "[" & Err.Number & "] " & Trim(Err.Description)
                Dim errMsg As New dlg_msgbox("Object read error", _
                        "Could not read objects from container " & vbCrLf & _
                        tailorString(ldapBase, 375) & vbCrLf & _
                        vbCrLf & "Error message:", _
                    strVar, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, parentLex, 425, 200, 60)
                errMsg.ShowDialog()
            End If
            canceled = True
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Touches the form's controls directly, without the Invoke setters; every path ends at
    ''' finishLoad, which always clears isFirstLstLoad.
    ''' </summary>
    Private Sub get_lst_worker_Completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim controlVal As String
        Dim attrColIndex As Integer
        Dim searchHasResult As Boolean = False
        If canceled Then GoTo finishLoad
        If parentLex.searchResultMode Then
            If Not IsNothing(parentLex.parentLex.searchDlgToClose) Then parentLex.parentLex.searchDlgToClose.Close()
            ' A search that finds exactly one object on the first load skips the list:
            ' attrColIndex is still 0 here, so the single cached entry is opened in the parent
            ' window and this window is closed.
            If parentLex.lstCache.Count = 1 And parentLex.isFirstLstLoad Then
                parentLex.parentLex.show_object(CType(parentLex.lstCache(attrColIndex), LstSortWrapper).sortItem.Tag)
                parentLex.disconnect(True)
                parentLex.Close()
                GoTo finishLoad
            Else
                parentLex.Visible = True
                ' The parent's status text is cleared only if it still shows the searching message
                ' set for this search.
                If parentLex.parentLex.lbl_status1.Text = "Searching objects..." Then
                    parentLex.parentLex.lbl_status1.Visible = True
                    parentLex.parentLex.lbl_status1.Text = ""
                End If
            End If
        End If
        Try
            If myShowProgress Then
                ' The bar switches to marquee during sorting only when it was being driven, that
                ' is, for more than 50 objects.
                parentLex.pgb_status2.Style = ProgressBarStyle.Marquee
                parentLex.lbl_status2.Text = "Sorting objects..."
            End If
            ' A failing comparer abandons the display, leaving the list as it was.
            parentLex.lstCache.Sort(0, parentLex.lstCache.Count, _
                        New LstSortWrapper.SortComparer(parentLex.lstSortAsc, parentLex.lstSortColumn, parentLex))
        Catch oE As Exception
            GoTo finishLoad
        End Try
        ' When sorted by name ascending, containers come first; the loop leaves lstKeyJumpStart at
        ' the first non-container index, for example 3 when entries 0 to 2 are containers, or at
        ' Count if all are containers.
        If parentLex.lstSortColumn = 0 AndAlso parentLex.lstSortAsc Then
            Dim lastIndex As Integer = parentLex.lstCache.Count - 1
            For parentLex.lstKeyJumpStart = 0 To lastIndex
                If Not parentLex.containerClasses.Contains(CType(parentLex.lstCache(parentLex.lstKeyJumpStart), LstSortWrapper).sortItem.ToolTipText) Then Exit For
            Next
        Else
            parentLex.lstKeyJumpStart = 0
        End If
        ' Checked again because a newer load may have begun while this one was sorting.
        If myWaterMark <> parentLex.lstHighWater Then GoTo finishLoad
        addSortArrow(parentLex)
        My.Application.DoEvents()
        parentLex.lst.BeginUpdate()
        ' The list is virtual: it is scrolled to the top and cleared before VirtualListSize is set
        ' to the new cache size, inside BeginUpdate and EndUpdate to avoid repeated redraws.
        If parentLex.lst.VirtualListSize > 0 Then parentLex.lst.EnsureVisible(0)
        If parentLex.lst.Items.Count > 0 Then parentLex.lst.Items.Clear()
        parentLex.lst.VirtualListSize = parentLex.lstCache.Count
        parentLex.lst.EndUpdate()
        If C_trial Then
            G_trialCounter += 1
            ' The global counter is shared across loads, so whenever it reaches a multiple of 4
            ' that item's Tag is replaced by "TRIAL", its text is cut to four characters plus the
            ' notice, and all its subitems are blanked.
            For attrColIndex = 0 To parentLex.lstCache.Count - 1
                Dim cacheItem As LstSortWrapper = CType(parentLex.lstCache(attrColIndex), LstSortWrapper)
                G_trialCounter += 1
                If C_trial AndAlso G_trialCounter Mod 4 = 0 Then
                    cacheItem.sortItem.Tag = "TRIAL"
                    cacheItem.sortItem.ForeColor = Color.OrangeRed
                    Dim oldText As String = cacheItem.sortItem.Text
                    If oldText.Length > 4 Then oldText = oldText.Substring(0, 4) & "..."
                    cacheItem.sortItem.Text = oldText & "  >>> Trial Version Limitation"
                    For subItem As Integer = cacheItem.sortItem.SubItems.Count - 1 To 1 Step -1
                        cacheItem.sortItem.SubItems(subItem).Text = ""
                        cacheItem.sortItem.SubItems(subItem).Tag = New String() {""}
                    Next
                End If
                cacheItem = Nothing
            Next
        End If
        If parentLex.lstCache.Count > 0 Then
            ' A pending focus object is matched against the full DN tag when it contains "=",
            ' otherwise against the get_novdn form of each tag; the first match is selected,
            ' focused, scrolled into view and added to the MRU list.
            If parentLex.focusObj <> "" Then
                For attrColIndex = 0 To parentLex.lstCache.Count - 1
                    Dim cacheItem As LstSortWrapper = CType(parentLex.lstCache(attrColIndex), LstSortWrapper)
                    controlVal = IIf(parentLex.focusObj.Contains("="), cacheItem.sortItem.Tag, get_novdn(CStr(cacheItem.sortItem.Tag)))
                    If controlVal = parentLex.focusObj Then
                        searchHasResult = True
                        parentLex.lst.Items(attrColIndex).Selected = True
                        parentLex.lst.Items(attrColIndex).Focused = True
                        parentLex.lst.Items(attrColIndex).EnsureVisible()
                        If parentLex.focusNewList Then parentLex.lst.Focus()
                        parentLex.mru_add(cacheItem.sortItem.Tag)
                        Exit For
                    End If
                    cacheItem = Nothing
                Next
                ' Without a match the first row is selected so the list always has a selection
                ' when it has items.
                If Not searchHasResult Then
                    parentLex.lst.Items(0).Focused = True
                    parentLex.lst.Items(0).Selected = True
                End If
                ' The focus request is used up, and focusing the list goes back to its default for
                ' the next load.
                parentLex.focusObj = ""
                parentLex.focusNewList = True
            Else
                parentLex.lst.Items(0).Focused = True
                parentLex.lst.Items(0).Selected = True
            End If
        End If
finishLoad:
        parentLex.isFirstLstLoad = False
        ' Progress bar, status text and cursor belong to the current load, so a superseded worker
        ' leaves them to its successor.
        If myWaterMark = parentLex.lstHighWater Then
            parentLex.pgb_status2.Visible = False
            parentLex.pgb_status2.Style = ProgressBarStyle.Continuous
            parentLex.lbl_status2.Text = ""
            parentLex.lbl_status2.Visible = False
            parentLex.lst.Cursor = Cursors.Default
        End If
        ' A window held topmost during the load is released once the list is filled.
        If Not IsNothing(parentLex.topMostAtt) Then
            parentLex.topMostAtt.TopMost = False
            parentLex.topMostAtt = Nothing
            parentLex.lst.HideSelection = False 'workaround to prevent hiding a bug
        End If
    End Sub

    ''' <summary>
    ''' Each setter below calls itself again through Invoke when on the worker thread and changes
    ''' the control only on the UI thread; this one, like set_lst_max, runs even when the status bar
    ''' is off.
    ''' </summary>
    Public Sub set_lst_objCount(ByVal strVar As String)
        If parentLex.InvokeRequired Then
            Dim myDelegate As New delegate_string(AddressOf Me.set_lst_objCount)
            parentLex.Invoke(myDelegate, New Object() {strVar})
        Else
            parentLex.lbl_lst.Text = strVar
            parentLex.Update()
        End If
    End Sub

    Public Sub set_lst_status(ByVal strVar As String)
        ' When the window has no status bar, status, progress and bar-visibility updates are
        ' skipped entirely.
        If Not parentLex.statusBar Then Exit Sub
        If parentLex.InvokeRequired Then
            Dim myDelegate As New mod_helper.delegate_string(AddressOf Me.set_lst_status)
            parentLex.Invoke(myDelegate, New Object() {strVar})
        Else
            parentLex.lbl_status2.Text = strVar
            parentLex.Update()
        End If
    End Sub

    Private Sub set_lst_progress(ByVal intvar As Integer)
        If Not parentLex.statusBar Then Exit Sub
        If parentLex.InvokeRequired Then
            Dim myDelegate As New delegate_integer(AddressOf Me.set_lst_progress)
            parentLex.Invoke(myDelegate, New Object() {intvar})
        Else
            ' The value must lie between the bar's minimum and maximum, which is why the progress
            ' call in DoWork is wrapped in an empty catch.
            parentLex.pgb_status2.Value = intvar
        End If
    End Sub

    Private Sub set_lst_max(ByVal intvar As Integer)
        If parentLex.InvokeRequired Then
            Dim myDelegate As New delegate_integer(AddressOf Me.set_lst_max)
            parentLex.Invoke(myDelegate, New Object() {intvar})
        Else
            parentLex.pgb_status2.Maximum = intvar
        End If
    End Sub

    Private Sub set_pgb_visible(ByVal bool As Boolean)
        If Not parentLex.statusBar Then Exit Sub
        If parentLex.InvokeRequired Then
            Dim myDelegate As New delegate_boolean(AddressOf Me.set_pgb_visible)
            parentLex.Invoke(myDelegate, New Object() {bool})
        Else
            parentLex.pgb_status2.Visible = bool
        End If
    End Sub

    Private Sub set_lst_cursor(ByVal cursor As Cursor)
        ' Asks the list control rather than the form whether marshalling is needed, but invokes
        ' through the form, which shares the UI thread.
        If parentLex.lst.InvokeRequired Then
            Dim myDelegate As New mod_helper.delegate_cursor(AddressOf Me.set_lst_cursor)
            parentLex.Invoke(myDelegate, New Object() {cursor})
        Else
            parentLex.lst.Cursor = cursor
        End If
    End Sub

    Private Sub set_lst_beginupdate()
        ' Marshals with an empty argument array because the delegate takes no parameters.
        If parentLex.lst.InvokeRequired Then
            Dim myDelegate As New mod_helper.delegate_no_var(AddressOf Me.set_lst_beginupdate)
            parentLex.Invoke(myDelegate, New Object() {})
        Else
            parentLex.lst.BeginUpdate()
        End If
    End Sub
End Class
