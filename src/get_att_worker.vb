' Loads the attributes of one directory object on a BackgroundWorker and shows them in a ListView
' and, in a lexatt window outside compare mode, as formatted rich text. The constructor takes a
' snapshot of the connection, schema index and display options from either the main lex form or a
' lexatt window. DoWork runs base-scope LDAP reads through get_atts, which passes each response to
' fill_atts; fill_atts builds ListViewItems into sortArray and text blocks into textOutput.
' Completed then sorts the rows and shows them on the UI thread. A watermark copied from the
' parent's attHighWater lets every stage stop once a newer load has started. Option Compare Text
' makes this file's = and <> string comparisons case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal
Imports System.DirectoryServices.Protocols

Public Class get_att_worker

    ''' <summary>
    ''' Callers start a load with workerThread.RunWorkerAsync(). The constructor wires DoWork and
    ''' Completed to it, and switches off both progress reporting and cancellation through the
    ''' worker itself.
    ''' </summary>
    Public workerThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set by DoWork when get_atts returns False. Completed then shows nothing and only releases
    ''' the busy flag, the cursor and the status label.
    ''' </summary>
    Public canceled As Boolean = False

    ''' <summary>
    ''' True when a lexatt window was passed to the constructor. It chooses between lexatt and lex
    ''' members everywhere in this class.
    ''' </summary>
    Dim ownWindow As Boolean
    ''' <summary>
    ''' Copy of the parent's attHighWater taken at construction. Whenever the parent's current value
    ''' differs from it, a newer load has started, so this one returns False and leaves the cursor
    ''' to that newer load.
    ''' </summary>
    Dim myWaterMark As Integer
    Dim parentLex As lex
    Dim parentAtt As lexatt
    Dim parentList As ListView
    Dim parentForm As Form
    Dim ldapCon As LdapConnection
    Dim ldapConInfo As LdapConnectionInfo
    Dim objDN, objClass As String
    ''' <summary>
    ''' currentMustAttribs and currentExplicitOps are filled from the schema in DoWork. rangeOpAttrs
    ''' collects the base names of ranged attributes already processed, so later ranged parts of the
    ''' same name in one response are skipped. All three use ciComparer for their keys.
    ''' </summary>
    Dim currentMustAttribs, currentExplicitOps, rangeOpAttrs As New Hashtable(ciComparer)
    ''' <summary>
    ''' Key into the schema's class table, set by get_attributes_fromClass. fill_atts uses it to
    ''' list the attributes expected for the object when empty placeholder rows are wanted.
    ''' </summary>
    Dim classMultiString As String = ""
    ''' <summary>
    ''' Final attribute count, including placeholder rows. Completed shows it in the status strip or
    ''' in the main form's label.
    ''' </summary>
    Dim objAttrCount As Integer = 0
    Dim focusOffset As Integer
    Dim focusCmp As Boolean
    Dim cmpMode As Boolean
    Dim cmpRight As Boolean
    Dim useSchema As Boolean
    ''' <summary>
    ''' Index into G_schema for the connection in use. The no-schema path checks schIdx &gt;= 0
    ''' before it reads G_schema at all.
    ''' </summary>
    Dim schIdx As Integer
    ''' <summary>
    ''' Running total of value sizes. It appears as "Object size" in the text output header.
    ''' </summary>
    Dim allSize As Integer = 0
    ''' <summary>
    ''' AttSortWrapper items that fill_atts builds on the worker thread. Only Completed, on the UI
    ''' thread, adds their items to the ListView.
    ''' </summary>
    Dim sortArray As New ArrayList
    Dim sortColumn As Integer
    Dim sortAsc As Boolean
    ''' <summary>
    ''' When True, rows whose values differ from the snapshot kept in parentList.Tag get
    ''' G_changedColor.
    ''' </summary>
    Dim checkChanged As Boolean
    ''' <summary>
    ''' Raw value arrays keyed by attribute name. At the end of fill_atts they are cloned into
    ''' parentList.Tag as the snapshot that the next load's check_changed compares against.
    ''' </summary>
    Dim tempValues As New Hashtable(ciComparer)
    Dim outText, outHex, outFriendlyNames, outNovDNs, outMulti As Boolean
    Public widthOut As Integer
    Dim outFilled, outOnlyValues As Boolean
    Dim statusLabel As Label
    Dim statusStripLabel As ToolStripStatusLabel
    Dim oldLabelText As String = ""
    ''' <summary>
    ''' One text block per attribute, keyed by name. Because this is a SortedList, Completed writes
    ''' the blocks in key order, whatever the ListView's sort column or direction.
    ''' </summary>
    Dim textOutput As New SortedList
    Dim textOutputHeader As String

    ''' <summary>
    ''' Sub-item index of the size column. It is 3 when longOut puts a type column after the value
    ''' column, otherwise 2. Its Tag carries {attType, syntaxName} for each row.
    ''' </summary>
    Public CLM_SIZE As Integer
    ''' <summary>
    ''' True only for schema-based loads outside compare mode. It adds the type column and the four
    ''' flag columns to each row.
    ''' </summary>
    Public longOut As Boolean

    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr


    ''' <summary>
    ''' Takes a snapshot of everything the worker needs, so later option changes on the form do not
    ''' affect a running load. With no lexatt it works on the main lex form's att list. With a
    ''' lexatt it uses the right-hand (Re) connection set only when in compare mode with
    ''' cmpRightVar, and the left-hand (Li) set otherwise. It also marks the parent busy and keeps
    ''' the current status text for handleStatusLabelExit.
    ''' </summary>
    Public Sub New(ByVal pLex As lex, _
                   ByVal pAtt As lexatt, _
                   ByVal objDNVar As String, _
                   ByVal objClassVar As String, _
                   ByVal checkChangedVar As Boolean, _
                   ByVal cmpModeVar As Boolean, _
                   ByVal cmpRightVar As Boolean, _
                   ByVal focusOffsetVar As Integer, _
                   ByVal focusCmpVar As Boolean)


        workerThread = New BackgroundWorker
        workerThread.WorkerReportsProgress = False
        workerThread.WorkerSupportsCancellation = False

        AddHandler workerThread.DoWork, AddressOf Me.get_att_worker_DoWork
        AddHandler workerThread.RunWorkerCompleted, AddressOf Me.get_att_worker_Completed

        parentLex = pLex
        parentAtt = pAtt
        objDN = objDNVar
        objClass = objClassVar
        cmpMode = cmpModeVar
        cmpRight = cmpRightVar
        focusOffset = focusOffsetVar
        focusCmp = focusCmpVar

        If IsNothing(parentAtt) Then
            ownWindow = False
            parentForm = parentLex
            schIdx = parentLex.schIdx
            ldapCon = parentLex.ldapCon
            ldapConInfo = parentLex.ldapConInfo
            ' Schema output is used only for a real object. An empty class or rootDSE is always
            ' read without schema, whatever attUseSchema says.
            useSchema = CBool(objClass <> "" AndAlso objClass <> "rootDSE" AndAlso parentLex.attUseSchema)
            myWaterMark = parentLex.attHighWater
            ' Change highlighting is dropped while a previous load is still marked as working.
            ' Just below it is also dropped when attObj names another object, so colours only ever
            ' compare successive loads of the same object.
            checkChanged = CBool(checkChangedVar AndAlso Not parentLex.attWorking)
            ' Stays True until Completed clears it. Both success and failure paths of Completed
            ' clear it.
            parentLex.attWorking = True
            statusLabel = parentLex.lbl_status2
            ' Kept so handleStatusLabelExit can put the label back after the load.
            If Not IsNothing(statusLabel.Text) Then oldLabelText = statusLabel.Text
            statusLabel.Visible = True

            parentLex.att.Cursor = Cursors.WaitCursor
            If parentLex.attObj <> objDN Then checkChanged = False
            parentLex.attObj = objDN
            parentLex.attObjClass = objClass
            parentList = parentLex.att

            outText = parentLex.outText
            outHex = parentLex.outHex
            outFriendlyNames = parentLex.outFriendlyNames
            outNovDNs = parentLex.outNovDNs
            outMulti = parentLex.outMulti
            ' Byte width per line passed to printout_hex. The main form always uses 32 here.
            widthOut = 32
            outFilled = parentLex.outFilled
            outOnlyValues = False
            sortAsc = parentLex.attSortAsc
            sortColumn = parentLex.attSortColumn

        Else
            ownWindow = True
            parentForm = parentAtt

            If cmpMode AndAlso cmpRight Then
                schIdx = parentAtt.schIdxRe
                ldapCon = parentAtt.ldapConRe
                ldapConInfo = parentAtt.ldapConInfoRe
                useSchema = CBool(objClass <> "" AndAlso objClass <> "rootDSE" AndAlso parentAtt.attUseSchemaRe)

            Else
                schIdx = parentAtt.schIdxLi
                ldapCon = parentAtt.ldapConLi
                ldapConInfo = parentAtt.ldapConInfoLi
                useSchema = CBool(objClass <> "" AndAlso objClass <> "rootDSE" AndAlso parentAtt.attUseSchemaLi)
            End If

            myWaterMark = parentAtt.attHighWater
            ' Same busy rule as for the main form. This path never compares attObj, so only the
            ' busy flag switches highlighting off.
            checkChanged = CBool(checkChangedVar AndAlso Not parentAtt.attWorking)
            parentAtt.attWorking = True
            statusStripLabel = parentAtt.lbl_status
            If Not IsNothing(statusStripLabel.Text) Then oldLabelText = statusStripLabel.Text
            statusStripLabel.Visible = True

            outHex = pAtt.outHex
            outFriendlyNames = pAtt.outFriendlyNames
            outNovDNs = pAtt.outNovDNs
            outMulti = pAtt.outMulti
            outFilled = pAtt.outFilled

            ' Compare mode fixes text output off, width 32 and ascending name sort, so the left
            ' and right lists are built with the same settings.
            If cmpMode Then
                parentList = CType(IIf(cmpRight, parentAtt.attRe, parentAtt.attLi), ListView)
                outText = False
                widthOut = 32
                outOnlyValues = False
                sortAsc = True
                sortColumn = 0
                parentList.Cursor = Cursors.WaitCursor

            Else
                parentList = parentAtt.attLi
                outText = pAtt.outText
                widthOut = pAtt.widthOut
                outOnlyValues = pAtt.outOnlyValues
                sortAsc = pAtt.attSortAsc
                sortColumn = pAtt.attSortColumn
                parentList.Cursor = Cursors.WaitCursor
                parentAtt.txtatt.Cursor = Cursors.WaitCursor
                parentAtt.txtDummy.Cursor = Cursors.WaitCursor
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs on the worker thread. With a schema, it gets the object's classes, derives the may and
    ''' must lists from them, and requests the may list. Without a schema, it asks for all
    ''' attributes; for rootDSE a second request then covers the listed operational names that the
    ''' first pass did not return. Any get_atts result of False sets canceled, which Completed
    ''' checks.
    ''' </summary>
    Private Sub get_att_worker_DoWork(ByVal sender As System.Object, _
                                      ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim currentMayAttribs() As String = Nothing
        Dim currentClasses() As String = Nothing
        ' Zero-length attribute list. Per LDAP, an empty list in a search request asks the server
        ' for all user attributes.
        Dim negativeAttributeSearch(-1) As String
        Dim rootDSEOperational As Boolean

        status_output("Getting attributes...")
        If ownWindow Then
            ' When text output is off, the TEXT label is disabled and cleared during the load.
            ' Completed enables it again and sets its text back.
            If Not outText Then
                set_att_statusstrip_enable(parentAtt.lbl_text, False, parentAtt.stp_bottom)
                set_att_statusstrip(parentAtt.lbl_text, "", parentAtt.stp_bottom)
            End If
        Else
            set_att_objCount("Attributes")
        End If

        If useSchema Then
            ' CLM_SIZE must match the columns fill_atts creates: 3 when longOut adds the type
            ' column, 2 otherwise.
            longOut = Not cmpMode
            CLM_SIZE = CInt(IIf(longOut, 3, 2))
            ' These two schema helpers supply the class list, the may, must and
            ' explicit-operational lists, and classMultiString, which fill_atts relies on.
            get_classes_fromObj(objDN, objClass, schIdx, ldapCon, True, parentForm, currentClasses)
            get_attributes_fromClass(currentClasses, schIdx, False, ldapConInfo, currentMayAttribs, currentMustAttribs, currentExplicitOps, classMultiString)
            canceled = Not get_atts(currentMayAttribs, True)

        Else
            useSchema = False
            longOut = False
            CLM_SIZE = 2
            ' This pass uses cancelOnError False. A failed read shows its dialog but still returns
            ' True, so the rootDSE pass below can run. Only an outdated load or a failure inside
            ' fill_atts stops here.
            If Not get_atts(negativeAttributeSearch, False) Then
                canceled = True
                Exit Sub
            End If

            ' Operational attributes are not part of an all-user-attributes read. Each name in
            ' C_rootDSEOperationals with no row yet in sortArray (compared via LCase) is collected
            ' and requested in a second, explicit read that cancels on error.
            If objClass = "rootDSE" Then
                ReDim currentMayAttribs(-1)
                For counter = 0 To C_rootDSEOperationals.Length - 1
                    rootDSEOperational = False
                    For i = 0 To sortArray.Count - 1
                        If LCase(C_rootDSEOperationals(counter)) = LCase(CType(sortArray(i), AttSortWrapper).sortItem.Text) Then
                            rootDSEOperational = True
                            Exit For
                        End If
                    Next
                    If Not rootDSEOperational Then
                        ' Grows the array by one slot. The first pass goes from upper bound -1 to
                        ' 0, giving one element.
                        ReDim Preserve currentMayAttribs(UBound(currentMayAttribs) + 1)
                        currentMayAttribs(UBound(currentMayAttribs)) = C_rootDSEOperationals(counter)
                    End If
                Next
                canceled = Not get_atts(currentMayAttribs, True)
            End If
        End If
        status_output("")
    End Sub


    ''' <summary>
    ''' Runs on the thread that started the worker, where controls may be touched. It fills
    ''' parentList from sortArray and, for a non-compare lexatt window, builds and colours the rich
    ''' text. It then updates the counts, starts the right-hand load in compare mode, restores focus
    ''' and scroll position, and finally releases attWorking.
    ''' </summary>
    Private Sub get_att_worker_Completed(ByVal sender As Object, _
                                         ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)


        Dim newItem As ListViewItem = Nothing
        Dim T, N, PN As Integer
        Dim checkedBaseEX As String = ""
        Dim repaint As Boolean = False

        ' After a cancel or an exception in DoWork nothing is shown. The busy flag is cleared, but
        ' the wait cursor is reset only if no newer load has started, because a newer load set its
        ' own cursor.
        If canceled OrElse Not IsNothing(e.Error) Then
            If ownWindow Then
                parentAtt.attWorking = False
            Else
                parentLex.attWorking = False
            End If

            If ownWindow Then
                If myWaterMark = parentAtt.attHighWater Then parentList.Cursor = Cursors.Default
            Else
                If myWaterMark = parentLex.attHighWater Then parentList.Cursor = Cursors.Default
            End If
            handleStatusLabelExit()
            Exit Sub
        End If


        ' While the rich text is rebuilt, txtatt is taken out of pnl_left and txtDummy is put into
        ' cell (0, 2). The two are swapped back after text output.
        If ownWindow AndAlso outText Then
            parentAtt.pnl_left.Controls.Remove(parentAtt.txtatt)
            parentAtt.pnl_left.Controls.Add(parentAtt.txtDummy, 0, 2)
        End If

        If Not G_attDontSort Then
            status_output("Sorting attributes...")
            ' The comparer gets CLM_SIZE so it can find the size column in rows of either width.
            sortArray.Sort(0, sortArray.Count, New AttSortWrapper.SortComparer(sortAsc, sortColumn, CLM_SIZE))
        End If

        parentList.BeginUpdate()
        parentList.Items.Clear()

        'Adding items to List
        For PN = 0 To sortArray.Count - 1
            ' When rows are sorted by name and values are shown one per line, a bold header row
            ' tagged 40 goes before the first row of each name whose Tag has bit 8 set, and those
            ' rows are indented. checkedBaseEX holds the last name seen, so three consecutive rows
            ' of one name share a single header; this relies on the name sort keeping them
            ' adjacent.
            If sortColumn = 0 Then
                If outMulti OrElse parentLex.attExpandedLines.ContainsKey(CType(sortArray(PN), AttSortWrapper).sortItem.Text) Then
                    If (CType(sortArray(PN), AttSortWrapper).sortItem.Tag And 8) <> 0 Then
                        If checkedBaseEX <> CType(sortArray(PN), AttSortWrapper).sortItem.Text Then
                            newItem = New ListViewItem
                            newItem.ImageIndex = CType(sortArray(PN), AttSortWrapper).sortItem.ImageIndex
                            newItem.Text = CType(sortArray(PN), AttSortWrapper).sortItem.Text
                            newItem.SubItems.AddRange(New String() {"", "", ""})
                            If useSchema Then newItem.SubItems.AddRange(New String() {"", "", "", ""})
                            newItem.Tag = 40
                            newItem.Font = C_font_system_bold
                            parentList.Items.Add(newItem)
                        End If
                        CType(sortArray(PN), AttSortWrapper).sortItem.IndentCount = 1
                    End If
                    checkedBaseEX = CType(sortArray(PN), AttSortWrapper).sortItem.Text
                End If
            End If
            parentList.Items.Add(CType(sortArray(PN), AttSortWrapper).sortItem)
        Next

        ' EndUpdate and DoEvents run only while the form is still open; a second EndUpdate follows
        ' near the end.
        If parentForm.Visible Then
            parentList.EndUpdate()
            My.Application.DoEvents()
        End If

        'Text Output
        If ownWindow And Not cmpMode Then
            status_output("Creating text output...")
            Dim textOutFinal As String = objDN & vbCrLf & textOutputHeader
            For Each ATTRNAME As String In textOutput.Keys
                textOutFinal &= vbCrLf & textOutput.Item(ATTRNAME)
            Next
            parentAtt.txtatt.Text = textOutFinal

            'Fill Colors
            parentAtt.txtatt.Select(0, Len(objDN))
            parentAtt.txtatt.SelectionFont = C_font_system_bold
            parentAtt.txtatt.SelectionColor = G_attTextColor

            ' Walks the separators. T is the current position, N the next separator, and PN the
            ' end of the name line. The loop ends when no separator is left or the window has been
            ' closed. DoEvents keeps the window responsive and lets such a close take effect.
            T = parentAtt.txtatt.Text.IndexOf("________________________________________________________________________________", 1)
            While T <> -1 AndAlso parentForm.Visible

                My.Application.DoEvents()

                ' Skips the 80 underscores and one line-break character, so T is at the attribute
                ' name. That line, up to the next carriage return, is made bold.
                T += Len("________________________________________________________________________________") + 1

                PN = parentAtt.txtatt.Find(vbCr, T, RichTextBoxFinds.MatchCase)
                parentAtt.txtatt.Select(T, PN - T)
                parentAtt.txtatt.SelectionFont = C_font_system_bold
                parentAtt.txtatt.SelectionColor = G_attTextColor

                N = parentAtt.txtatt.Find("________________________________________________________________________________", T, RichTextBoxFinds.None)
                ' Find returns -1 when no "Value:" follows, which makes T equal 6. Otherwise
                ' adding 7 skips "Value:" and its space; for example, "Value:" at position 500
                ' gives T = 507, the first value character.
                T = parentAtt.txtatt.Find("Value:", T, RichTextBoxFinds.MatchCase) + 7

                ' Value text is coloured only when "Value:" lies before the next separator, or no
                ' separator follows. Placeholder blocks end in "No Value" without a colon, so
                ' their search lands in a later block, past N, and they get no Courier span.
                If T <> 6 And (T < N Or N = -1) Then
                    N = parentAtt.txtatt.Find("________________________________________________________________________________", T, RichTextBoxFinds.None)
                    ' For the last block, Courier runs to the end of the text and T = -1 ends the
                    ' loop. Otherwise the next pass starts at the following separator.
                    If N = -1 Then
                        N = Len(parentAtt.txtatt.Text)
                        parentAtt.txtatt.Select(T, N - T)
                        parentAtt.txtatt.SelectionFont = C_font_courier
                        parentAtt.txtatt.SelectionColor = G_attTextColor
                        T = -1
                    Else
                        parentAtt.txtatt.Select(T, N - T)
                        parentAtt.txtatt.SelectionFont = C_font_courier
                        parentAtt.txtatt.SelectionColor = G_attTextColor
                        T = N
                    End If
                Else
                    T = N
                End If

            End While

            ' Puts txtatt back in place of txtDummy, undoing the swap made before the list was
            ' filled.
            If outText Then
                parentAtt.pnl_left.Controls.Remove(parentAtt.txtDummy)
                parentAtt.pnl_left.Controls.Add(parentAtt.txtatt, 0, 2)
            End If

        End If

        handleStatusLabelExit()
        ' Enables the TEXT label again and shows the final attribute count in the status strip.
        If ownWindow Then
            set_att_statusstrip_enable(parentAtt.lbl_text, True, parentAtt.stp_bottom)
            set_att_statusstrip(parentAtt.lbl_text, "TEXT", parentAtt.stp_bottom)
            set_att_statusstrip(statusStripLabel, objAttrCount & " Attributes", parentAtt.stp_bottom)
            parentAtt.txtatt.Cursor = Cursors.IBeam
        Else
            ' An empty list shows the bare heading; otherwise the count goes in brackets, for
            ' example "Attributes (12)".
            If parentLex.att.Items.Count = 0 Then
                set_att_objCount("Attributes")
            Else
                set_att_objCount("Attributes (" & objAttrCount & ")")
            End If
        End If


        ' In compare mode, the left-hand worker starts a new worker for the right side when it
        ' completes. That worker uses parentLexRe's lex, objDNRe and objClassRe, has change
        ' checking off and keeps the same focusOffset. The right-hand worker then runs
        ' compare_objects, so the two sides load one after the other.
        If cmpMode AndAlso parentForm.Visible Then
            If cmpRight Then
                compare_objects(parentAtt)
                parentAtt.Update()
            Else
                Dim right_attget As New get_att_worker(CType(parentAtt.parentLexRe, lex), _
                                                       parentAtt, _
                                                       parentAtt.objDNRe, _
                                                       parentAtt.objClassRe, _
                                                       False, _
                                                       True, _
                                                       True, _
                                                       focusOffset, _
                                                       True)
                right_attget.workerThread.RunWorkerAsync()
            End If
        End If

        If parentForm.Visible Then
            If ownWindow Then
                If cmpMode And cmpRight Then
                    ' The index PN found in focusSearch selects the row at the same position in
                    ' parentAtt.att. Both lists must therefore hold rows in the same order.
                    If parentAtt.focusSearch.Items.Count > 0 AndAlso parentAtt.focusName <> "" Then
                        For PN = 0 To parentAtt.focusSearch.Items.Count - 1
                            If parentAtt.focusSearch.Items(PN).Text = parentAtt.focusName Then
                                parentAtt.att.Items(PN).Selected = True
                                parentAtt.att.Items(PN).Focused = True
                                parentAtt.att.Items(PN).EnsureVisible()
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                ' Selects the row named focusAtt. repaint is set only when no focusOffset was
                ' given; the scroll step below uses it.
                If parentLex.att.Items.Count > 0 AndAlso parentLex.focusAtt <> "" Then
                    For Each newItem In parentLex.att.Items
                        If newItem.Text = parentLex.focusAtt Then
                            newItem.Selected = True
                            newItem.Focused = True
                            repaint = (focusOffset = 0)
                            Exit For
                        End If
                    Next
                    parentLex.focusObj = ""
                End If
            End If
        End If

        ' Only the newest load resets the cursor; an outdated one leaves it to the load that
        ' replaced it.
        If ownWindow Then
            If myWaterMark = parentAtt.attHighWater Then parentList.Cursor = Cursors.Default
        Else
            If myWaterMark = parentLex.attHighWater Then parentList.Cursor = Cursors.Default
        End If

        'Focus and Repaint
        If parentForm.Visible Then
            parentList.EndUpdate()
            If parentList.Items.Count > 0 Then
                ' A nonzero focusOffset is the index of the row put at the top. Otherwise, after a
                ' focus match, the row above the selected one goes to the top; for example,
                ' selected index 10 puts row 9 at the top.
                If focusOffset <> 0 Then
                    parentList.TopItem = parentList.Items.Item(focusOffset)
                    parentList.TopItem = parentList.Items.Item(focusOffset)
                ElseIf repaint AndAlso newItem.Index > 0 Then
                    parentList.TopItem = parentList.Items.Item(newItem.Index - 1)
                    parentList.TopItem = parentList.Items.Item(newItem.Index - 1)
                End If
            End If
        End If

        ' A left-side compare load keeps attWorking set, because the right-side load it just
        ' started is still running. The right side, or any non-compare load, clears it here.
        If ownWindow Then
            If Not cmpMode Or cmpRight Then parentAtt.attWorking = False
        Else
            parentLex.attWorking = False
        End If
    End Sub


    ''' <summary>
    ''' Reads the base object with filter (objectClass=*) for the given names and passes the
    ''' response to fill_atts. Requests go one at a time through parentLex.attRequesting, which all
    ''' workers of one lex share, lexatt windows included. Returns False when outdated or when
    ''' fill_atts fails. A read error shows a dialog and returns Not cancelOnError.
    ''' </summary>
    Private Function get_atts(ByVal attributeNames() As String, _
                              ByVal cancelOnError As Boolean _
                             ) As Boolean


        Dim SearchRes As SearchResponse = Nothing
        Dim searchRequest As SearchRequest
        Dim tempDlgMsg As dlg_msgbox
        Dim tempErrorString As String = ""
        Dim tempDummy As String

        tempDummy = ""
        Try
            ' Polls in delay100(3) steps until no other request is in flight or this load has
            ' become outdated.
            While parentLex.attRequesting AndAlso myWaterMark = parentWatermark()
                delay100(3)
            End While
            ' Checked again after waiting, since a newer load may have started during the wait.
            If myWaterMark <> parentWatermark() Then Return False
            searchRequest = New SearchRequest(objDN, _
                                              "(objectClass=*)", _
                                              SearchScope.Base, _
                                              attributeNames)
            add_ldapcontrols(searchRequest, ldapConInfo.ldapControls)
            ' The flag is set just before SendRequest and cleared on both success and failure, so
            ' waiting workers are not left blocked.
            parentLex.attRequesting = True
            SearchRes = CType(ldapCon.SendRequest(searchRequest), SearchResponse)
            parentLex.attRequesting = False

        Catch ex As Exception
            parentLex.attRequesting = False
            ' An outdated load returns False quietly, without any dialog.
            If myWaterMark <> parentWatermark() Then
                Return False
            End If
            tempDummy = tidyError(ex)
            ' The "Object could not be found" wording appears only in a lexatt window; the main
            ' form gets the tidied exception text instead.
            If TypeOf ex Is DirectoryOperationException AndAlso Not IsNothing(CType(ex, DirectoryOperationException).Response) Then
                If CType(ex, DirectoryOperationException).Response.ResultCode = ResultCode.NoSuchObject AndAlso ownWindow Then
                    tempDlgMsg = New dlg_msgbox("Attribute read error", _
                                                   "Could not get attributes from object " & vbCrLf & tailorString(objDN, 370) & vbCrLf & vbCrLf & _
                                                   "Error message:", _
                                                   "Object could not be found.", _
                                                   vbCritical, _
                                                   vbOKOnly, _
                                                   False, _
                                                   True, _
                                                   parentLex, _
                                                   425, _
                                                   205, _
                                                   60)
                    tempDlgMsg.ShowDialog()
                    Return Not cancelOnError
                End If
            End If
            tempDlgMsg = New dlg_msgbox("Attribute read error", _
                                        "Could not get attributes from object " & vbCrLf & tailorString(objDN, 370) & vbCrLf & vbCrLf & _
                                        "Error message:", _
                                        tempDummy, _
                                        vbCritical, _
                                        vbOKOnly, _
                                        False, _
                                        True, _
                                        parentLex, _
                                        425, _
                                        205, _
                                        60)
            tempDlgMsg.ShowDialog()
            Return Not cancelOnError
        End Try

        ' An empty result in a lexatt window counts as a missing object. The dialog is shown only
        ' when cancelOnError is set, and the result is again Not cancelOnError.
        If SearchRes.Entries.Count = 0 AndAlso ownWindow Then
            If cancelOnError Then
                tempDlgMsg = New dlg_msgbox("Attribute read error", _
                                            "Could not get attributes from object " & vbCrLf & tailorString(objDN, 370) & vbCrLf & vbCrLf & _
                                            "Error message:", _
                                            "Object could not be found.", _
                                            vbCritical, _
                                            vbOKOnly, _
                                            False, _
                                            True, _
                                            parentLex, _
                                            425, _
                                            205, _
                                            60)
                tempDlgMsg.ShowDialog()
            End If
            Return Not cancelOnError
        End If
        If myWaterMark <> parentWatermark() Then Return False
        ' Any nonzero ldapAttrFilterMode makes fill_atts treat the requested names as the expected
        ' set.
        Return fill_atts(SearchRes, attributeNames, CBool(ldapConInfo.ldapAttrFilterMode <> 0))

    End Function


    ''' <summary>
    ''' Turns the response's single entry into rows in sortArray, text blocks in textOutput (lexatt
    ''' windows outside compare mode only) and raw values in tempValues. Each attribute is filtered
    ''' and stripped of ;range= and ;binary suffixes. Its type comes from the schema or is guessed,
    ''' and its values are turned into display strings. It becomes one row, or one row per value
    ''' when lines are expanded. With schema and not outFilled, expected but absent names get empty
    ''' placeholder rows. Returns False when outdated or when building a row throws.
    ''' </summary>
    Public Function fill_atts(ByVal ldapResponse As System.DirectoryServices.Protocols.SearchResponse, _
                              ByVal attrNames() As String, _
                              ByVal filtered As Boolean _
                              ) As Boolean

        Dim tempint, tempcount As Integer
        ' Taken from the response for the progress text. Placeholder rows add to it later.
        Dim attrCount As Integer = ldapResponse.Entries(0).Attributes.Count
        Dim attrValueArray(-1) As Object
        Dim attrValueArrayE() As String
        Dim attrName As String
        Dim typeText, valueText As String
        Dim newRA As Boolean
        Dim waiting As Boolean
        Dim filtattr As New Hashtable(ciComparer)
        Dim syntaxName As String
        Dim attType As Integer
        Dim rangeNext As String
        Dim attrTime As DateTime
        Dim valueString As String = Nothing
        Dim displayText As String = ""
        Dim newItem As ListViewItem
        Dim newSize As Integer
        Dim valueSize As Integer
        Dim valueUBound As Integer
        Dim isSingleValue, isMustAttr, isReadOnly, isOperational As Boolean
        Dim isChanged, noValues, isExpanded, isBinary As Boolean


        ' filtattr maps each expected name to True. Every returned attribute is set to False, so
        ' the names still True at the end are the ones the server did not return.
        If filtered Then
            For tempcount = 0 To attrNames.Length - 1
                If Not filtattr.ContainsKey(attrNames(tempcount)) Then filtattr.Add(attrNames(tempcount), True)
            Next

        ElseIf useSchema AndAlso Not outFilled Then
            ' Expected names come from the schema's class table under classMultiString. Names in
            ' currentExplicitOps are left out.
            For Each attrName In G_schema(schIdx)(4)(classMultiString)(0)

                If Not filtattr.ContainsKey(attrName) AndAlso Not currentExplicitOps.ContainsKey(attrName) Then
                    filtattr.Add(attrName, True)
                End If

            Next
        End If


        tempcount = 1
        For Each attributeS As DirectoryAttribute In ldapResponse.Entries(0).Attributes.Values

            attrName = attributeS.Name

            'Filter attributes to get
            If ldapConInfo.ldapAttrFilterMode = 1 AndAlso _
               ldapConInfo.ldapAttrFilterList.ContainsKey(attrName) Then Continue For
            If ldapConInfo.ldapAttrFilterMode = 2 AndAlso _
               Not ldapConInfo.ldapAttrFilterList.ContainsKey(attrName) Then Continue For

            ' Checked for every attribute, so an outdated load stops mid-response.
            If ownWindow Then
                If myWaterMark <> parentAtt.attHighWater Then
                    Return False
                End If
            Else
                If myWaterMark <> parentLex.attHighWater Then
                    Return False
                End If
            End If

            ' The attribute name is added to the progress text only when sorting is off.
            status_output("Getting attributes (" & CStr(tempcount) & "/" & CStr(attrCount) & ")" & IIf(G_attDontSort, "  " & attributeS.Name, ""))
            tempcount += 1

            ' A ranged name such as "member;range=0-1499" becomes attrName "member" and rangeNext
            ' "0-1499"; the 7 is the length of ";range=". Rows and text already built for that
            ' base name are removed, since the full value set is fetched below.
            If attrName.ToLower().Contains(";range=") Then
                waiting = True
                tempint = attrName.ToLower().IndexOf(";range=")
                rangeNext = attrName.Substring(tempint + 7)
                attrName = attrName.Substring(0, tempint)
                ' Runs backwards so RemoveAt does not shift indexes that are still to be visited.
                For SI = sortArray.Count - 1 To 0 Step -1
                    If CType(sortArray(SI), AttSortWrapper).sortItem.Text = attrName Then sortArray.RemoveAt(SI)
                Next
                If textOutput.ContainsKey(attrName) Then textOutput.Remove(attrName)
            Else
                waiting = False
                rangeNext = ""
            End If

            ' A name such as "userCertificate;binary" is cut to its base name. The base name is
            ' recorded once in both G_BinaryOptionAttributesList and G_BinaryOptionAttributes.
            If attrName.ToLower.Contains(";binary") Then
                attrName = attrName.Substring(0, attrName.ToLower().IndexOf(";binary"))
                For SI = sortArray.Count - 1 To 0 Step -1
                    If CType(sortArray(SI), AttSortWrapper).sortItem.Text = attrName Then sortArray.RemoveAt(SI)
                Next
                If Not G_BinaryOptionAttributesList.ContainsKey(attrName) Then
                    G_BinaryOptionAttributesList.Add(attrName, 0)
                    ' ReDim to index Length grows the array by exactly one slot, which is then
                    ' filled with the name.
                    ReDim Preserve G_BinaryOptionAttributes(G_BinaryOptionAttributes.Length)
                    G_BinaryOptionAttributes(G_BinaryOptionAttributes.Length - 1) = attrName
                End If
            End If

            'Filter loops
            If Not rangeOpAttrs.ContainsKey(attrName) Then

                newRA = False
                valueText = ""

                ' The Hashtable indexer adds the key if absent, so unexpected names are marked
                ' too.
                filtattr(attrName) = False
                isChanged = False
                noValues = False
                ' Values are expanded one per row when outMulti is on or the user expanded this
                ' name.
                isExpanded = outMulti Or parentLex.attExpandedLines.ContainsKey(attrName)

                If waiting AndAlso Not rangeOpAttrs.ContainsKey(attrName) Then rangeOpAttrs.Add(attrName, 0)

                ' From the schema table at index 6, item (0) gives the syntax, (1) the
                ' single-value flag and (2) the read-only flag. Being listed in table 7 marks an
                ' attribute operational.
                If useSchema AndAlso G_schema(schIdx)(6).ContainsKey(attrName) Then

                    syntaxName = G_schema(schIdx)(6)(attrName)(0)
                    attType = lex_type(parentLex.dirType, attrName, syntaxName)
                    typeText = CStr(IIf(parentLex.translateLDAPSyntaxes, syntax_Name(syntaxName), syntaxName))
                    isSingleValue = CBool(G_schema(schIdx)(6)(attrName)(1))
                    isMustAttr = currentMustAttribs.ContainsKey(attrName)
                    isReadOnly = CBool(G_schema(schIdx)(6)(attrName)(2))
                    isOperational = CBool(G_schema(schIdx)(7).ContainsKey(attrName))

                Else

                    ' Without schema display, the syntax is still read from the schema when flag
                    ' (13) is set and the name is known.
                    If schIdx >= 0 AndAlso G_schema(schIdx)(13) AndAlso G_schema(schIdx)(6).ContainsKey(attrName) Then
                        syntaxName = G_schema(schIdx)(6)(attrName)(0)
                        attType = lex_type(parentLex.dirType, attrName, syntaxName)
                    Else
                        syntaxName = "???"
                        attType = lex_type(parentLex.dirType, attrName, syntaxName)
                        ' When lex_type cannot tell, a first value of type Byte() gives type 6,
                        ' which is handled as octets below; anything else gives type 4.
                        If attType = 0 Then
                            If attributeS.Count > 0 AndAlso TypeOf attributeS(0) Is Byte() Then
                                attType = 6
                            Else
                                attType = 4
                            End If
                        End If
                    End If
                    ' Empty without schema. With schema, it marks the attribute as unknown to the
                    ' schema.
                    typeText = CStr(IIf(useSchema, "??? (Attribute not found in Schema)", ""))
                    isSingleValue = False
                    isMustAttr = False
                    isReadOnly = False
                    isOperational = False

                End If

                Try

                    valueUBound = attributeS.Count - 1
                    ' An attribute with no values gets newSize 128, size 0, a blank display and a
                    ' lone line break as text. Exit Try jumps to row building.
                    If valueUBound = -1 Then
                        noValues = True
                        newSize = 128
                        valueSize = 0
                        allSize += valueSize
                        valueText = vbCrLf
                        displayText = ""
                        ReDim attrValueArray(-1)
                        Exit Try
                    End If

                    ' These types are read as byte arrays, and the others as strings.
                    isBinary = CBool(attType = 6 OrElse attType = 18 OrElse attType = 19 OrElse attType = 21 OrElse attType = 22 OrElse attType = 23)
                    If isBinary Then
                        get_attribute_octets(attributeS, attrValueArray, True)
                    Else
                        get_attribute_values(attributeS, attrValueArray, True)
                    End If
                    ' get_full_range gathers the remaining ranged values into attrValueArray, so
                    ' the upper bound is read again.
                    If rangeNext.Length > 0 Then
                        get_full_range(ldapCon, objDN, attrName, rangeNext, isBinary, attrValueArray)
                        valueUBound = attrValueArray.Length - 1
                    End If

                    ' Sums string lengths or byte counts; for example, values "abc" and "de" give
                    ' a size of 5.
                    valueSize = 0
                    For counterIndex As Integer = 0 To valueUBound
                        valueSize += attrValueArray(counterIndex).Length
                    Next

                    ' The clone is taken before the expanded branch replaces elements with pairs,
                    ' so the snapshot keeps the raw values.
                    tempValues.Add(attrName, attrValueArray.Clone)

                    isChanged = CBool(checkChanged AndAlso check_changed(attrName, attrValueArray, CBool(attType = 6)))

                    ' For a single value, newSize starts at 0. Only types 6, 19, 21 and 22 add bit
                    ' 2, plus bit 4 unless outHex is set; for example, outHex off gives 0 Or 2 Or
                    ' 4 = 6. Types 18 and 23 are turned into strings and keep 0.
                    If valueUBound = 0 Then

                        newSize = 0
                        Select Case attType
                            Case 7
                                If timestring_to_datetime(CStr(attrValueArray(0)), attrTime, True, parentLex) Then
                                    valueString = CStr(attrTime)
                                Else
                                    valueString = CStr(attrValueArray(0))
                                End If
                            Case 5
                                If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(attrName) Then
                                    valueString = get_rdn_pure(CStr(attrValueArray(0)))
                                Else
                                    valueString = CStr(IIf(outNovDNs, get_novdn(CStr(attrValueArray(0))), CStr(attrValueArray(0))))
                                End If
                            Case 8
                                valueString = intervalticks_to_datetime_string(CStr(attrValueArray(0)))
                            Case 9
                                valueString = intervalticks_to_interval_string(CLng(attrValueArray(0)))
                            Case 6, 19, 21, 22
                                newSize = newSize Or 2 Or IIf(outHex, 0, 4)
                                valueString = CStr(IIf(outHex, _
                                             octet_to_hexstr_blank_max(CType(attrValueArray(0), Byte())), _
                                             octet_to_ascii_max(CType(attrValueArray(0), Byte())) _
                                            ))
                            Case 17
                                attrValueArrayE = Split(CStr(attrValueArray(0)), "#")
                                ' A value of the form a#b#c whose first part converts through
                                ' epoch_to_datetime becomes "date #b#c". Any other value is shown
                                ' unchanged. A non-numeric first part makes CUInt throw, which the
                                ' Catch turns into an error row.
                                If UBound(attrValueArrayE) = 2 AndAlso epoch_to_datetime(CUInt(attrValueArrayE(0)), attrTime) Then
                                    valueString = CStr(attrTime) & " #" & attrValueArrayE(1) & "#" & attrValueArrayE(2)
                                Else
                                    valueString = CStr(attrValueArray(0))
                                End If
                            Case 18
                                If Not sidoctet_to_sidstring(CType(attrValueArray(0), Byte()), valueString) Then
                                    valueString = octet_to_hexstr_blank_max(CType(attrValueArray(0), Byte()))
                                End If
                            Case 23
                                If Not guidoctet_to_guidstring(CType(attrValueArray(0), Byte()), valueString) Then
                                    valueString = octet_to_hexstr_blank_max(CType(attrValueArray(0), Byte()))
                                End If
                            Case Else
                                valueString = CStr(attrValueArray(0))
                        End Select

                        displayText = valueString

                        ' With bit 2 clear, the text shows the display string, except that DNs
                        ' keep their raw form. With bit 2 set, it shows a hex dump of widthOut
                        ' bytes per line followed by the ASCII form.
                        If ownWindow Then
                            If (newSize And 2) = 0 Then
                                valueText = vbCrLf & IIf(attType = 5, attrValueArray(0), valueString)
                            Else
                                valueText = vbCrLf & _
                                    printout_hex(CType(attrValueArray(0), Byte()), widthOut) & _
                                    vbCrLf & _
                                    octet_to_ascii_crlf(CType(attrValueArray(0), Byte()))
                            End If
                        End If


                    ElseIf Not isExpanded Then

                        ' Several values, not expanded, become one row with placeholder text and
                        ' newSize 24, which is bits 16 and 8. Type 6 adds bits 2 and 4 as above,
                        ' for example 30 with outHex off. Bit 16 makes the row bold and puts the
                        ' whole array into the value column's Tag.
                        newSize = 24
                        If attType = 6 Then newSize = newSize Or 2 Or IIf(outHex, 0, 4)
                        displayText = "_______ [ARRAY] _______"

                        ' The text output still lists every value on its own line. Types 6, 19, 21
                        ' and 22 are always shown as a hex dump plus ASCII there.
                        If ownWindow Then
                            Select Case attType
                                Case 7
                                    For counterIndex As Integer = 0 To valueUBound
                                        If timestring_to_datetime(CStr(attrValueArray(counterIndex)), attrTime, True, parentLex) Then
                                            valueString = CStr(attrTime)
                                        Else
                                            valueString = CStr(attrValueArray(counterIndex))
                                        End If
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 5
                                    For counterIndex As Integer = 0 To valueUBound
                                        If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(attrName) Then
                                            valueString = get_rdn_pure(CStr(attrValueArray(counterIndex)))
                                        Else
                                            valueString = CStr(IIf(outNovDNs, get_novdn(CStr(attrValueArray(counterIndex))), CStr(attrValueArray(counterIndex))))
                                        End If
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 6, 19, 21, 22
                                    For counterIndex As Integer = 0 To valueUBound
                                        newSize = newSize Or 0
                                        valueString = printout_hex(CType(attrValueArray(counterIndex), Byte()), widthOut) & _
                                            vbCrLf & _
                                            octet_to_ascii_crlf(CType(attrValueArray(counterIndex), Byte()))
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 8
                                    For counterIndex As Integer = 0 To valueUBound
                                        valueString = intervalticks_to_datetime_string(CStr(attrValueArray(counterIndex)))
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 9
                                    For counterIndex As Integer = 0 To valueUBound
                                        valueString = intervalticks_to_interval_string(CLng(attrValueArray(counterIndex)))
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 17
                                    For counterIndex As Integer = 0 To valueUBound
                                        attrValueArrayE = Split(CStr(attrValueArray(counterIndex)), "#")
                                        If UBound(attrValueArrayE) = 2 AndAlso epoch_to_datetime(CUInt(attrValueArrayE(0)), attrTime) Then
                                            valueString = CStr(attrTime) & " #" & attrValueArrayE(1) & "#" & attrValueArrayE(2)
                                        Else
                                            valueString = CStr(attrValueArray(counterIndex))
                                        End If
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 18
                                    For counterIndex As Integer = 0 To valueUBound
                                        If Not sidoctet_to_sidstring(CType(attrValueArray(counterIndex), Byte()), valueString) Then
                                            valueString = octet_to_hexstr_blank_max(CType(attrValueArray(counterIndex), Byte()))
                                        End If
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case 23
                                    For counterIndex As Integer = 0 To valueUBound
                                        If Not guidoctet_to_guidstring(CType(attrValueArray(counterIndex), Byte()), valueString) Then
                                            valueString = octet_to_hexstr_blank_max(CType(attrValueArray(counterIndex), Byte()))
                                        End If
                                        valueText &= vbCrLf & valueString
                                    Next
                                Case Else
                                    For counterIndex As Integer = 0 To valueUBound
                                        valueString = CStr(attrValueArray(counterIndex))
                                        valueText &= vbCrLf & valueString
                                    Next
                            End Select
                        End If

                    Else

                        ' Expanded values get newSize 8, and newRA makes row building emit one row
                        ' per value.
                        newSize = 8
                        If attType = 6 Then newSize = newSize Or 2 Or IIf(outHex, 0, 4)
                        newRA = True

                        For counterIndex As Integer = 0 To valueUBound
                            Select Case attType
                                Case 7
                                    If timestring_to_datetime(CStr(attrValueArray(counterIndex)), attrTime, True, parentLex) Then
                                        valueString = CStr(attrTime)
                                    Else
                                        valueString = CStr(attrValueArray(counterIndex))
                                    End If

                                Case 5
                                    If outFriendlyNames AndAlso G_AttShortDNsList.ContainsKey(attrName) Then
                                        valueString = get_rdn_pure(CStr(attrValueArray(counterIndex)))
                                    ElseIf outNovDNs Then
                                        valueString = get_novdn(CStr(attrValueArray(counterIndex)))
                                    Else
                                        valueString = CStr(attrValueArray(counterIndex))
                                    End If

                                Case 6, 19, 21, 22
                                    valueString = CStr(IIf(outHex, _
                                           octet_to_hexstr_blank_max(CType(attrValueArray(counterIndex), Byte())), _
                                           octet_to_ascii_max(CType(attrValueArray(counterIndex), Byte())) _
                                          ))

                                Case 8
                                    valueString = intervalticks_to_datetime_string(CStr(attrValueArray(counterIndex)))

                                Case 9
                                    valueString = intervalticks_to_interval_string(CLng(attrValueArray(counterIndex)))

                                Case 17
                                    attrValueArrayE = Split(CStr(attrValueArray(counterIndex)), "#")
                                    If UBound(attrValueArrayE) = 2 AndAlso epoch_to_datetime(CUInt(attrValueArrayE(0)), attrTime) Then
                                        valueString = CStr(attrTime) & " #" & attrValueArrayE(1) & "#" & attrValueArrayE(2)
                                    Else
                                        valueString = CStr(attrValueArray(counterIndex))
                                    End If

                                Case 18
                                    If Not sidoctet_to_sidstring(CType(attrValueArray(counterIndex), Byte()), valueString) Then
                                        valueString = octet_to_hexstr_blank_max(CType(attrValueArray(counterIndex), Byte()))
                                    End If

                                Case 23
                                    If Not guidoctet_to_guidstring(CType(attrValueArray(counterIndex), Byte()), valueString) Then
                                        valueString = octet_to_hexstr_blank_max(CType(attrValueArray(counterIndex), Byte()))
                                    End If

                                Case Else
                                    valueString = CStr(attrValueArray(counterIndex))
                            End Select

                            ' Each element becomes {display string, raw value}. Row building reads
                            ' the display string from (0) and the size and Tag from (1).
                            attrValueArray(counterIndex) = New Object() {valueString, attrValueArray(counterIndex)}

                            If ownWindow Then
                                If (newSize And 2) = 0 Then
                                    valueText &= vbCrLf & IIf(attType = 5, attrValueArray(counterIndex)(1), valueString)
                                Else
                                    valueText &= vbCrLf & _
                                           printout_hex(CType(attrValueArray(counterIndex)(1), Byte()), widthOut) & _
                                           vbCrLf & _
                                           octet_to_ascii_crlf(CType(attrValueArray(counterIndex)(1), Byte()))
                                End If
                            End If
                        Next
                    End If

                Catch ex2 As Exception
                    ' Any conversion failure turns the attribute into one error row with newSize
                    ' 192 and a single empty value, and marks it changed. The message text comes
                    ' from VB's Err object, which the Catch fills.
                    newSize = 192
                    newRA = False
                    attrValueArray = New Object() {""}
                    isChanged = True
                    displayText = "Error reading atribute: " & Err.Description & " [0x" & Hex(Err.Number) & "]"
                    valueText &= vbCrLf & "Error reading atribute: " & Err.Description & " [0x" & Hex(Err.Number) & "]"
                End Try

                Try

                    ' Adds the value count, padded to three digits up to 99; for example, 5 values
                    ' give "(005)" and 150 give "(150)".
                    If displayText = "_______ [ARRAY] _______" Then
                        displayText = displayText & (" (" & IIf(UBound(attrValueArray, 1) > 98, UBound(attrValueArray, 1) + 1, Right("00" & CStr(valueUBound + 1), 3)) & ")")
                    End If

                    If ownWindow Then
                        If myWaterMark <> parentAtt.attHighWater Then Return False
                    Else
                        If myWaterMark <> parentLex.attHighWater Then Return False
                    End If

                    ' The block starts with the separator and name lines that Completed searches
                    ' for. Type, size and flags are left out when outOnlyValues is set; the Type
                    ' and Flags lines appear only with schema.
                    If ownWindow And Not cmpMode Then
                        textOutput.Add(attrName, _
                                       "________________________________________________________________________________" & vbCrLf & attrName & vbCrLf & _
                                       IIf(outOnlyValues, "", _
                                           IIf(useSchema, "Type: " & vbTab & typeText & "   (" & syntaxName & ")" & vbCrLf, "") & _
                                           "Size: " & vbTab & IIf(valueSize = -1, "?", valueSize) & vbCrLf & _
                                           IIf(useSchema, _
                                               "Flags: " & vbTab & IIf(isSingleValue, "SINGLE-VALUE   ", "") & IIf(isMustAttr, "MUST-ATTRIBUTE   ", "") & IIf(isReadOnly, "READ-ONLY   ", "") & IIf(isOperational, "OPERATIONAL", "") & vbCrLf, _
                                               "" _
                                              ) _
                                          ) & _
                                       "Value: " & valueText _
                                      )
                    End If

                    ' Column order: name, value, the type if longOut, size, and the four flags if
                    ' longOut.
                    If Not newRA Then

                        newItem = New ListViewItem
                        newItem.ImageIndex = attributeIcon(attType)
                        newItem.Text = attrName
                        newItem.SubItems.Add(displayText)
                        If longOut Then
                            newItem.SubItems.Add(typeText)
                        End If
                        newItem.SubItems.Add(IIf(valueSize = -1, "?", valueSize))
                        If longOut Then
                            newItem.SubItems.Add(IIf(isSingleValue, "x", ""))
                            newItem.SubItems.Add(IIf(isMustAttr, "x", ""))
                            newItem.SubItems.Add(IIf(isReadOnly, "x", ""))
                            newItem.SubItems.Add(IIf(isOperational, "x", ""))
                        End If
                        newItem.Tag = newSize
                        newItem.SubItems(CLM_SIZE).Tag = New Object() {attType, syntaxName}
                        ' The value Tag holds the first raw value, or the whole array when bit 16
                        ' is set.
                        If Not noValues Then newItem.SubItems.Item(1).Tag = IIf((newSize And 16) = 0, attrValueArray(0), attrValueArray)
                        If ((newSize And 16) <> 0) And Not cmpMode Then newItem.Font = C_font_system_bold
                        If isChanged Then newItem.ForeColor = G_changedColor
                        sortArray.Add(New AttSortWrapper(newItem))


                    Else

                        ' One row per value, each with its own size, which is also added to
                        ' allSize.
                        For iii As Integer = 0 To UBound(attrValueArray)

                            newItem = New ListViewItem()
                            newItem.ImageIndex = attributeIcon(attType)
                            newItem.Text = attrName
                            newItem.SubItems.Add(attrValueArray(iii)(0))
                            If longOut Then
                                newItem.SubItems.Add(typeText)
                            End If
                            valueSize = attrValueArray(iii)(1).Length
                            allSize += valueSize
                            newItem.SubItems.Add(IIf(valueSize = -1, "?", valueSize))
                            If longOut Then
                                newItem.SubItems.Add(IIf(isSingleValue, "x", ""))
                                newItem.SubItems.Add(IIf(isMustAttr, "x", ""))
                                newItem.SubItems.Add(IIf(isReadOnly, "x", ""))
                                newItem.SubItems.Add(IIf(isOperational, "x", ""))
                            End If
                            newItem.Tag = newSize
                            newItem.SubItems(CLM_SIZE).Tag = New Object() {attType, syntaxName}
                            If Not noValues Then newItem.SubItems.Item(1).Tag = attrValueArray(iii)(1)
                            If ((newSize And 16) <> 0) And Not cmpMode Then newItem.Font = C_font_system_bold
                            If isChanged Then newItem.ForeColor = G_changedColor
                            sortArray.Add(New AttSortWrapper(newItem))
                        Next
                    End If

                Catch ex3 As Exception
                    ' A failure while building output for one attribute shows a dialog and stops
                    ' the whole load through the False result.
                    Dim tempDlg As New dlg_msgbox("Attribute read error", _
                                                  "Could not build attribute output for " & attrName & vbCrLf & vbCrLf & "Error message was:", _
                                                  ex3.Message, _
                                                  vbCritical, _
                                                  vbOKOnly, _
                                                  False, _
                                                  True, _
                                                  parentLex, _
                                                  325, _
                                                  195, _
                                                  45 _
                                                 )
                    tempDlg.ShowDialog()
                    Return False
                End Try

            End If                  'Filter loops (rangeOpAttrs.ContainsKey)
        Next     'FOR EACH ATTRIBUTE

        'SCHEMA FILLED ATTRIBUTES
        If useSchema And Not outFilled Then

            ' Each name still marked True in filtattr gets an empty placeholder row tagged 1152,
            ' coloured G_noFilledColor, and is counted in attrCount.
            For Each attrName In filtattr.Keys

                If CBool(filtattr(attrName)) Then

                    attrCount += 1
                    If G_schema(schIdx)(6).ContainsKey(attrName) Then
                        syntaxName = G_schema(schIdx)(6)(attrName)(0)
                        attType = lex_type(parentLex.dirType, attrName, syntaxName)
                        typeText = CStr(IIf(parentLex.translateLDAPSyntaxes, syntax_Name(syntaxName), syntaxName))
                        isSingleValue = CBool(G_schema(schIdx)(6)(attrName)(1))
                        isMustAttr = currentMustAttribs.ContainsKey(attrName)
                        isReadOnly = CBool(G_schema(schIdx)(6)(attrName)(2))
                        isOperational = CBool(G_schema(schIdx)(7).ContainsKey(attrName))
                    Else
                        syntaxName = "???"
                        attType = lex_type(parentLex.dirType, attrName, "???")
                        typeText = "??? (Attribute not found in Schema)"
                        isSingleValue = False
                        isMustAttr = False
                        isReadOnly = False
                        isOperational = False
                    End If

                    newItem = New ListViewItem
                    newItem.ImageIndex = attributeIcon(attType)
                    newItem.ForeColor = G_noFilledColor
                    ' parentList.Tag still holds the previous load's snapshot at this point. A
                    ' name that had values then but has none now is therefore shown as changed.
                    If checkChanged AndAlso parentList.Tag.ContainsKey(attrName) Then newItem.ForeColor = G_changedColor
                    newItem.Text = attrName
                    newItem.SubItems.Add("")
                    If longOut Then
                        newItem.SubItems.Add(typeText)
                    End If
                    newItem.SubItems.Add("")
                    If longOut Then
                        newItem.SubItems.Add(IIf(isSingleValue, "x", ""))
                        newItem.SubItems.Add(IIf(isMustAttr, "x", ""))
                        newItem.SubItems.Add(IIf(isReadOnly, "x", ""))
                        newItem.SubItems.Add(IIf(isOperational, "x", ""))
                    End If
                    newItem.Tag = 1152
                    newItem.SubItems.Item(CLM_SIZE).Tag = New Object() {attType, syntaxName}
                    sortArray.Add(New AttSortWrapper(newItem))
                    ' Placeholder blocks end in "No Value" without a colon, so the Courier
                    ' colouring in Completed skips them.
                    If ownWindow And Not cmpMode Then textOutput.Add(attrName, "________________________________________________________________________________" & vbCrLf & attrName & vbCrLf & IIf(outOnlyValues, "", "Type: " & vbTab & typeText & "   (" & syntaxName & ")" & vbCrLf & "Flags: " & vbTab & IIf(isSingleValue, "SINGLE-VALUE   ", "") & IIf(isMustAttr, "MUST-ATTRIBUTE   ", "") & IIf(isReadOnly, "READ-ONLY   ", "") & IIf(isOperational, "OPERATIONAL", "") & vbCrLf & "No Value"))

                End If
            Next
        End If


        ' Replaced only after all rows are built, so every check_changed call during this load
        ' sees the old snapshot.
        parentList.Tag = tempValues.Clone
        ' The header counts placeholders too; the size total comes from allSize.
        If ownWindow Then textOutputHeader = "Attributes:" & vbTab & attrCount & vbCrLf & "Object size:" & vbTab & allSize
        objAttrCount = attrCount

        Return True

    End Function


    ''' <summary>
    ''' Compares value with the previous load's snapshot in parentList.Tag and returns True on any
    ''' difference: the name is absent, the value count differs, a string meets a byte array at the
    ''' same index, the bytes differ per hexray_is_equal, or the strings differ. The same values in
    ''' another order count as changed. Under Option Compare Text the late-bound string comparison
    ''' ignores case.
    ''' </summary>
    Private Function check_changed(ByVal attrName As String, _
                                   ByRef value As Object(), _
                                   ByVal hexValue As Boolean) As Boolean

        Dim storedValues() As Object
        Dim cc As Integer

        If Not parentList.Tag.ContainsKey(attrName) Then Return True

        storedValues = CType(parentList.Tag(attrName), Object())

        If UBound(storedValues) <> UBound(value) Then Return True

        For cc = 0 To UBound(storedValues)
            ' A string against a byte array at the same index is a change, whatever the content.
            If TypeOf storedValues(cc) Is String AndAlso TypeOf value(cc) Is Byte() Then Return True
            If TypeOf storedValues(cc) Is Byte() AndAlso TypeOf value(cc) Is String Then Return True
            If TypeOf storedValues(cc) Is Byte() Then
                If Not hexray_is_equal(CType(storedValues(cc), Byte()), CType(value(cc), Byte())) Then
                    Return True
                End If
            Else
                If storedValues(cc) <> value(cc) Then Return True
            End If
        Next

        Return False

    End Function


    ''' <summary>
    ''' Sets the status label back to the text captured in the constructor, or clears it, on the
    ''' control that matches the window kind.
    ''' </summary>
    Private Sub handleStatusLabelExit()

        If oldLabelText.Length <> 0 Then
            If ownWindow Then
                statusStripLabel.Text = oldLabelText
            Else
                statusLabel.Text = oldLabelText
            End If
        Else
            If ownWindow Then
                statusStripLabel.Text = ""
            Else
                statusLabel.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Can be called from the worker thread, because both targets marshal to the UI thread through
    ''' Invoke.
    ''' </summary>
    Public Sub status_output(ByVal str As String)
        If ownWindow Then
            set_att_statusstrip(statusStripLabel, str, parentAtt.stp_bottom)
        Else
            set_att_status(statusLabel, str)
        End If
    End Sub

    ''' <summary>
    ''' Off the UI thread, it calls itself again on lbl's thread through Invoke and waits for that
    ''' call to finish. On the UI thread it sets the text and repaints at once with Update.
    ''' </summary>
    Public Sub set_att_status(ByVal lbl As Label, _
                              ByVal strVar As String)
        If lbl.InvokeRequired Then
            Dim d As New delegate_label_string(AddressOf Me.set_att_status)
            lbl.Invoke(d, New Object() {lbl, strVar})
        Else
            lbl.Text = strVar
            lbl.Update()
        End If
    End Sub

    ''' <summary>
    ''' Marshals through the owning ToolStrip, because a ToolStripStatusLabel is not a control and
    ''' has no InvokeRequired of its own.
    ''' </summary>
    Public Sub set_att_statusstrip(ByVal lbl As ToolStripStatusLabel, _
                                   ByVal strVar As String, _
                                   ByVal strip As ToolStrip)
        If strip.InvokeRequired Then
            Dim d As New delegate_striplabel_string(AddressOf Me.set_att_statusstrip)
            strip.Invoke(d, New Object() {lbl, strVar, strip})
        Else
            lbl.Text = strVar
            strip.Update()
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling as set_att_statusstrip; it only toggles Enabled, with no repaint.
    ''' </summary>
    Public Sub set_att_statusstrip_enable(ByVal lbl As ToolStripStatusLabel, _
                                          ByVal boolVar As Boolean, _
                                          ByVal strip As ToolStrip)
        If strip.InvokeRequired Then
            Dim d As New delegate_striplabel_bool(AddressOf Me.set_att_statusstrip_enable)
            strip.Invoke(d, New Object() {lbl, boolVar, strip})
        Else
            lbl.Enabled = boolVar
        End If
    End Sub

    ''' <summary>
    ''' Always targets the main lex form's lbl_att. The thread check and Invoke both go through
    ''' parentLex controls.
    ''' </summary>
    Public Sub set_att_objCount(ByVal strVar As String)
        If parentLex.lbl_lst.InvokeRequired Then
            Dim d As New delegate_string(AddressOf Me.set_att_objCount)
            parentLex.Invoke(d, New Object() {strVar})
        Else
            parentLex.lbl_att.Text = strVar
            parentLex.Update()
        End If
    End Sub


    ''' <summary>
    ''' The current watermark of whichever parent owns this load; any difference from myWaterMark
    ''' means this load is outdated.
    ''' </summary>
    Private Function parentWatermark() As Integer
        If ownWindow Then
            Return parentAtt.attHighWater
        Else
            Return parentLex.attHighWater
        End If
    End Function


End Class
