' Builds and refreshes the container tree shown by the parent lex form, doing the directory work
' on a BackgroundWorker and applying the results to the form when it completes. A full read either
' loads a saved tree from the form's cache file or walks the directory. It walks when forced, when
' the cache is missing, or when the cache belongs to another base: a count of all containers sizes
' a progress bar, one-level LDAP searches build the tree recursively, and the result is written
' back to the cache. A reload instead re-queries the children of one node, and optionally its
' parent, into sorted lists. The completion handler then merges those lists into the live tree,
' removing, adding, deduplicating and re-sorting child nodes. Stopping and error handling go
' through the shared canceled and ignoreErrors fields and the form's reloadError flag, and Option
' Compare Text makes the plain = and < string comparisons here case-insensitive.
Option Compare Text

Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices.Protocols

Public Class get_trv_worker

    ''' <summary>
    ''' Created and wired in the constructor; DoWork runs the directory queries, and
    ''' RunWorkerCompleted applies their results to the form.
    ''' </summary>
    Public workerThread As System.ComponentModel.BackgroundWorker

    'parent from which the worker shall run from'
    Private parentLex As lex
    ''' <summary>
    ''' Polled by every search loop and recursion step as the stop signal, because the worker is
    ''' created without cancellation support. DoWork resets it, error dialogs and shutdown set it,
    ''' and being public it can also be set from outside the class.
    ''' </summary>
    Public canceled As Boolean
    ''' <summary>
    ''' True only when the full tree came from the cache file; the completion handler then opens the
    ''' form's first object.
    ''' </summary>
    Public xmlWasRead As Boolean
    ''' <summary>
    ''' Once true, container read errors in get_subcontainers are skipped without a dialog. The
    ''' recursion receives it by reference, so the user's choice applies to the rest of the walk.
    ''' </summary>
    Public ignoreErrors As Boolean

    ''' <summary>
    ''' Chooses between a full tree read (True) and a reload of currentNode, and optionally
    ''' parentNode (False).
    ''' </summary>
    Private getItAll As Boolean
    ''' <summary>
    ''' Forces a directory read even when a usable cache file exists.
    ''' </summary>
    Private forceDirRead As Boolean
    ''' <summary>
    ''' When set, check_nodes expands a node after appending a new child at its end.
    ''' </summary>
    Private expand As Boolean
    ''' <summary>
    ''' Enables the counting pass and progress bar in read_dir_tree and the status reset at
    ''' completion; without it the progress bar stays disabled.
    ''' </summary>
    Private doOutput As Boolean

    'Original worker vars'
    Private newTree As TreeNode
    ''' <summary>
    ''' Holds the container count from the counting pass, and is reused at completion for the count
    ''' of all nodes in the form's tree.
    ''' </summary>
    Private ouCount As Integer

    'reload worker vars'
    'Progress monitor'
    Private treeProgress As Integer
    Private treeProgressStart As Integer ' Initial value for treeProgress after tree count'
    ''' <summary>
    ''' Cleared when output is off or the counting pass fails, so that no progress updates are sent.
    ''' </summary>
    Private treeProgressShow As Boolean = True

    'common worker vars'
    Private trvLstAttributes As String

    ''' <summary>
    ''' The node being reloaded and its parent; both come from the constructor and stay Nothing for
    ''' a full read.
    ''' </summary>
    Private currentNode As TreeNode = Nothing
    Private parentNode As TreeNode = Nothing
    ''' <summary>
    ''' Fresh child listings for currentNode and parentNode, keyed by pure RDN with values {path,
    ''' objectClass}. They are filled by reload_subcontainers in DoWork and merged by check_nodes at
    ''' completion; Nothing means the node was not queried or no longer exists.
    ''' </summary>
    Private parentNodes, currentNodes As SortedList

    ''' <summary>
    ''' When set, a reload also re-queries the parent node.
    ''' </summary>
    Private getParent As Boolean


    ''' <summary>
    ''' Takes the options for one run: getItAllVar True for a full read, or a currentNodeVar to
    ''' reload, whose Parent is captured here rather than when the worker runs.
    ''' </summary>
    Sub New(ByVal parent As lex, ByVal forceDirReadVar As Boolean, ByVal getItAllVar As Boolean, ByVal getParentVar As Boolean, ByVal currentNodeVar As TreeNode, ByVal expandVar As Boolean, ByVal doOutputVar As Boolean)

        ' Progress and cancellation are handled through this class's own fields and form calls, so
        ' both worker features stay off.
        workerThread = New System.ComponentModel.BackgroundWorker
        workerThread.WorkerReportsProgress = False
        workerThread.WorkerSupportsCancellation = False

        AddHandler workerThread.DoWork, AddressOf get_trv_worker_DoWork
        AddHandler workerThread.RunWorkerCompleted, AddressOf get_trv_worker_Completed

        parentLex = parent
        forceDirRead = forceDirReadVar
        getItAll = getItAllVar
        getParent = getParentVar
        expand = expandVar
        doOutput = doOutputVar

        If getItAll Then
            'do nothing
        Else
            If Not IsNothing(currentNodeVar) Then
                'do nothing'
            End If
        End If

        'If screen reload then take passed values'
        If Not IsNothing(currentNodeVar) Then
            currentNode = currentNodeVar
            ' A top-level node has no Parent, which leaves parentNode Nothing and makes DoWork
            ' skip the parent reload.
            If Not IsNothing(currentNodeVar.Parent) Then
                parentNode = currentNodeVar.Parent
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The full-read branch ends with newTree set, either from the cache
    ''' file or by read_hierarchy; the reload branch fills currentNodes and parentNodes for the
    ''' completion handler to merge.
    ''' </summary>
    Private Sub get_trv_worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        ' A temporary view that only hosts the nodes loaded from the cache file.
        Dim cacheTReeview As New TreeView
        canceled = False
        ignoreErrors = False

        If getItAll Then
            ' Reads from the directory when forced, when no cache file is configured, or when the
            ' file does not exist yet.
            If forceDirRead _
            OrElse parentLex.cacheFile = "" _
            OrElse Not System.IO.File.Exists(parentLex.cacheFile) Then
                read_hierarchy()
            Else
                xmlWasRead = True
                mod_tree_serialize.load_treeview_data(cacheTReeview, parentLex.cacheFile)
                ' A cache whose root Tag differs from the connection's base belongs to another
                ' directory, so it is discarded and the tree is read again; under Option Compare
                ' Text this comparison ignores case.
                If cacheTReeview.Nodes.Count > 0 AndAlso cacheTReeview.Nodes(0).Tag <> parentLex.ldapConInfo.ldapBase Then
                    read_hierarchy()
                    Exit Sub
                End If
                If canceled Then Exit Sub
                If cacheTReeview.Nodes.Count > 0 Then
                    ' Cloned so newTree is detached from the temporary view and can later be
                    ' placed in the form's tree.
                    newTree = cacheTReeview.Nodes(0).Clone()
                Else
                    ' An empty cache file yields a lone root node for the base, with no children.
                    newTree = New TreeNode
                    newTree.Text = mod_ldap.get_domain_name(parentLex.ldapConInfo.ldapBase)
                    newTree.Tag = parentLex.ldapConInfo.ldapBase
                    newTree.SelectedImageIndex = parentLex.dirType
                    newTree.ImageIndex = parentLex.dirType
                    newTree.ToolTipText = parentLex.ldapBaseObjectClass
                End If
            End If

        Else

            ' A previous reload that failed leaves reloadError set, and while it stays set every
            ' reload ends here as canceled.
            If parentLex.reloadError Then
                canceled = True
                Exit Sub
            End If

            If Not IsNothing(currentNode) Then
                ' The fields are passed by reference, so reload_subcontainers assigns its new
                ' lists straight to currentNodes and parentNodes.
                reload_subcontainers(currentNode, currentNodes)
                If getParent _
                AndAlso Not IsNothing(parentNode) Then reload_subcontainers(parentNode, parentNodes)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies DoWork's results to the form. It stores the full tree or merges the reloaded
    ''' listings, saves the cache when a reload changed a fully cached tree, and refreshes the
    ''' container count label.
    ''' </summary>
    Private Sub get_trv_worker_Completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' A canceled or failed run only resets the status controls and isOnCache; the tree and the
        ' count label are left as they were.
        If canceled OrElse Not IsNothing(e.Error) Then
            parentLex.btn_abort.Visible = False
            parentLex.lbl_status1.Text = ""
            parentLex.pgb_status1.Visible = False
            parentLex.btn_abort.Visible = False
            parentLex.Update()
            parentLex.isOnCache = False
            Exit Sub
        End If

        'if the original tree read is done'
        Dim subtreeChanged As Boolean

        If getItAll Then
            ' The form receives a clone, which keeps newTree separate from the displayed tree.
            parentLex.ouTree = newTree.Clone()
            parentLex.isFullyCached = True
            parentLex.show_trv()
            ' The form's first object is only opened when the tree came from the cache, but it is
            ' cleared either way so it is used once.
            If parentLex.ldapFirstObj <> "" AndAlso xmlWasRead Then parentLex.show_object(parentLex.ldapFirstObj)
            parentLex.ldapFirstObj = ""
        Else

            'do checks on reload'
            subtreeChanged = False

            ' Both merges run even when the first already reports a change, because Or does not
            ' short-circuit; each call updates its node's children in place.
            If Not IsNothing(currentNodes) Then

                subtreeChanged = subtreeChanged Or _
                check_nodes(currentNode, currentNodes)
                If getParent _
                AndAlso Not IsNothing(parentNodes) Then subtreeChanged = subtreeChanged Or _
                check_nodes(parentNode, parentNodes)

            Else
                ' currentNodes is Nothing when the reloaded node no longer exists. With a parent
                ' listing, check_nodes drops the vanished child from the parent; without one, both
                ' nodes are removed, and the form's supressTrvHandler flag is raised only around
                ' the first removal.
                If getParent Then
                    If Not IsNothing(parentNodes) Then
                        subtreeChanged = subtreeChanged Or _
                        check_nodes(parentNode, parentNodes)
                    Else
                        parentLex.supressTrvHandler = True
                        currentNode.Remove()
                        parentLex.supressTrvHandler = False
                        parentNode.Remove()
                        subtreeChanged = True
                    End If

                End If

            End If

            ' The cache is rewritten from the form's tree only when the merge changed something,
            ' the run was not canceled, and the form holds a complete tree, so this handler does
            ' not save a partial tree over the cache.
            If subtreeChanged AndAlso Not canceled AndAlso parentLex.isFullyCached Then
                mod_tree_serialize.save_treeview_data(parentLex.trv, parentLex.cacheFile)
            End If

        End If

        'count ous'
        ouCount = 0
        Dim treeNode As TreeNode

        ' The count is rebuilt from the form's whole tree each time, so the label reflects full
        ' reads and merges alike.
        For Each treeNode In parentLex.trv.Nodes
            mod_helper.countNodes(treeNode, ouCount)
        Next

        parentLex.lbl_trv.Text = "Containers (" & ouCount & ")"

        ' Status controls are only reset when output was enabled, the same condition under which
        ' read_dir_tree used the progress bar.
        If doOutput Then
            parentLex.lbl_status1.Visible = False
            parentLex.lbl_status1.Text = ""
            parentLex.pgb_status1.Visible = False
            parentLex.btn_abort.Visible = False
            parentLex.Update()
        End If

        ' Cleared on both completion paths, including the early return above.
        parentLex.isOnCache = False

    End Sub

    ''' <summary>
    ''' A full directory read followed by a cache write; xmlWasRead is reset so the completion
    ''' handler treats the tree as freshly read.
    ''' </summary>
    Private Sub read_hierarchy()

        'This is executed when AD has not been read completely, or read in parts, before
        ' a) No tree cache file has been loaded before
        ' b) A new AD was loaded and the file does not exist
        ' c) Loading from cache should be forced'

        'Save current AD to file and load immediately'
        Dim xmlTree As New TreeView
        xmlWasRead = False

        ' newTree is passed by reference, so read_dir_tree replaces the field with the newly built
        ' root.
        read_dir_tree(newTree)
        If canceled Then Exit Sub

        ' With no cache file configured, the tree is only kept in memory.
        If parentLex.cacheFile <> "" Then
            xmlTree.Nodes.Clear()
            ' The node is placed in a throwaway view only for serialization and then removed, so
            ' it is not left attached to that view when the completion handler clones it.
            xmlTree.Nodes.Add(newTree)
            mod_tree_serialize.save_treeview_data(xmlTree, parentLex.cacheFile)
            xmlTree.Nodes.Remove(newTree)

            If canceled Then Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Works in two phases. With output enabled, a subtree-scope count of all containers under the
    ''' base sizes the progress bar; then the root node is built and get_subcontainers fills it
    ''' level by level. tree is passed by reference, so the new root replaces the caller's node.
    ''' </summary>
    Private Sub read_dir_tree(ByRef tree As TreeNode)

        Dim childs As Boolean

        '''''''''''''''''''''''''''''' load entire domain tree '''''''''''''''''''''''''''''''''''
        Dim searchRequest As SearchRequest = Nothing
        Dim searchResult As System.IAsyncResult
        Dim pageControl As PageResultRequestControl = Nothing

        ' A page size of 0 turns paging off; any other value adds a paged-results control of that
        ' size to each search.
        Dim ldapPagedResults As Boolean = Not (parentLex.ldapConInfo.ldapPageSize = 0)
        Dim lPGResponsePos As Integer

        ' The counting pass only sizes the progress bar, so any failure in it just hides the bar
        ' instead of stopping the read.
        If doOutput Then

            Try

                'build search-filter and attribute list'
                searchRequest = New SearchRequest(parentLex.ldapConInfo.ldapBase, _
                parentLex.ldapContainerFilter, _
                System.DirectoryServices.Protocols.SearchScope.Subtree, _
                New String(0) {"objectClass"})

                ' The extra controls from the connection settings go on every request in this
                ' class.
                mod_ldap.add_ldapcontrols(searchRequest, parentLex.ldapConInfo.ldapControls)

                If ldapPagedResults Then
                    pageControl = New PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                    ' Not critical, so a server without paging still answers; the response check
                    ' below then finds the control missing.
                    pageControl.IsCritical = False
                    searchRequest.Controls.Add(pageControl)
                End If

                ' Shows the wait cursor on the tree and the list while counting.
                set_cursor(False)
                Application.DoEvents()

                'initialize ou counter'
                ouCount = 0

                'Do first search with NoPartialResultSupport'

                Do

                    ' Reset before each page, so the loop below waits for this page's callback and
                    ' not for an earlier one.
                    asyncGotResponse = False
                    asyncExMessage = ""

                    ' Sent asynchronously; searchCallback stores the response or the error and
                    ' then sets asyncGotResponse.
                    searchResult = parentLex.ldapCon.BeginSendRequest( _
                    searchRequest, _
                    PartialResultProcessing.NoPartialResultSupport, _
                    asyncCallbackDeleg, _
                    Nothing)

                    ' Busy-waits while pumping messages, so the cancel flag can change during the
                    ' wait; a cancel leaves without waiting for the outstanding response.
                    While asyncGotResponse = False

                        If canceled Then
                            set_cursor(True)
                            Exit Sub
                        End If
                        Application.DoEvents()

                    End While

                    ' Callback errors and non-success result codes are both rethrown as
                    ' exceptions, so the Catch below handles them the same way.
                    If asyncExMessage.Length > 0 Then
                        Throw New System.Exception("[" & asyncExCode & "] " & asyncExMessage)
                    Else

                        If asyncSearchReponse.ResultCode <> ResultCode.Success Then
                            'in case of errors:'
                            Throw New System.Exception("[" & asyncSearchReponse.ResultCode & "] " & asyncSearchReponse.ErrorMessage)
                        Else

                            ' Without paging, every response is counted directly. With paging, a
                            ' page is only counted when the response carries the paged-results
                            ' control, whose position is stored in lPGResponsePos; otherwise
                            ' Err.Raise throws into the Catch, which disables the bar.
                            If Not ldapPagedResults OrElse _
                            mod_ldap.ldapResponse_PGControl_Check(asyncSearchReponse, lPGResponsePos) Then

                                ouCount += asyncSearchReponse.Entries.Count

                            Else
                                'no PG support'
                                'jump back to outer loop'
                                Err.Raise(1)
                            End If

                        End If
                    End If

                    If ldapPagedResults Then
                        ' A non-empty cookie is copied into the request so the next iteration
                        ' fetches the following page; an empty cookie marks the last page.
                        If CType(asyncSearchReponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie.Length <> 0 Then
                            'cookie for next search'
                            pageControl.Cookie = CType(asyncSearchReponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie
                        Else
                            'exit loop if done'
                            Exit Do
                        End If
                    Else
                        'exit loop if no PG support' 
                        Exit Do
                    End If

                Loop

            Catch ex As Exception
                'if errors occur then disable progess bar'
                treeProgressShow = False
            End Try

            set_cursor(True)
            Application.DoEvents()

            ' The bar reserves a tenth of the count as a head start. Example: 250 containers give
            ' a start of 25 (Fix drops fractions, so 253 also gives 25) and a maximum of 275, and
            ' each container processed in get_subcontainers moves the bar one step on from 25.
            treeProgressStart = CInt(Fix(ouCount * 0.1)) 'initial progress bar value after tree OU count
        Else
            treeProgressShow = False
        End If

        'break if cancel button clicked'
        If canceled Then Exit Sub

        ' The bar is set to 0 before its maximum changes and then moved to the head start;
        ' treeProgress counts the containers processed since.
        If treeProgressShow Then
            set_cache_progress(0)
            set_cache_pgb_maxsize(ouCount + treeProgressStart)
            set_cache_progress(treeProgressStart)
            treeProgress = 0
        End If

        'load and insert base object'
        tree = Nothing
        ' Root node for the base. Its Tag holds the base DN, which DoWork compares against a cache
        ' file's root to validate that cache.
        tree = New TreeNode
        tree.Text = mod_ldap.get_domain_name(parentLex.ldapConInfo.ldapBase)
        tree.Tag = parentLex.ldapConInfo.ldapBase
        tree.ToolTipText = parentLex.ldapBaseObjectClass
        ' The root gets a fixed icon key rather than one derived from its object class.
        tree.ImageIndex = mod_helper_types.classIcon("LEX_rootNode", parentLex)
        tree.SelectedImageIndex = mod_helper_types.classIcon("LEX_rootNode", parentLex)

        'break if cancel button clicked'
        If canceled Then Exit Sub

        'get domain components recursively'
        get_subcontainers(tree, childs, True, ignoreErrors)

    End Sub

    ''' <summary>
    ''' Reads the direct child containers of parent, sorted by RDN, and recurses into each before
    ''' attaching it, so every subtree is complete before it joins the tree. childs reports whether
    ''' any child entry was found. ignoreErrors is passed by reference through the recursion and,
    ''' from the root call, is the class field itself.
    ''' </summary>
    Private Sub get_subcontainers(ByRef parent As TreeNode, ByRef childs As Boolean, ByVal rootLevel As Boolean, ByRef ignoreErrors As Boolean)

        Dim errBox As dlg_msgbox
        Dim errMessage As String
        Dim tmpDirAttribute As DirectoryAttribute
        Dim showResults As Boolean

        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim pageControl As PageResultRequestControl = Nothing

        Dim ouCollection As New Collection

        Dim ldapPagedResults As Boolean = Not (parentLex.ldapConInfo.ldapPageSize = 0)
        Dim lPGResponsePos As Integer
        Dim entryCount As Integer

        Dim objectLDAPPath As String
        Dim searchResult As SearchResultEntry

        Dim tmpHash As Hashtable
        Dim dirEntryColl(-1) As Object

        Dim subNode As TreeNode
        Dim ouObjectClass, ouPath As String

        ' Keyed by the pure RDN, so children come out in key order; a second child with the same
        ' RDN makes Add throw, which lands in the general Catch.
        Dim sortedList As New SortedList
        Dim objectClassArray() As Object
        Dim objectClassString As String
        Dim key As String
        Dim dlgRes As DialogResult

        ' Reset first, so every early exit reports no children.
        childs = False

        If canceled Then Exit Sub

        ' With dirType 2, a container whose text is deleted objects is not searched and keeps no
        ' children; every other container is queried.
        If parentLex.dirType <> 2 OrElse _
        parent.Text.ToLower <> "deleted objects" Then

            Try
                'get childs for current entry'
                searchRequest = New SearchRequest(CStr(parent.Tag), _
                    parentLex.ldapContainerFilter, _
                    System.DirectoryServices.Protocols.SearchScope.OneLevel, _
                    New String(1) {"objectClass", "structuralObjectClass"})

                mod_ldap.add_ldapcontrols(searchRequest, parentLex.ldapConInfo.ldapControls)

                ' Not critical, as in the counting pass; a missing response control is detected
                ' and handled further down.
                If ldapPagedResults Then
                    pageControl = New PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                    pageControl.IsCritical = False
                    searchRequest.Controls.Add(pageControl)
                End If

                entryCount = 0

                Do

                    Try
                        ' With dirType 2 and result code Other, the request gets the extra control
                        ' from mod_ldap and is sent again through the continue label; any other
                        ' directory error goes to the outer Catch.
                        searchResponse = CType(parentLex.ldapCon.SendRequest(searchRequest), SearchResponse)
                    Catch sDex As DirectoryOperationException
                        If parentLex.dirType = 2 AndAlso _
                        sDex.Response.ResultCode = ResultCode.Other Then
                            mod_ldap.add_single_ldapcontrol(searchRequest, "1.2.840.113556.1.4.1339", New Byte() {}, False, True)
                            GoTo [continue]
                        Else
                            Throw sDex
                        End If
                    End Try

                    For Each searchResult In searchResponse.Entries

                        entryCount += 1

                        ' In case cancel button is clicked'
                        If canceled Then Exit Sub

                        'put all attributes in a hash table'
                        tmpHash = New Hashtable(mod_helper.ciComparer)

                        ' Each attribute's values go into a hash built with mod_helper.ciComparer,
                        ' which get_objectClass reads to pick the entry's class.
                        For Each tmpDirAttribute In searchResult.Attributes.Values
                            mod_ldap.get_attribute_values(tmpDirAttribute, dirEntryColl, True)
                            tmpHash.Add(tmpDirAttribute.Name, dirEntryColl)
                        Next

                        ' Escaped slashes in the DN are unescaped before the path is stored as the
                        ' node's Tag.
                        ouPath = Replace(searchResult.DistinguishedName, "\/", "/", , , CompareMethod.Text)
                        ouObjectClass = mod_ldap.get_objectClass(parentLex.dirType, tmpHash)

                        sortedList.Add(mod_ldap.get_rdn_pure(ouPath), New Object() {ouPath, ouObjectClass})

                    Next

                    ' Without paging, one response holds everything. With paging, a missing
                    ' response control means the server ignored the non-critical paging request,
                    ' and the user is asked how to go on unless errors are already being ignored.
                    If Not ldapPagedResults Then
                        'exit loop if no PG support' 
                        Exit Do
                    ElseIf mod_ldap.ldapResponse_PGControl_Check(searchResponse, lPGResponsePos) Then
                        If CType(searchResponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie.Length <> 0 Then
                            'cookie for next search'
                            pageControl.Cookie = CType(searchResponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie
                        Else
                            'exit loop if done'
                            Exit Do
                        End If
                    Else
                        ' no pagedResults support'
                        If ignoreErrors Then
                            Exit Do
                        Else

                            'ask for user reaction'
                            errBox = New dlg_msgbox( _
                            "Object tree read error", _
                            "Could not read container list from container " & vbCrLf & _
                            mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                            "Error message:", _
                            "PagedResults are not supported.", _
                            MsgBoxStyle.Critical, _
                            MsgBoxStyle.RetryCancel, _
                            False, _
                            True, _
                            parentLex, _
                            425, _
                            200, _
                            60)

                            dlgRes = errBox.ShowDialog()

                            ' Abort stops the whole read. No switches to ignoring errors for the
                            ' rest of the walk and jumps past the Catch blocks, and any other
                            ' answer leaves the loop; in every non-abort case the entries already
                            ' collected are still turned into nodes below.
                            If dlgRes = DialogResult.Abort Then
                                canceled = True
                                Exit Sub
                            ElseIf dlgRes = DialogResult.No Then
                                ignoreErrors = True
                                GoTo no_pg_support
                            Else
                                Exit Do
                            End If

                        End If

                    End If
' Target of the retry after a control is added; it ends the loop body, so the request is sent
' again.
[continue]:
                Loop

            Catch dex As DirectoryServices.Protocols.DirectoryOperationException

                ' During shutdown, directory errors stop the walk without a dialog.
                If parentLex.isOnShutDown Then
                    canceled = True
                    Exit Sub
                Else

                    ' Errors are only reported while they are not being ignored; a NoSuchObject
                    ' result at the root level ends quietly and leaves the bare root node.
                    If Not ignoreErrors Then
                        'access denied'
                        If rootLevel _
                        AndAlso Not IsNothing(dex.Response) AndAlso dex.Response.ResultCode = ResultCode.NoSuchObject Then
                            Exit Sub
                        Else

                            If Not IsNothing(dex.Response) Then
                                errMessage = "[" & dex.Response.ResultCode & "] " & dex.Message & vbCrLf & vbCrLf & dex.Response.ErrorMessage
                            Else
                                errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)
                            End If

                            'ask for user reaction'
                            errBox = New dlg_msgbox( _
                            "Object tree read error", _
                            "Could not read container list from container " & vbCrLf & _
                            mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                            "Error message:", _
                            errMessage, _
                            MsgBoxStyle.Critical, _
                            MsgBoxStyle.RetryCancel, _
                            False, _
                            True, _
                            parentLex, _
                            425, _
                            200, _
                            60)

                            dlgRes = errBox.ShowDialog()

                            ' Abort cancels and No ignores later errors; any other answer goes on
                            ' with the entries read before the error.
                            canceled = (dlgRes = DialogResult.Abort)
                            ignoreErrors = (dlgRes = DialogResult.No)

                        End If

                    End If
                End If
            Catch ex As Exception

                If parentLex.isOnShutDown Then
                    canceled = True
                    Exit Sub
                Else
                    If Not ignoreErrors Then
                        errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)

                        'ask for user reaction'
                        errBox = New dlg_msgbox( _
                        "Object tree read error", _
                        "Could not read container list from container " & vbCrLf & _
                        mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                        "Error message:", _
                        errMessage, _
                        MsgBoxStyle.Critical, _
                        MsgBoxStyle.OkOnly, _
                        False, _
                        True, _
                        parentLex, _
                        425, _
                        200, _
                        60)

                        dlgRes = errBox.ShowDialog()
                        canceled = (dlgRes = DialogResult.Abort)
                        ' On this path, later errors are ignored only when the dialog returns
                        ' None.
                        ignoreErrors = (dlgRes = DialogResult.None)

                    End If
                End If
            End Try

        End If

' Paths that did not exit early arrive here, including the jump from the no-paging dialog and
' those after a reported error, and they build nodes from whatever sortedList holds.
no_pg_support:
        If canceled Then Exit Sub

        ' Based on the entries received, including those read before any error.
        childs = (entryCount > 0)

        'add next subtree to node'
        For Each objectClassString In sortedList.Keys

            If canceled Then Exit Sub
            ' One progress step per child container across the whole recursion, which matches the
            ' per-container maximum set in read_dir_tree.
            If treeProgressShow Then
                set_cache_progress(treeProgressStart + treeProgress)
                treeProgress += 1
            End If

            subNode = New TreeNode
            subNode.Text = objectClassString
            subNode.Tag = sortedList(objectClassString)(0)
            subNode.ToolTipText = sortedList(objectClassString)(1)

            'check for deleted objects'
            If parentLex.dirType = 2 _
            AndAlso objectClassString.ToLower = "deleted objects" Then
                subNode.ImageIndex = mod_helper_types.classIcon("LEX_DeletedObjects", parentLex)
            Else
                subNode.ImageIndex = mod_helper_types.classIcon(sortedList(objectClassString)(1), parentLex)
            End If

            ' For image index 11 the selected image is left unset; every other icon is reused when
            ' the node is selected.
            If subNode.ImageIndex <> 11 Then
                subNode.SelectedImageIndex = subNode.ImageIndex
            End If

            'call subcontainer loop for subsequent container levels without a gui refresh'
            get_subcontainers(subNode, showResults, False, ignoreErrors)
            ' Cancel is checked after each subtree. A node whose class is listed in the form's
            ' pseudoContainers is kept only when it has child containers; nodes of every other
            ' class are always added.
            If canceled Then Exit Sub

            'skip container if a pseudo container and no childs are found'
            If Not parentLex.pseudoContainers.Contains(sortedList(objectClassString)(1)) OrElse showResults Then
                parent.Nodes.Add(subNode)
            End If

            If canceled Then Exit Sub

        Next

    End Sub

    ''' <summary>
    ''' State shared between the polling loop in read_dir_tree and searchCallback: the callback
    ''' writes the response or error details and then raises asyncGotResponse.
    ''' </summary>
    Private asyncCallbackDeleg As System.AsyncCallback = AddressOf searchCallback
    Private asyncSearchReponse As SearchResponse = Nothing
    Private asyncGotResponse As Boolean
    Private asyncExMessage As String
    Private asyncExCode As Integer

    ''' <summary>
    ''' Completion callback for BeginSendRequest. EndSendRequest surfaces any request failure, and
    ''' its message and Err.Number are kept for read_dir_tree to rethrow; the flag is raised only
    ''' after the results are stored.
    ''' </summary>
    Private Sub searchCallback(ByVal result As System.IAsyncResult)

        Try
            asyncSearchReponse = CType(parentLex.ldapCon.EndSendRequest(result), SearchResponse)
        Catch ex As Exception
            asyncExMessage = ex.Message
            asyncExCode = Err.Number
        End Try

        asyncGotResponse = True

    End Sub

    ''' <summary>
    ''' Queries the direct children of node into a new sorted list for check_nodes during a reload.
    ''' Unlike get_subcontainers it does not recurse, it uses the pseudo-aware container filter, and
    ''' it asks check_for_childs whether each pseudo container has children. Reported failures set
    ''' reloadError and cancel, while a vanished node is handled separately.
    ''' </summary>
    Private Sub reload_subcontainers(ByRef node As TreeNode, ByRef ouArray As SortedList)

        Dim errBox As dlg_msgbox
        Dim errMessage As String
        Dim tmpDirAttribute As DirectoryAttribute

        Dim showResults As Boolean

        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim pageControl As PageResultRequestControl = Nothing

        Dim ouCollection As New Collection

        Dim ldapPagedResults As Boolean = Not (parentLex.ldapConInfo.ldapPageSize = 0)
        Dim lPGResponsePos As Integer
        Dim entryCount As Integer

        Dim objectLDAPPath As String
        Dim searchResult As SearchResultEntry

        Dim tmpHash As Hashtable
        Dim dirEntryColl(-1) As Object

        Dim ouObjectClass, ouPath As String


        Dim objectClassArray() As Object
        Dim objectClassString As String


        ' A fresh list is made every time, so a node that is skipped or returns nothing yields an
        ' empty list, and check_nodes then removes all of its children.
        ouArray = New SortedList

        ' With dirType 2, the deleted objects container is not re-queried, and its listing stays
        ' empty.
        If parentLex.dirType = 2 _
        AndAlso node.Text.ToLower = "deleted objects" Then GoTo no_pg_support

        Try
            'get childs for current entry'
            searchRequest = New SearchRequest(CStr(node.Tag), _
                parentLex.ldapContainerFilterPseudo, _
                System.DirectoryServices.Protocols.SearchScope.OneLevel, _
                New String(1) {"objectClass", "structuralObjectClass"})

            mod_ldap.add_ldapcontrols(searchRequest, parentLex.ldapConInfo.ldapControls)

            If ldapPagedResults Then
                pageControl = New PageResultRequestControl(parentLex.ldapConInfo.ldapPageSize)
                ' Critical here, unlike in the full read, so the server must honor paging or fail
                ' the request.
                pageControl.IsCritical = True
                searchRequest.Controls.Add(pageControl)
            End If

            Do

                Try
                    searchResponse = CType(parentLex.ldapCon.SendRequest(searchRequest), SearchResponse)
                Catch sDex As DirectoryOperationException
                    ' Same retry as in get_subcontainers: add the extra control and send the
                    ' request again.
                    If parentLex.dirType = 2 AndAlso _
                    sDex.Response.ResultCode = ResultCode.Other Then
                        mod_ldap.add_single_ldapcontrol(searchRequest, "1.2.840.113556.1.4.1339", New Byte() {}, False, True)
                        GoTo [continue]
                    Else
                        Throw sDex
                    End If
                End Try

                ' If the response lacks the paging control, the reload is abandoned: reloadError
                ' is set, the user is told, and the run is canceled.
                If ldapPagedResults AndAlso _
                Not mod_ldap.ldapResponse_PGControl_Check(searchResponse, lPGResponsePos) Then

                    'no PG support'
                    parentLex.reloadError = True
                    'ask for user reaction'
                    errBox = New dlg_msgbox( _
                    "Object tree read error", _
                    "Could not read container list from container " & vbCrLf & _
                    mod_helper.tailorString(searchRequest.DistinguishedName, 370) & vbCrLf & vbCrLf & _
                    "PagedResults are not supported.", _
                    "", _
                    MsgBoxStyle.Critical, _
                    MsgBoxStyle.OkOnly, _
                    False, _
                    False, _
                    parentLex, _
                    425, _
                    120, _
                    35) : errBox.ShowDialog()
                    canceled = True
                    Exit Sub

                End If

                For Each searchResult In searchResponse.Entries

                    entryCount += 1

                    ' In case cancel button is clicked'
                    If canceled Then Exit Sub

                    'put all attributes in a hash table'
                    tmpHash = New Hashtable(mod_helper.ciComparer)

                    For Each tmpDirAttribute In searchResult.Attributes.Values
                        mod_ldap.get_attribute_values(tmpDirAttribute, dirEntryColl, True)
                        tmpHash.Add(tmpDirAttribute.Name, dirEntryColl)
                    Next

                    ouPath = Replace(searchResult.DistinguishedName, "\/", "/", , , CompareMethod.Text)
                    ouObjectClass = mod_ldap.get_objectClass(parentLex.dirType, tmpHash)

                    ' Each pseudo-container entry costs an extra search through check_for_childs
                    ' and is only listed when it has a child.
                    If Not parentLex.pseudoContainers.Contains(ouObjectClass) _
                    OrElse check_for_childs(ouPath) Then
                        ouArray.Add(mod_ldap.get_rdn_pure(ouPath), New Object() {ouPath, ouObjectClass})
                    End If

                Next

                If Not ldapPagedResults Then
                    'exit loop if no PG support' 
                    Exit Do
                Else
                    ' Jumping to exit_sub after the last page has the same effect as leaving the
                    ' loop.
                    If CType(searchResponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie.Length <> 0 Then
                        'cookie for next search'
                        pageControl.Cookie = CType(searchResponse.Controls(lPGResponsePos), PageResultResponseControl).Cookie
                    Else
                        'exit loop if done'
                        GoTo exit_sub
                    End If
                End If
[continue]:
            Loop

        Catch dex As DirectoryOperationException

            If parentLex.isOnShutDown Then
                canceled = True
                Exit Sub
            Else

                ' NoSuchObject means the node is gone. For the base node the whole reload cancels;
                ' otherwise ouArray becomes Nothing, which the completion handler treats as a
                ' removed node.
                If Not IsNothing(dex.Response) AndAlso dex.Response.ResultCode = ResultCode.NoSuchObject Then
                    'object does not exist anymore'
                    If node.Tag = parentLex.ldapConInfo.ldapBase Then
                        canceled = True
                    Else
                        ouArray = Nothing
                    End If
                    Exit Sub
                Else

                    ' Other directory errors set reloadError, which makes later reloads stop at
                    ' once in DoWork, and they also cancel this run.
                    parentLex.reloadError = True

                    If Not IsNothing(dex.Response) Then
                        errMessage = "[" & dex.Response.ResultCode & "] " & dex.Message & vbCrLf & vbCrLf & dex.Response.ErrorMessage
                    Else
                        errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)
                    End If


                    'ask for user reaction'
                    errBox = New dlg_msgbox( _
                    "Object tree read error", _
                    "Could not read objects from container " & vbCrLf & _
                    mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                    "Error message:", _
                    errMessage, _
                    MsgBoxStyle.Critical, _
                    MsgBoxStyle.OkOnly, _
                    False, _
                    True, _
                    parentLex, _
                    425, _
                    200, _
                    60) : errBox.ShowDialog()
                    canceled = True

                End If
            End If
        Catch ex As Exception

            If parentLex.isOnShutDown Then
                canceled = True
                Exit Sub
            Else

                parentLex.reloadError = True
                errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)

                'ask for user reaction'
                errBox = New dlg_msgbox( _
                "Object tree read error", _
                "Could not read objects from container " & vbCrLf & _
                mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                "Error message:", _
                errMessage, _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, _
                True, _
                parentLex, _
                425, _
                200, _
                60) : errBox.ShowDialog()
                canceled = True

            End If
        End Try

' Both labels just end the method; jumping here keeps the ouArray built so far.
no_pg_support:

exit_sub:

    End Sub

    ''' <summary>
    ''' Tells whether a container has at least one child of any class. It runs a one-level search
    ''' that requests no attributes through 1.1 and, with paging on, uses a page size of 1. It
    ''' returns False on any error and is called once per pseudo-container entry during a reload.
    ''' </summary>
    Private Function check_for_childs(ByRef objLDAPPath As String) As Boolean

        Dim errBox As dlg_msgbox
        Dim errMessage As String

        Dim searchRequest As SearchRequest = Nothing
        Dim searchResponse As SearchResponse = Nothing
        Dim pageControl As PageResultRequestControl = Nothing

        Dim ldapPagedResults As Boolean = Not (parentLex.ldapConInfo.ldapPageSize = 0)
        Dim lPGResponsePos As Integer
        Dim childCount As Integer = 0

        ' Default result for every early exit.
        check_for_childs = False

        Try
            'get childs for current entry'
            searchRequest = New SearchRequest(objLDAPPath, _
                "(objectClass=*)", _
                System.DirectoryServices.Protocols.SearchScope.OneLevel, _
                New String(0) {"1.1"})

            ' The connection's controls come first, then the extra control the following line adds
            ' to this request.
            mod_ldap.add_ldapcontrols(searchRequest, parentLex.ldapConInfo.ldapControls)

            'request only one child object'
            mod_ldap.add_single_ldapcontrol(searchRequest, "1.2.840.113556.1.4.1339", New Byte() {}, False, True)

            If ldapPagedResults Then
                pageControl = New PageResultRequestControl(1)
                ' Critical, so a server without paging fails the search instead of returning every
                ' child.
                pageControl.IsCritical = True
                searchRequest.Controls.Add(pageControl)
            End If

            searchResponse = CType(parentLex.ldapCon.SendRequest(searchRequest), SearchResponse)

            'if paging was supported'
            If ldapPagedResults AndAlso _
            Not mod_ldap.ldapResponse_PGControl_Check(searchResponse, lPGResponsePos) Then

                'no PG support'
                parentLex.reloadError = True
                'ask for user reaction'
                errBox = New dlg_msgbox( _
                "Object tree read error", _
                "Could not read container list from container " & vbCrLf & _
                mod_helper.tailorString(searchRequest.DistinguishedName, 370) & vbCrLf & vbCrLf & _
                "PagedResults are not supported.", _
                "", _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, _
                False, _
                parentLex, _
                425, _
                120, _
                35) : errBox.ShowDialog()
                canceled = True
                Exit Function

            End If

            ' Any entry at all, even on a page of one, means the container has children.
            childCount = searchResponse.Entries.Count

        Catch dex As DirectoryOperationException

            ' A directory error sets reloadError and returns False without setting canceled, so
            ' the reload goes on and the pseudo container is left out; the general Catch below
            ' does cancel.
            If parentLex.isOnShutDown Then
                canceled = True
                Exit Function
            Else
                parentLex.reloadError = True

                If Not IsNothing(dex.Response) Then
                    errMessage = "[" & dex.Response.ResultCode & "] " & dex.Message & vbCrLf & vbCrLf & dex.Response.ErrorMessage
                Else
                    errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)
                End If


                'ask for user reaction'
                errBox = New dlg_msgbox( _
                "Object tree read error", _
                "Could not read objects from container " & vbCrLf & _
                mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                "Error message:", _
                errMessage, _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, _
                True, _
                parentLex, _
                425, _
                200, _
                60) : errBox.ShowDialog()
                check_for_childs = False
                Exit Function
            End If
        Catch ex As Exception

            If parentLex.isOnShutDown Then
                canceled = True
                Exit Function
            Else
                parentLex.reloadError = True
                errMessage = "[" & CStr(Err.Number) & "] " & Trim$(Err.Description)

                'ask for user reaction'
                errBox = New dlg_msgbox( _
                "Object tree read error", _
                "Could not read objects from container " & vbCrLf & _
                mod_helper.tailorString(searchRequest.DistinguishedName, 375) & vbCrLf & vbCrLf & _
                "Error message:", _
                errMessage, _
                MsgBoxStyle.Critical, _
                MsgBoxStyle.OkOnly, _
                False, _
                True, _
                parentLex, _
                425, _
                200, _
                60) : errBox.ShowDialog()
                canceled = True
                check_for_childs = False
                Exit Function
            End If

        End Try

        Return (childCount > 0)

    End Function

    ''' <summary>
    ''' Merges a fresh listing into checkNode's children in four passes: drop children missing from
    ''' the listing, drop duplicate names, re-sort if the order is broken, then refresh matching
    ''' children and insert missing ones in order. It returns whether anything changed. Example:
    ''' children A, B, D and listing A, C, D: B is removed, A and D get a fresh Tag and icon, and C
    ''' is inserted before D because D compares greater than C.
    ''' </summary>
    Private Function check_nodes(ByVal checkNode As TreeNode, ByVal foundNodes As SortedList) As Boolean

        Dim newNode, childNode As TreeNode

        Dim subNodesHash As New Hashtable
        Dim tmpSubnode As TreeNode
        Dim objectClass As String
        Dim nodeFound As Boolean
        Dim treeChanged As Boolean = False

        Dim idx As Integer

        ' Runs backwards so that removing a node does not shift the indexes still to be visited.
        For idx = checkNode.Nodes.Count - 1 To 0 Step -1
            If Not foundNodes.Contains(checkNode.Nodes(idx).Text) Then
                checkNode.Nodes(idx).Remove()
                treeChanged = True
            End If
        Next

        For Each childNode In checkNode.Nodes

            ' Of two children with the same text, the one with at least as many children stays; on
            ' a tie, the later one wins.
            If Not subNodesHash.ContainsKey(childNode.Text) Then
                subNodesHash.Add(childNode.Text, childNode)
            Else
                If childNode.Nodes.Count >= subNodesHash(childNode.Text).Nodes.Count Then
                    subNodesHash(childNode.Text).Remove()
                    subNodesHash(childNode.Text) = childNode
                    treeChanged = True
                Else
                    'remove current node'
                    childNode.Remove()
                    treeChanged = True
                End If
            End If

        Next

        Dim tmpRDN As String = ""
        Dim reSort As Boolean = False

        'check if resort is required'
        For Each childNode In checkNode.Nodes
            ' LCase and Option Compare Text make this a textual comparison; the first child that
            ' sorts below its predecessor triggers a full re-sort.
            If LCase(childNode.Text) < LCase(tmpRDN) Then
                reSort = True
                Exit For
            Else
                tmpRDN = childNode.Text
            End If
        Next

        Dim sortedTree As SortedList
        Dim key As String

        If reSort Then

            ' Nodes are collected by text, all detached, and then added back in the list's key
            ' order.
            sortedTree = New SortedList
            For Each childNode In checkNode.Nodes
                sortedTree.Add(childNode.Text, childNode)
            Next

            For Each key In sortedTree.Keys
                sortedTree(key).Remove()
            Next

            For Each key In sortedTree.Keys
                checkNode.Nodes.Add(sortedTree(key))
            Next

            treeChanged = True

        End If

        'add a new tree item with the current Name to this node
        ' if the names are not in alphabetical order'
        For Each key In foundNodes.Keys

            ' For each listed name, the children are scanned in order: a match is refreshed in
            ' place, and the first child that sorts after the name marks where a new node goes.
            nodeFound = False

            For Each childNode In checkNode.Nodes

                ' Under Option Compare Text this match ignores case.
                If childNode.Text = key Then
                    nodeFound = True

                    childNode.Tag = foundNodes(key)(0)
                    childNode.ToolTipText = foundNodes(key)(1)

                    'check for deleted objects'
                    If parentLex.dirType = 2 _
                    AndAlso key.ToLower = "deleted objects" Then
                        childNode.ImageIndex = mod_helper_types.classIcon("LEX_DeletedObjects", parentLex)
                    Else
                        childNode.ImageIndex = mod_helper_types.classIcon(foundNodes(key)(1), parentLex)
                    End If

                    If childNode.ImageIndex = 11 Then
                        Exit For
                    Else
                        childNode.SelectedImageIndex = childNode.ImageIndex
                        Exit For
                    End If

                Else

                    ' StrComp with CompareMethod.Text also ignores case, consistent with the match
                    ' above.
                    If StrComp(childNode.Text, key, CompareMethod.Text) > 0 Then
                        newNode = New TreeNode(key)

                        newNode.Tag = foundNodes(key)(0)
                        newNode.ToolTipText = foundNodes(key)(1)

                        'check for deleted objects'
                        If parentLex.dirType = 2 _
                        AndAlso key.ToLower = "deleted objects" Then
                            newNode.ImageIndex = mod_helper_types.classIcon("LEX_DeletedObjects", parentLex)
                        Else
                            newNode.ImageIndex = mod_helper_types.classIcon(foundNodes(key)(1), parentLex)
                        End If

                        If newNode.ImageIndex <> 11 Then
                            newNode.SelectedImageIndex = newNode.ImageIndex
                        End If

                        ' Inserting at the larger child's index places the new node just before
                        ' it, which keeps the children sorted.
                        checkNode.Nodes.Insert(childNode.Index, newNode)
                        nodeFound = True
                        treeChanged = True

                        Exit For
                    End If
                End If

            Next

            ' A name that sorts after every child, or any name when checkNode has no children, is
            ' appended at the end.
            If nodeFound = False OrElse _
            checkNode.Nodes.Count = 0 Then

                newNode = New TreeNode(key)

                newNode.Tag = foundNodes(key)(0)
                newNode.ToolTipText = foundNodes(key)(1)

                'check for deleted objects'
                If parentLex.dirType = 2 _
                AndAlso key.ToLower = "deleted objects" Then
                    newNode.ImageIndex = mod_helper_types.classIcon("LEX_DeletedObjects", parentLex)
                Else
                    newNode.ImageIndex = mod_helper_types.classIcon(foundNodes(key)(1), parentLex)
                End If

                If newNode.ImageIndex <> 11 Then
                    newNode.SelectedImageIndex = newNode.ImageIndex
                End If

                checkNode.Nodes.Insert(checkNode.Nodes.Count, newNode)
                ' Only appended nodes trigger the expand option; nodes inserted in the middle do
                ' not.
                If expand Then checkNode.Expand()
                treeChanged = True

            End If
        Next

        Return treeChanged

    End Function

    ''' <summary>
    ''' Called during the read from DoWork. Off the form's thread, it re-invokes itself on that
    ''' thread through Invoke, which waits until the progress bar is updated.
    ''' </summary>
    Private Sub set_cache_progress(ByVal intvar As Integer)

        'cache progr. bar'
        If parentLex.InvokeRequired Then
            Dim parX As New mod_helper.delegate_integer(AddressOf set_cache_progress)
            Dim args() As Object = {intvar}
            parentLex.Invoke(parX, args)
        Else
            parentLex.pgb_status1.Value = intvar
        End If

    End Sub

    ''' <summary>
    ''' Marshals to the form's thread in the same way as set_cache_progress, then sets the progress
    ''' bar's maximum.
    ''' </summary>
    Private Sub set_cache_pgb_maxsize(ByVal intvar As Integer)

        'cache progr. bar'
        If parentLex.InvokeRequired Then
            Dim parX As New mod_helper.delegate_integer(AddressOf set_cache_pgb_maxsize)
            Dim args() As Object = {intvar}
            parentLex.Invoke(parX, args)
        Else
            parentLex.pgb_status1.Maximum = intvar
        End If

    End Sub

    ''' <summary>
    ''' Checks both controls, since either could need marshaling, and then repeats the call on the
    ''' form's thread. True restores the default cursor and False shows the app-starting cursor.
    ''' </summary>
    Private Sub set_cursor(ByVal boolvar As Boolean)

        If parentLex.lst.InvokeRequired OrElse _
        parentLex.trv.InvokeRequired Then
            Dim parX As New mod_helper.delegate_boolean(AddressOf set_cursor)
            Dim args() As Object = {boolvar}
            parentLex.Invoke(parX, args)
        Else
            If boolvar Then
                'no wait indicator'
                parentLex.trv.Cursor = Cursors.Default
                parentLex.lst.Cursor = Cursors.Default
            Else
                'show wait indicator'
                parentLex.trv.Cursor = Cursors.AppStarting
                parentLex.lst.Cursor = Cursors.AppStarting
            End If
        End If

    End Sub

End Class
