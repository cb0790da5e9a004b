Option Compare Text

Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms.ListView
Imports System.Collections
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Environment
Imports System.DirectoryServices

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    ' ********************************************************************************
    ' lex - the main form in LEX. It contains the tree- and listview.
    '
    ' DESCRIPTION
    ' Both the LDAP object browser, all LDAP search results and the "Add an attribute
    ' to a container"-feature are handled in this class.
    '
    ' Functionality here includes:
    ' - explore(...): Connects LEX to any LDAP server and displayes the top of the tree
    ' - show_object(...): Expands the tree for a chosen OU and displayes all captured
    '   LDAP objects in the listview
    ' - att_window(...): Fires up a new Attribute Window to display all the attributes
    '   of an LDAP object
    ' - cmp_window(...): Fires up a new Attribute Window to add new attributes to a
    '   current LDAP object
    ' - Various other event handlers and display logic
    ' ********************************************************************************

    ' LDAP-Data

    ' Tree data

    ' MoveList

    ' SearchResultMode UI components

    ' Attributes stuff

    ' ********************************************************************************
    ' explore
    '
    ' DESCRIPTION
    ' Connect LEX to the LDAP server and display the root of the tree according
    ' to the base search object in "LdapConnection".
    '
    ' ********************************************************************************
    Public Function explore(ByVal lConInfoVar As LdapConnectionInfo, ByVal lFilter As String, ByVal linkedAttrHandling As Boolean) As Boolean
        ' The value is kept from before connecting. The attribute columns below are inserted or
        ' removed only if attUseSchema differs after the new connection.
        Dim oldAttUseSchema As Boolean = attUseSchema

        Try
            ' PREREQUISITES ------------------------------------------------------------
            ' Disconnect existing connections, if there are any
            disconnect(False)

            ' Build LDAP filter
            ldapConInfo = New LdapConnectionInfo(lConInfoVar)
            ldapLinkedAttrHandling = linkedAttrHandling

            ' If we're in SelectMode, we keep our current top OU in case the 
            ' user wants to browse other OUs deeper in the tree
            If selectMode AndAlso parentLex.searchResultMode Then
                If ldapConInfo.ldapBase <> parentLex.nextParent.ldapConInfo.ldapBase Then
                    Me.ouTree = Nothing
                    ldapConInfo.ldapBase = parentLex.nextParent.ldapConInfo.ldapBase
                End If
            End If

            ' CONNECT TO SERVER --------------------------------------------------------
            ' Try to connect to server
            If Not mod_ldap.connect_to_server(Me) Then
                ' Search-result and picker windows close with Cancel and empty arrays, so callers
                ' can read Length without a null check.
                If searchResultMode OrElse selectMode Then
                    selectedObjectDN = New String() {}
                    selectedObjectClass = New String() {}
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                    Return False
                ElseIf cliForce Then
                    Me.Close()
                    Return False
                Else
                    ' Clear the startup profile and object before calling connect() again, so the
                    ' retry does not reuse them.
                    firstProf = ""
                    ldapFirstObj = ""
                    switch_controls(False)
                    connect()
                    Return False
                End If
            Else
                ' LEX may have been asked to shut down while connecting
                My.Application.DoEvents()
                If isOnShutDown Then Exit Try
            End If

            ' INITIALIZE FILTERS AND SCHEMA --------------------------------------------
            If Not ldapFirstObj.ToLower.EndsWith(ldapConInfo.ldapBase.ToLower) Then ldapFirstObj = ""

            ' Set Filter to all objects, if this LEX was called in SelectMode
            If selectMode Then lFilter = "(objectClass=*)"

            ' Build the LDAP filters
            ldapFilterPure = mod_ldap.absolut_ldap_filter(lFilter, timeStringSyntax)
            ldapFilter = mod_ldap.build_ldap_filter(Me)
            ldapContainerFilter = mod_ldap.build_container_filter(Me)
            ldapContainerFilterPseudo = mod_ldap.build_pseudo_filter(Me)

            ' Column Hashes
            mod_columns.build_lst_column_hashes(Me)

            ' Colorize filter download button
            colorize_filter_button()

            ' Update saved look of LDAP connection in new LDAP object
            ldapConInfo.gotSchema = gotSchema
            ldapConInfo.schIdx = schIdx
            ldapConInfo.attUseSchema = attUseSchema

            '( DISPLAY TREEVIEW
            ' Update parameters and switch buttons
            disconnected = False
            lstSortAsc = True
            lstSortColumn = 0

            attSortAsc = True
            attSortColumn = 0

            ' Each connection starts a new back/forward history. Ctrl+Left only works once moveIdx
            ' is greater than 1.
            moveIdx = 0
            moveMax = 0
            moveList.Clear()
            btn_fwd.Visible = False
            btn_fwd_disabled.Visible = True
            btn_back.Visible = False
            btn_back_disabled.Visible = True

            '' Cache file name
            Dim displayName As String = ldapConInfo.ldapUser
            ' Anonymous connections and connections with current Windows credentials use a fixed
            ' name or the Windows account. This keeps their cache file separate from other
            ' identities on the same server, port and base.
            If ldapConInfo.ldapAuthType = lexc.C_AuthTypeValue("Anonymous") Then displayName = "Anonymous"
            If ldapConInfo.ldapUseCurrentCreds Then displayName = Environ("USERDOMAIN") & "\" & Environ("USERNAME")
            cacheFile = mod_tree_serialize.cache_file_name(ldapConInfo.ldapServer, ldapConInfo.ldapPort, displayName, ldapConInfo.ldapBase)

            ' Special SearchResults filter/base view
            If searchResultMode Then
                ' An empty base with dirType 2 is labelled as the Global Catalog instead of being
                ' shown as blank text.
                If ldapConInfo.ldapBase = "" AndAlso dirType = 2 Then
                    specialHeaderBase.Text = "Search Base is the Global Catalog"
                Else
                    specialHeaderBase.Text = ldapConInfo.ldapBase
                End If
                specialHeaderText.Text = ldapFilterPure

                show_search_trv()
            Else
                ' Shutdown may also have started during the search-result branch decision above.
                If isOnShutDown Then Exit Try

                ' Cache the tree for first use. All other
                ' explorations hitting the server via treeview.
                If IsNothing(ouTree) Then
                    ' The interim tree is shown only when there is no cache file to load from.
                    ' ldapFirstObj stays set on this path.
                    If cacheFile = "" Or Not File.Exists(cacheFile) Then
                        show_interim_trv()
                    End If

                    lbl_status1.Visible = True
                    lbl_status1.Text = "Caching the dir tree..."

                    fill_cache(False, True)
                Else
                    ' The tree is already there, so it is shown at once. The startup object is
                    ' opened now and then cleared, so it is opened only once.
                    isFullyCached = True
                    show_trv()
                    lbl_status1.Text = ""
                    lbl_status1.Visible = False

                    ' If a background-started LEX window gets asked to show an 
                    ' object on startup, then do it here
                    If ldapFirstObj <> "" Then show_object(ldapFirstObj)
                    ldapFirstObj = ""
                End If
            End If
            '( END DISPLAY TREEVIEW

            '( CHANGE DISPLAY OF ATTRIBUTE WINDOW
            ' Filter buttons are switched according to the attribute filter mode
            If ldapConInfo.ldapAttrFilterMode = 0 Then
                btn_att_filter_d.Image = My.Resources.Resources.Cmd_Filter
                btn_att_filter_r.Image = My.Resources.Resources.Cmd_Filter
            Else
                btn_att_filter_d.Image = My.Resources.Resources.Cmd_FilterBold
                btn_att_filter_r.Image = My.Resources.Resources.Cmd_FilterBold
            End If

            ' CLM_SIZE is 3 with schema and 2 without.
            CLM_SIZE = IIf(attUseSchema, 3, 2)
            attSortColumn = 0
            attSortAsc = True
            ' Insert/remove attribute columns
            ' depending on wether we're using schema or not
            If oldAttUseSchema <> attUseSchema Then
                ' The insert indexes rely on this order. Each later index assumes the earlier
                ' columns are already in place. Type goes in at 2 and pushes the old column 2 to
                ' 3, so single goes in at 4.
                If attUseSchema Then
                    att.Columns.Insert(2, column_type)
                    att.Columns.Insert(4, column_single)
                    att.Columns.Insert(5, column_must)
                    att.Columns.Insert(6, column_ro)
                    att.Columns.Insert(7, column_op_idx)
                Else
                    att.Columns.Remove(column_type)
                    att.Columns.Remove(column_single)
                    att.Columns.Remove(column_must)
                    att.Columns.Remove(column_ro)
                    att.Columns.Remove(column_op_idx)
                End If
            End If
            '( END CHANGE DISPLAY OF ATTRIBUTE WINDOW

            Dim rdn As String = mod_ldap.get_rdn_pure(ldapConInfo.ldapUser)
            If ldapConInfo.ldapAuthType = lexc.C_AuthTypeValue("Anonymous") Then rdn = "Anonymous"
            If ldapConInfo.ldapUseCurrentCreds Then rdn = Environ("USERDOMAIN") & "\" & Environ("USERNAME")

            ' Control Objects Enablement
            switch_controls(True)
            If selectMode AndAlso Not (Me.ouTree Is Nothing) Then Me.ouTree.Expand()

            ' Set Windows Titel
            If Not searchResultMode And Not selectMode Then
                Me.Text = UCase(ldapConInfo.ldapServer) & " [" & rdn & "] - LEX"
            End If

            ' See how many lex* windows we've got. If we're just running 1, we'll
            ' remind the user that we've open all windows in Readonly-Mode!
            If G_lexNum = 1 AndAlso G_readOnlyInform AndAlso G_readonlyLEX AndAlso G_appCounter = 1 Then
                G_appCounter += 1
                ' Only ONE READONLY SCREEN
                Dim dlgRoInfo As dlg_msgbox_ro
                dlgRoInfo = New dlg_msgbox_ro(Me)
                dlgRoInfo.Visible = True
            End If

            Return True
        Catch ex As Exception
            ' During shutdown, errors are not shown and the function returns False.
            If isOnShutDown Then Exit Try

            Dim ldapError As String = "[" & Err.Number & "] " & Trim(Err.Description)
            Dim dlgErr As dlg_msgbox = New dlg_msgbox("Internal Error", "Could not create a valid connection." _
                                                      & vbNewLine & vbNewLine & "Error message:", ldapError & vbNewLine _
                                                      & "LEX: explore()", vbCritical, vbOKOnly, False, True, Me, 400, 185, 45)
            dlgErr.ShowDialog()
        End Try

        Return False
    End Function

    ' ********************************************************************************
    ' show_object
    '
    ' DESCRIPTION
    ' Expand the tree, given a certain object DN (coming from a link or a connect
    ' request) as parameter
    '
    ' ********************************************************************************
    Public Sub show_object(ByVal objDN As String)
        Dim matched As Boolean
        Dim objNam() As String = New String() {}   ' List of OUs from objDN in reverse order (excl. Root)
        Dim k As Integer
        Dim subNode As TreeNode
        Dim parNode As TreeNode
        parNode = Nothing

        matched = True

        ' An empty tree means nothing has been loaded, so there is nothing to search and no
        ' message is shown.
        If trv.Nodes.Count = 0 Then
            Return
        Else
            parNode = trv.Nodes(0)
        End If

        ' Setting the selection to the same node does not raise a selection change. Clearing it
        ' here makes sure the assignment at the end always counts as a change.
        trv.SelectedNode = Nothing

        If objDN.Contains("=") Then
            ' The root node's Tag holds its DN, and k is the last position where it appears in
            ' objDN. For example, with root "DC=x,DC=y" and objDN "OU=b,OU=c,DC=x,DC=y", k is 11,
            ' and Left(objDN, 9) gives "OU=b,OU=c" without the comma that joins it to the root.
            k = InStrRev(objDN, CStr(trv.Nodes(0).Tag), , CompareMethod.Text)

            ' When k is 0 the root DN does not occur in objDN. When k is 2 only one character
            ' comes before it, so it cannot be a whole RDN plus separator. Both cases are treated
            ' as outside this tree.
            If k = 0 Then
                ' Object outside of this tree. Bail out.
                matched = False

            ElseIf k = 2 Then
                ' Object outside of this tree, due to OU="Users" versus CN="Users" comparison.
                ' Bail out.
                matched = False

            ElseIf k = 1 Then
                ' We're looking at the tree root
                objNam = New String() {trv.Nodes(0).Text}
            Else
                ' We're somewhere down below. Push n-1 names
                ' in objNam(1..n-1) and put the Root in objNam(0)
                objNam = Split(mod_ldap.get_reverse_dn(Strings.Left(objDN, k - 2)), " / ")

                ' Grow the array by one slot so the root can be placed first. Array.Copy handles
                ' the overlapping source and target correctly, so every name moves up one place
                ' without being overwritten.
                ReDim Preserve objNam(UBound(objNam) + 1)

                Array.Copy(objNam, 0, objNam, 1, objNam.Length - 1)
                objNam(0) = trv.Nodes(0).Text
            End If
        Else
            ' Dotted names are matched against the root in the same form returned by get_novdn.
            ' Left(objDN, k - 2) drops the "." that joins the lower part to the root.
            k = InStrRev(objDN, mod_ldap.get_novdn(CStr(trv.Nodes(0).Tag)), , CompareMethod.Text)

            If k = 0 Then
                ' Object outside of this tree. Bail out.
                matched = False
            ElseIf k = 2 Then
                ' Object outside of this tree, due to OU="Users" versus CN="Users" comparison.
                ' Bail out.
                matched = False
            ElseIf k = 1 Then
                ' We're looking at the tree root
                objNam = New String() {trv.Nodes(0).Text}
            Else
                ' We're somewhere down below. Push n-1 names
                ' in objNam(0..(n-1)-1) and put last one (Root) in objNam(n-1)
                objNam = Split(Strings.Left(objDN, k - 2), ".")

                ' The root goes at the end here. The Reverse below then puts it at index 0,
                ' followed by the names from the root downwards, which is the order the walk below
                ' expects.
                ReDim Preserve objNam(UBound(objNam) + 1)

                objNam(UBound(objNam)) = trv.Nodes(0).Text

                ' We're going forward here
                System.Array.Reverse(objNam)
            End If
        End If

        If matched = False Then
            Dim dlgErr As dlg_msgbox = New dlg_msgbox("Object Read Error", "Could not find object in LDAP tree " _
                                                      & vbNewLine & mod_helper.tailorString(Me.trv.Nodes(0).Tag, 375) _
                                                      & vbNewLine & vbNewLine & "Base container of the object [" _
                                                      & objDN & "] seems not to be in the same tree as the tree which is currently loaded in LEX", "", vbExclamation, vbOKOnly, False, False, Me, 425, 140, 55)

            dlgErr.ShowDialog()
            Return
        End If

        ' The object is the tree root
        If UBound(objNam) = 0 OrElse parNode.Tag = objDN OrElse mod_ldap.get_novdn(CStr(parNode.Tag)) = objDN Then
            trv.Nodes(0).Expand()
            trv.Focus()
            trv.Nodes(0).EnsureVisible()
            trv.SelectedNode = trv.Nodes(0)
            Return
        End If

        ' the set of nodes and even children of nodes have to be expanded now
        Dim loopTo As Integer
        ' UBound works from 0, k normally expects 1's...
        ' We want to ensureVisible() the base object when we've
        ' finished looping
        loopTo = CType(IIf(trv_exploded, UBound(objNam), UBound(objNam) - 1), Integer) '--- expand all nodes (1, because I've stored the RootNode separately

        ' Go via objNam(k) into the tree with each higher k
        For k = 1 To loopTo
            parNode.Expand()

            ' Now that we've verifies above that all objNam elements
            ' match their $root part, we can start to search the object name in the
            ' subnodes of the current object
            ' Whenever the subnode search fails we can then set the level to explode
            ' further and display all objects from the next higher level
            matched = False

            For Each subNode In parNode.Nodes
                If subNode.Text = objNam(k) Then
                    parNode = subNode
                    matched = True
                    Exit For
                End If
            Next subNode

            ' If mismatch, then leave k, proceed with explode path
            If matched = False Then
                Exit For
            End If
        Next k

        ' node needs to be expanded
        'if the last objNam not yet found then explode the node
        If matched = False AndAlso k <> loopTo Then

            ' The cached children of parNode may be stale, so reload that subtree from the server
            ' and resume the walk at the same k.
            mod_ldap.reload_subtree(Me, parNode, False, False)

            ' Go via objNam(k) into the tree with each higher k
            For k = k To loopTo
                parNode.Expand()

                ' Now that we've verifies above that all objNam elements
                ' match their $root part, we can start to search the object name in the
                ' subnodes of the current object
                ' Whenever the subnode search fails we can then set the level to explode
                ' further and display all objects from the next higher level
                matched = False

                For Each subNode In parNode.Nodes
                    If subNode.Text = objNam(k) Then
                        parNode = subNode
                        matched = True
                        Exit For
                    End If
                Next subNode

                ' If mismatch, then leave k, proceed with explode path
                If matched = False Then
                    Exit For
                End If
            Next k
        End If

        ' the lowest level has not yet been found, maybe
        'the nodes below this level need to be re-cached
        If (matched = False) AndAlso (k <> loopTo) Then
            'get the indexOFobjectName in the complete DN to figure
            ' out the immediate parent container
            Dim iobj As Integer
            Dim parDn As String
            iobj = InStrRev(objDN, objNam(k), , CompareMethod.Text)

            ' there still may be a name with same name in other parent
            ' therefore we have to figure out the exact difference to only
            ' the immediate parent, if OU=... within
            If objDN.Contains("=") Then
                ' Step back to the comma before the unmatched name, so that parDn starts at that
                ' container's own RDN and runs up to the root. If no comma is found, iobj is 0 and
                ' parDn becomes the whole objDN.
                iobj = InStrRev(objDN, ",", iobj, CompareMethod.Text)
            End If
            parDn = Mid(objDN, iobj + 1)

            Dim dlgErr As dlg_msgbox = New dlg_msgbox("Object Read Error", "Could not read objects from container " _
                                                      & vbNewLine & mod_helper.tailorString(parDn, 375) _
                                                      & vbNewLine & vbNewLine & "Container not found. Maybe you should reload your Browser cache by pressing <F5> in the treeview panel.", "", vbExclamation, vbOKOnly, False, False, Me, 425, 140, 55)

            dlgErr.ShowDialog()
            Exit Sub
        End If

        'node is found or not
        'if not found then go back up to the next higher level
        '(last successful level "k - 1" shows correct objects in listview
        ' and mark the expected node

        ' Expected object was child of current object
        ' Ensure, that our new focusObj is always one level below
        ' a newly chosen objDN
        If matched = True AndAlso trv_exploded = True Then
            focusObj = ""
            parNode.EnsureVisible()
            ' Nope, found no specific object, search is fuzzy
        Else
            focusObj = objDN
            parNode.EnsureVisible()
        End If

        trv.SelectedNode = parNode

        ' The recent-objects list only gets a DN when the exact object was reached.
        If matched = True And trv_exploded = True Then
            mru_add(parNode.Tag)
            trv.Focus()
        Else
            lst.Focus()
        End If
    End Sub

    ' ********************************************************************************
    ' att_window
    '
    ' DESCRIPTION
    ' Show atts_attSheet with attributes for current ldapObj
    '
    ' ********************************************************************************
    Public Sub att_window(ByVal ldapConInfo As LdapConnectionInfo, ByVal objDN As String, ByVal objClass As String)
        'load the attributes and classes for the current ldapObj
        Dim frm_Att As lexatt
        frm_Att = New lexatt(Me, ldapConInfo, objDN, objClass, False, Nothing, Nothing, Nothing, Nothing)
        Me.lastForm = frm_Att
        frm_Att.Visible = True
        Me.mru_add(objDN)
        kick_att(frm_Att, frm_Att.attLi, frm_Att.objDN, objClass, False)
    End Sub
    Public Sub cmp_window(ByVal objDNRe As String, ByVal objClassRe As String)
        Dim frmCmp As lexatt
        ' The G_cmp globals give the source window, connection and object. Me and its connection
        ' give the target object.
        frmCmp = New lexatt(G_cmpLex, G_cmpConInfo, G_cmpObjDN, G_cmpObjClass, True, Me, ldapConInfo, objDNRe, objClassRe)
        lastForm = frmCmp
        frmCmp.Visible = True

        ' Fetch all attributes from the target object in use, since we'll be
        ' connecting to a different LDAP server for the new object!
        '
        ' The Worker object will handle filling the attSheet with the data,
        ' as soon as our Attribute Window is fully loaded
        Dim get_att As New get_att_worker(Me, frmCmp, G_cmpObjDN, G_cmpObjClass, False, True, False, 0, False)
        ' attWorking is set before the worker starts, so the window is already marked busy when
        ' filling begins.
        frmCmp.attWorking = True
        get_att.workerThread.RunWorkerAsync()
    End Sub

    ' ********************************************************************************
    ' lex_Key
    '
    ' DESCRIPTION
    ' Key-Handler: We need key events for Back/Fwd-Actions. Apparently .NET does not
    ' provide this natively.
    '
    ' ********************************************************************************
    Private Sub lex_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                mod_helper.online_help(Me, 101020000)
            Case Keys.I
                If Control.ModifierKeys = Keys.Control Then
                    ' Invoke filter builder
                    Me.mnu_tools_openfilterfac_Click(Nothing, Nothing)
                    ' keySuppress makes lex_KeyPress swallow the character event that follows this
                    ' shortcut.
                    keySuppress = True
                End If
            Case Keys.N
                If Control.ModifierKeys = Keys.Control Then
                    mnu_con_new_Click(Nothing, Nothing)
                    keySuppress = True
                End If
            Case Keys.O
                If Control.ModifierKeys = Keys.Control AndAlso Not searchResultMode Then
                    ' Dont connect, if you're in SearchResultMode
                    mnu_con_connect_Click(Nothing, Nothing)
                    keySuppress = True
                End If
            Case Keys.P
                If Control.ModifierKeys = Keys.Control Then
                    ' Invoke LDAP pipe
                    Me.mnu_tools_pipefac_Click(Nothing, Nothing)
                    keySuppress = True
                End If
            Case Keys.S
                If Control.ModifierKeys = Keys.Control AndAlso Not Me.disconnected AndAlso Not Me.searchResultMode Then
                    ' Dont save connection, if we're disconnected or in SearchresultMode
                    mnu_con_save_Click(Nothing, Nothing)
                    keySuppress = True
                End If

            Case Keys.Left
                If disconnected Then Return
                ' The Ctrl+arrow keys are not used for navigation while an in-place edit is
                ' active.
                If Control.ModifierKeys = Keys.Control AndAlso moveIdx > 1 AndAlso Not inPlaceEdit Then
                    btn_back_Click(Nothing, Nothing)
                    keySuppress = True
                End If
            Case Keys.Right
                If disconnected Then Return
                If Control.ModifierKeys = Keys.Control AndAlso moveIdx < moveMax AndAlso Not inPlaceEdit Then
                    btn_fwd_Click(Nothing, Nothing)
                    keySuppress = True
                End If
        End Select
    End Sub

    Private Sub lex_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The flag is reset after one swallowed key press, so only the key press that follows a
        ' shortcut is dropped.
        If keySuppress Then
            e.Handled = True
            keySuppress = False
        End If
    End Sub

    ' ********************************************************************************
    ' lex_FormClosing
    '
    ' DESCRIPTION
    ' Child windows will inherit the Closing-event
    '
    ' ********************************************************************************
    Private Sub lex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Enhances responsiveness when we're closing down LEX
        isOnShutDown = True

        ' (1) With the last closing LEX window, we also close all satellite windows. We do this
        '     in order to make sure they're not in concurrency conflicts with the parent LEX thread
        '     (thus killing it before LEX closes)
        ' (2) We have to decrement lex count variable. We must not decrement in sub-windows, just here.
        G_lexNum -= 1

        Dim counter As Integer
        Dim lexCount As Integer

        If G_lexNum = 0 Then
            Try
                ' All deletions share one Try. The first failing delete ends the loop, and the
                ' remaining files are left in place.
                For counter = 0 To G_filesToRemove.Count - 1
                    File.Delete(G_filesToRemove(counter))
                Next
            Catch ex As Exception
                ' Do nothing, if we could not delete the temporary file. The files will collect in
                ' the temp directory and will some way or other be deleted at next time. This could probably
                ' be due to a file lock from a program reading the temp file.
            End Try

            If Not silentClose Then
                ' Show Thank You Splash Screen
                splash.lbl_thankyou.Visible = True
                splash.parentLex = Me
                splash.timerInterval = 1000
                splash.Visible = True
            End If

            ' Close child windows
            For counter = My.Application.OpenForms.Count - 1 To 0 Step -1
                ' Don't close splash screen before we kill LEX
                If Not TypeOf My.Application.OpenForms.Item(counter) Is lex AndAlso _
                    Not TypeOf My.Application.OpenForms.Item(counter) Is splash AndAlso _
                    Not TypeOf My.Application.OpenForms.Item(counter) Is splash_timebomb AndAlso _
                    Not TypeOf My.Application.OpenForms.Item(counter) Is splash_license Then
                    Try
                        ' Close the other forms
                        My.Application.OpenForms.Item(counter).Close()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' Disconnect LEX from LDAP server
        If Not selectMode Then
            disconnect(True)
        End If

        ' (4) Count how many LEX browser windows remain
        lexCount = G_lexNum
        For Each lexForm As Form In My.Application.OpenForms
            If TypeOf lexForm Is lex Then
                With CType(lexForm, lex)
                    ' Windows in SearchResultMode or SelectMode don't count
                    If .searchResultMode OrElse .selectMode Then
                        lexCount -= 1
                    End If
                End With
            End If
        Next

        ' (5) do we need to save stuff?
        '     save_settings shows a dialog window, thus executing app.do_events().
        '     I haven't tested what consequences this may have on shutdown
        If lexCount = 0 Then
            If Not searchResultMode AndAlso Not selectMode Then
                mod_global_settings.save_settings(Me)
            End If
        End If
    End Sub

    ' ********************************************************************************
    ' btn_ok_Click
    '
    ' DESCRIPTION
    ' Make the selected tree item or array selection the return value
    ' for LEX.exe when run in SelectMode
    '
    ' ********************************************************************************
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        selectedObjectDN = New String() {}      ' Clear the selectedObjectDN array
        selectedObjectClass = New String() {}   ' Clear the selectedObjectClass array

        ' With attShowTrvItem set, the tree node is returned. If no node is selected, nothing
        ' happens and the window stays open.
        If attShowTrvItem Then
            If Not IsNothing(Me.trv.SelectedNode) Then
                selectedObjectDN = New String() {CType(Me.trv.SelectedNode.Tag, String)}
                selectedObjectClass = New String() {CType(Me.trv.SelectedNode.ToolTipText, String)}

                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        ElseIf lst.SelectedIndices.Count > 0 Then
            ' The two arrays grow together and stay parallel. Index i gives a DN from Tag and its
            ' class from ToolTipText. An empty list selection leaves the window open.
            For Each i As Integer In Me.lst.SelectedIndices
                ' Fill selectedObjectDN with selected array items
                ReDim Preserve selectedObjectDN(UBound(selectedObjectDN) + 1)
                selectedObjectDN(UBound(selectedObjectDN)) = CType(Me.lst.Items(i).Tag, String)

                ' Fill selectedObjectClass with selected array items
                ReDim Preserve selectedObjectClass(UBound(selectedObjectClass) + 1)
                selectedObjectClass(UBound(selectedObjectClass)) = CType(Me.lst.Items(i).ToolTipText, String)
            Next

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ' ********************************************************************************
    ' btn_cancel_Click
    '
    ' DESCRIPTION
    ' Clear the selectionArr, on cancel
    '
    ' ********************************************************************************
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Empty arrays rather than Nothing tell the caller that nothing was chosen.
        selectedObjectDN = New String() {}      ' Clear the selectedObjectDN array
        selectedObjectClass = New String() {}   ' Clear the selectedObjectClass array

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' ********************************************************************************
    ' SearchResult Mode Controls
    ' ********************************************************************************
    Private Sub btn_searchResultBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The dialog gets a copy of the parent's tree, so it cannot change parentLex.ouTree, which
        ' must not be Nothing.
        Dim dlgTree As dlg_tree_browse = New dlg_tree_browse(Me, img_lst _
                                                             , CType(Me.parentLex.ouTree.Clone(), TreeNode) _
                                                             , "Choose new LDAP base", True, Me.ldapConInfo.ldapBase)

        If dlgTree.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.ldapConInfo.ldapBase = dlgTree.txt.Text
            ' Reconnect with the new base but the same filter and linked-attribute setting.
            explore(Me.ldapConInfo, Me.ldapFilterPure, Me.ldapLinkedAttrHandling)
        End If
    End Sub

    Private Sub btn_searchResultFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlgFilterBuilder As dlg_filterfac = New dlg_filterfac(Me, Me, False)

        ' The dialog receives Me, and ldapFilterPure is read back after OK. The focus mark, the
        ' previous DN and the attribute items are cleared so nothing from the old result set stays
        ' visible.
        If dlgFilterBuilder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.specialHeaderText.Text = Me.ldapFilterPure
            Me.focusObj = ""
            Me.lstOldDn = ""
            Me.att.Items.Clear()

            show_new_lst()
        End If
    End Sub

    Private Sub btn_searchResultFilterDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mod_loadsave.show_ldap_filter_pulldown(specialHeaderTextDDBtn, Me)
    End Sub
End Class
