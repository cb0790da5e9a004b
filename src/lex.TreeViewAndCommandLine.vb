' Turns command-line switches into a directory connection and drives the container tree view:
' building or resyncing its root, loading children on selection, and dispatching keys, mouse
' clicks, renames and context-menu commands. create_cli_connection fills ldapConInfo,
' ldapFilterPure and the column set, and the show_* methods then build the tree from ouTree.
' Selection flows through trv_AfterSelect, or through the trv_Focus timer, into the address bar,
' the attribute pane and show_new_lst. The flags supressTrvHandler, nodeHit, keySuppress and
' oldNode are shared between handlers, so their set/reset order matters. With Option Compare Text,
' plain string comparisons such as node texts ignore case.
Option Compare Text

Imports System.Threading
Imports System.DirectoryServices.Protocols
Imports System.DirectoryServices.ActiveDirectory

Partial Public Class lex
    Inherits System.Windows.Forms.Form


    ' ldap parameters

    ' directory specific parameters

    ' tracks if tree is in expanded/compact mode, if attribute pane is explored, if a key is to be supressed and if the treeview is fully in the cache

    ' Thread für das Nachladen ganzer Verzeichniszweige


    Public Function create_cli_connection() As Boolean
        Dim hostname As String
        Dim ldapBase As String
        Dim ldapPort As String
        Dim ldapUDP As Boolean
        Dim authType As Integer
        Dim authMethod As String
        Dim ssl As Boolean
        Dim cei As Boolean
        Dim flatDisplay As Boolean
        Dim User As String
        Dim pass As String = ""
        Dim anonymous As Boolean
        Dim force_un_enc As Boolean
        Dim viewer_only As Boolean
        Dim LAH As Boolean
        Dim ctrls As DirectoryControl() = {}
        Dim ldapFilterPure As String
        Dim attr() As String = {}
        Dim attributeFilterMode As Integer = 0
        Dim init_attrs() As String = {}
        Dim atColumn As ColumnHeader
        Dim atColumns() As ColumnHeader = {clm_object}

        ' Each switch is a flag that counts as set just by being present in cliParams, whatever
        ' its value.
        ldapUDP = cliParams.ContainsKey("udp") ' nyi
        anonymous = cliParams.ContainsKey("a")
        ssl = cliParams.ContainsKey("ssl")
        cei = cliParams.ContainsKey("cei")
        flatDisplay = cliParams.ContainsKey("c")
        LAH = (cliParams.ContainsKey("lah"))
        viewer_only = (cliParams.ContainsKey("ro"))
        force_un_enc = (cliParams.ContainsKey("force"))

        ' server and port
        hostname = CStr(cliParams.Item("s"))

        ' A port given after the host wins; "host:1234" gives host "host" and port "1234".
        ' Otherwise the standard LDAP port 389 is used, or 636 when ssl is set.
        If hostname.Contains(":") Then
            ldapPort = hostname.Split(CChar(":"))(1)
            hostname = hostname.Split(CChar(":"))(0)
        Else
            ldapPort = CStr(IIf(ssl, "636", "389"))
        End If

        ' authentication parameters
        If anonymous Or flatDisplay Then
            User = ""
            pass = ""
        Else
            User = CStr(cliParams.Item("u"))
            If cliParams.ContainsKey("p") Then
                pass = CStr(cliParams.Item("p"))
            Else
                ' With no p switch the password is asked for interactively; cancelling the dialog
                ' makes the whole call return False before any state below is changed.
                Dim dlgPW As New dlg_pass(Me, False, User)
                If dlgPW.ShowDialog = Windows.Forms.DialogResult.OK Then
                    pass = dlgPW.pass
                    firstProf = ""
                Else
                    Return False
                End If
            End If
        End If

        ' searchbase
        ldapBase = CStr(cliParams.Item("b"))

        ' filter
        If cliParams.ContainsKey("f") Then
            ldapFilterPure = CStr(cliParams.Item("f"))
        Else
            ldapFilterPure = "(objectClass=*)"
        End If

        ' tiefe festlegen. Default: select
        If cliParams.ContainsKey("auth") Then
            ' The value is lowered and then given an upper-case first letter so it matches the
            ' keys of lexc.C_AuthTypeValue; "NTLM" becomes "Ntlm". Without the switch, authType is
            ' 9999.
            authMethod = CStr(cliParams.Item("auth").Tolower)
            authMethod = authMethod.Substring(0, 1).ToUpper & authMethod.Substring(1)
            authType = CInt(lexc.C_AuthTypeValue.Item(authMethod))
        Else
            authType = 9999
        End If

        Dim pageSize As Integer
        If cliParams.ContainsKey("page") Then
            pageSize = CInt(cliParams.Item("page"))
        Else
            pageSize = 0
        End If

        ' When both switches are given, xa wins with mode 1; ia alone gives mode 2; with neither,
        ' attr stays empty and the mode stays 0.
        If cliParams.ContainsKey("ia") OrElse cliParams.ContainsKey("xa") Then
            If cliParams.ContainsKey("xa") Then
                attr = cliParams.Item("xa").Trim.Split(",")
                attributeFilterMode = 1
            Else
                attr = cliParams.Item("ia").Trim.Split(",")
                attributeFilterMode = 2
            End If
        End If

        If cliParams.ContainsKey("col") Then
            ' Column 0 stays clm_object and each requested attribute takes the next slot:
            ' "cn,mail" gives three headers, lstAttributes "objectClass,cn,mail" and
            ' lstAttrColumns keys 1 and 2.
            init_attrs = Split(cliParams.Item("col"), ",")

            lstAttributes = "objectClass"
            lstAttrColumns.Clear()
            ' The upper bound becomes init_attrs.Length, so the array holds one slot more than the
            ' attribute list, which leaves room for clm_object.
            ReDim Preserve atColumns(init_attrs.Length)
            For cc = 0 To init_attrs.Length - 1
                ' An entry equal to the ~~objectType~~ marker, in any case, still gets a column
                ' but is not added to the attribute list that is fetched.
                If init_attrs(cc).ToLower <> "~~objectType~~".ToLower Then lstAttributes += "," + init_attrs(cc)
                atColumn = New ColumnHeader
                atColumn.Text = (mod_columns.lst_header_name(init_attrs(cc)))
                atColumn.Tag = atColumn.Text
                atColumns(cc + 1) = atColumn
                lstAttrColumns.Add(lstAttrColumns.Count + 1, init_attrs(cc))
            Next cc
            lstAttrSet = CStr(cliParams.Item("col"))
            mod_columns.paint_new_columns(Me, atColumns, False)
        Else
            lstAttrSet = ""
        End If

        currentProf = ""
        focusObj = ""

        ' Any previous tree root is dropped; the connection is rebuilt with no extra controls
        ' (ctrls is empty).
        ouTree = Nothing
        ldapConInfo = New LdapConnectionInfo(hostname, ldapPort, User, pass, ldapBase, pageSize, authType, ssl, cei, ldapUDP, flatDisplay, ctrls, attributeFilterMode, attr)

        passSet = True
        Me.ldapFilterPure = ldapFilterPure
        Me.ldapLinkedAttrHandling = LAH
        Return True

    End Function

    ''' <summary>
    ''' Builds or refreshes the tree from ouTree, which the caller must already have set.
    ''' </summary>
    Public Sub show_trv()
        trv.BeginUpdate()
        ' If the shown root has the same text and DN as ouTree, sync_nodes merges into the
        ' existing nodes, so expansion and selection survive; otherwise the tree and list are
        ' rebuilt from scratch.
        If trv.Nodes.Count <> 0 AndAlso ouTree.Text = trv.Nodes(0).Text AndAlso ouTree.Tag = trv.Nodes(0).Tag Then
            'revisit all childnodes, download newly created containers
            sync_nodes(Me, trv.Nodes(0), ouTree)
        Else
            trv.Nodes.Clear()
            If lst.Items.Count > 0 Then lst.Items.Clear()

            trv.Nodes.Add(ouTree)
            trv.CollapseAll()
            trv.Nodes(0).Expand()
            trv.Nodes(0).EnsureVisible()
            oldNode = trv.Nodes(0)
            ' The root is selected and focused only when no start object was requested through
            ' ldapFirstObj.
            If ldapFirstObj = "" Then
                trv.SelectedNode = trv.Nodes(0)
                trv.Select()
                trv.Focus()
            End If
        End If

        trv.Nodes(0).SelectedImageIndex = Me.dirType
        trv.Nodes(0).ImageIndex = Me.dirType
        Dim itemCounter As Integer = 0
        ' countNodes adds to itemCounter through its second argument, so the label shows the total
        ' over the whole tree.
        For Each node As TreeNode In trv.Nodes
            countNodes(node, itemCounter)
        Next
        lbl_trv.Text = "Containers (" + CStr(itemCounter) + ")"
        trv.EndUpdate()
    End Sub

    ''' <summary>
    ''' Shows only the search base as a single root. Setting isFullyCached makes trv_AfterSelect
    ''' skip reload_node for it.
    ''' </summary>
    Public Sub show_search_trv()
        ouTree = New TreeNode()
        ouTree.Text = get_domain_name(ldapConInfo.ldapBase)
        ouTree.Tag = ldapConInfo.ldapBase
        ouTree.ToolTipText = ""

        isFullyCached = True

        trv.Nodes.Add(ouTree)
        trv.SelectedNode = trv.Nodes(0)
        show_new_lst()
    End Sub

    ''' <summary>
    ''' Loads the root's children through reload_node before the root is attached. The root then
    ''' becomes both oldNode and the selected node, and its contents fill the list.
    ''' </summary>
    Public Sub show_interim_trv()

        ouTree = New TreeNode()
        ouTree.Text = get_domain_name(ldapConInfo.ldapBase)
        ouTree.Tag = ldapConInfo.ldapBase
        ouTree.SelectedImageIndex = Me.dirType
        ouTree.ImageIndex = Me.dirType

        ouTree.ToolTipText = ldapBaseObjectClass
        reload_node(Me, ouTree, False, True, False)

        trv.Nodes.Add(ouTree)
        oldNode = trv.Nodes(0)
        trv.SelectedNode = trv.Nodes(0)
        show_new_lst()
    End Sub

    ''' <summary>
    ''' Each shortcut acts on the selected node. Where keySuppress is set, the flag tells later key
    ''' handling that the key has already been consumed.
    ''' </summary>
    Private Sub trv_Key(ByVal sender As Object, ByVal e As KeyEventArgs) Handles trv.KeyDown
        Dim winLex As lex
        Select Case e.KeyCode
            Case Keys.E
                ' The test requires Ctrl alone: with Shift or Alt also held, ModifierKeys no
                ' longer equals Keys.Control.
                If Keys.Control = Control.ModifierKeys Then
                    If Not IsNothing(trv.SelectedNode) Then
                        ' A second window opens on the selected DN, with a clone of nextParent's
                        ' tree, so expanding nodes there leaves this tree unchanged.
                        winLex = New lex(nextParent, False, False, Nothing, Nothing)
                        lastFormByCtx = True
                        lastForm = winLex
                        winLex.ldapFirstObj = CStr(trv.SelectedNode.Tag)
                        winLex.ouTree = CType(nextParent.ouTree.Clone(), TreeNode)
                        winLex.explore(nextParent.ldapConInfo, nextParent.ldapFilterPure, nextParent.ldapLinkedAttrHandling)
                        keySuppress = True
                    End If
                End If

            Case Keys.F
                ' optional: search
                If Keys.Control = Control.ModifierKeys Then
                    If Not IsNothing(trv.SelectedNode) AndAlso Not searchResultMode Then
                        mnu_edit_search_Click(Nothing, Nothing)
                        keySuppress = True
                    End If
                End If


            Case Keys.V
                ' Einfügen
                If Keys.Control = Control.ModifierKeys Then
                    If Not IsNothing(trv.SelectedNode) Then mnu_edit_paste_Click(Nothing, Nothing)
                End If

            Case Keys.F2
                ' rename
                If Not G_readonlyLEX Then
                    If Not IsNothing(trv.SelectedNode) Then
                        trv.LabelEdit = True
                        trv.SelectedNode.BeginEdit()
                    End If
                End If


            Case Keys.F5
                ' refresh
                If isFullyCached Then fill_cache(True, False)

            Case Keys.Enter
                ' attribute
                If IsNothing(trv.SelectedNode) Then Exit Sub
                keySuppress = True
                ' In select mode, Enter ends the dialog with the node's DN and the object class
                ' kept in its ToolTipText.
                If selectMode Then
                    selectedObjectDN = New String() {CStr(trv.SelectedNode.Tag)}
                    selectedObjectClass = New String() {trv.SelectedNode.ToolTipText}
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    att_window(ldapConInfo, CStr(trv.SelectedNode.Tag), trv.SelectedNode.ToolTipText)
                End If

            Case Keys.Insert
                If Not G_readonlyLEX Then mnu_edit_create_Click(Nothing, Nothing)
            Case Keys.Delete
                If Not G_readonlyLEX Then mnu_edit_delete_Click(Nothing, Nothing)
            Case Keys.Back
                If IsNothing(trv.SelectedNode) Then
                Else
                    keySuppress = True
                    trv.SelectedNode.Collapse()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' A right click selects the node under the pointer while supressTrvHandler is set, so
    ''' trv_AfterSelect returns early and the list is not reloaded. nodeHit tells ctx_trv_Opening
    ''' that a node was hit.
    ''' </summary>
    Private Sub trv_Mouse(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trv.MouseDown
        Dim hitNode As TreeNode = Nothing

        If e.Button = Windows.Forms.MouseButtons.Right Then
            hitNode = trv.GetNodeAt(trv.PointToClient(MousePosition))

            If Not IsNothing(hitNode) Then

                ' enable the ctxMenu
                If Not selectMode Then
                    nodeHit = True
                    ' AfterSelect ausschalten, setzen, ausschlaten
                    supressTrvHandler = True
                End If

                ' In select mode the flag was not raised, so this selection runs the full
                ' AfterSelect path.
                trv.SelectedNode = trv.GetNodeAt(trv.PointToClient(MousePosition))

                supressTrvHandler = False
            End If


        End If
    End Sub

    Private Sub trv_Doubleclick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trv.MouseDoubleClick

        If IsNothing(trv.SelectedNode) Then Exit Sub
        ' Only Alt alone with a double click acts; a plain double click is left to the tree's
        ' default expand/collapse.
        If Control.ModifierKeys <> Keys.Alt Then Exit Sub
        Dim clickPoint As Point = trv.PointToClient(MousePosition)
        ' The strict comparisons require the pointer to be inside the selected node's label, not
        ' on its edge or on the expander.
        If (clickPoint.X > trv.SelectedNode.Bounds.Left And _
           trv.PointToClient(MousePosition).X < trv.SelectedNode.Bounds.Right And _
           trv.PointToClient(MousePosition).Y > trv.SelectedNode.Bounds.Top And _
           trv.PointToClient(MousePosition).Y < trv.SelectedNode.Bounds.Bottom) Then

            If selectMode Then
                selectedObjectDN = New String() {CStr(trv.SelectedNode.Tag)}
                selectedObjectClass = New String() {trv.SelectedNode.ToolTipText}
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                att_window(ldapConInfo, CStr(trv.SelectedNode.Tag), trv.SelectedNode.ToolTipText)
            End If
        End If
    End Sub


    Private Sub trv_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles trv.Enter
        ' Both this handler and trv_Focus run when the tree gets focus.
        Me.btn_lst_delete.Enabled = (Not G_readonlyLEX) AndAlso Not (IsNothing(trv.SelectedNode))
    End Sub

    Private Sub trv_Focus(ByVal sender As Object, ByVal e As EventArgs) Handles trv.Enter
        ' Nothing is done unless the tree pane is shown and connected, or while a programmatic
        ' selection is being suppressed.
        If Not trv_exploded Or disconnected Then Exit Sub
        If supressTrvHandler Then Return

        If Not IsNothing(trv.SelectedNode) Then
            ' Refocusing the node whose attributes are already shown does not restart the update.
            If trv.SelectedNode.Equals(oldNode) And attShowTrvItem Then Exit Sub
        End If

        timer_trv_focus.Enabled = True
        timer_trv_focus.Start()
    End Sub

    ''' <summary>
    ''' Runs once per start: the timer is stopped first, then the address bar and attribute pane
    ''' follow the current node.
    ''' </summary>
    Private Sub timer_trv_focus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_trv_focus.Tick
        timer_trv_focus.Stop()
        timer_trv_focus.Enabled = False

        If IsNothing(trv.SelectedNode) Then Exit Sub
        move_add(CStr(trv.SelectedNode.Tag))

        ' adrChanged is cleared before and after the write, so the text set here is not counted as
        ' an address the user typed.
        adrChanged = False
        cmb_adr.Text = CStr(IIf(outNovDNs, get_novdn(CStr(trv.SelectedNode.Tag)), trv.SelectedNode.Tag))
        cmb_adr.Tag = trv.SelectedNode.Tag
        adrChanged = False

        attShowTrvItem = True
        If att_exploded Then kick_att(Nothing, att, CStr(trv.SelectedNode.Tag), trv.SelectedNode.ToolTipText, False)
    End Sub

    ''' <summary>
    ''' Also called with Nothing for both arguments from ctx_trv_Closing, so e can be Nothing here.
    ''' </summary>
    Private Sub trv_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        If disconnected Then Exit Sub
        Try
            If Not IsNothing(e) Then
                If e.Node.Equals(Me.ouTree) Then
                    e.Node.SelectedImageIndex = Me.dirType
                End If
            End If

            If supressTrvHandler Then Exit Sub

            timer_trv_focus.Stop()
            timer_trv_focus.Enabled = False

            ' When the tree is not fully cached, the children of a node are read when it is
            ' selected.
            If Not (isFullyCached) Then reload_node(Me, trv.SelectedNode, False, False, False)

            ' While focusObj names an object, the address bar and attribute pane are left on that
            ' object instead of following the tree.
            If focusObj = "" Then
                adrChanged = False
                cmb_adr.Text = CStr(IIf(outNovDNs, get_novdn(CStr(trv.SelectedNode.Tag)), trv.SelectedNode.Tag))
                cmb_adr.Tag = trv.SelectedNode.Tag
                adrChanged = False

                move_add(CStr(trv.SelectedNode.Tag))
            End If
            oldNode = trv.SelectedNode

            With lst
                .HideSelection = True
            End With

            ' Going up is possible only from a node with a parent; the root has none.
            btn_lst_up.Enabled = Not (IsNothing(trv.SelectedNode) OrElse IsNothing(trv.SelectedNode.Parent))


            attShowTrvItem = True
            If att_exploded And focusObj = "" Then kick_att(Nothing, att, CStr(trv.SelectedNode.Tag), CStr(trv.SelectedNode.ToolTipText), False)

            show_new_lst()
        Catch ex As Exception
            ' Errors raised after the connection was dropped are swallowed; all others go on to
            ' the caller.
            If Not disconnected Then Throw ex
        End Try
    End Sub


    Private Sub trv_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv.BeforeLabelEdit
        oldLabelText = e.Node.Text
    End Sub


    ''' <summary>
    ''' F2 turned label editing on; it is switched off again here whatever the outcome.
    ''' </summary>
    Private Sub trv_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv.AfterLabelEdit
        Dim newDN As String = ""
        Dim reloadNode As TreeNode
        Dim oldDn As String = CStr(e.Node.Tag)
        trv.LabelEdit = False
        ' An empty label leaves the object unchanged. Option Compare Text does not apply to the
        ' next test: the binary StrComp makes a change of case alone count as a rename.
        If e.Label = "" Then
            ' do nothing
        ElseIf StrComp(oldLabelText, e.Label, CompareMethod.Binary) <> 0 Then
            Dim answer As DialogResult
            Dim i As Integer
            Me.Cursor = Cursors.AppStarting

            lbl_status1.Visible = True
            lbl_status1.Text = "Renaming object..."
            Me.Update()

            ' On success the tree node, the DNs of the listed children and the address bar are
            ' rewritten to the new DN without reloading from the server.
            If rename_obj(ldapCon, oldDn, e.Label, False, newDN, ldapConInfo.ldapPageSize, Me, False, answer, pgb_status1) Then
                lbl_status1.Text = "Adjusting tree..."
                patch_node_dn(e.Node, CStr(e.Node.Tag), newDN)

                ' adjust dn of all child objects in lst
                For i = 0 To lst.Items.Count - 1
                    lst.Items(i).Tag = replace_root_dn(CStr(lst.Items(i).Tag), oldDn, newDN)
                Next i
                ' repaint lst
                If Not outFriendlyNames Then
                    ' Names are repainted from the new DNs only when friendly names are off.
                    For i = 0 To lst.Items.Count - 1
                        lst.Items(i).Text = lst_name_output(CStr(lst.Items(i).Tag), Me.outFriendlyNames, Me.outDeepTree, Me.outNovDNs)
                    Next i
                End If
                lst.Invalidate()


                ' adjust adress bar
                cmb_adr.Tag = newDN
                cmb_adr.Text = CStr(IIf(outNovDNs, get_novdn(newDN), newDN))
            Else
                'reload parent (the root has none)
                lbl_status1.Text = "Adjusting tree..."
                ' On failure the parent is reloaded, and any child that carries either the old or
                ' the new name has its subtree reloaded. CancelEdit then puts the old label back.
                If Not IsNothing(e.Node.Parent) Then
                    reload_node(Me, e.Node.Parent, False, False, False)
                    For Each reloadNode In e.Node.Parent.Nodes
                        If reloadNode.Text = e.Label OrElse reloadNode.Text = oldLabelText Then
                            reload_subtree(Me, reloadNode, False, False)
                        End If
                    Next
                End If
                show_new_lst()
                e.CancelEdit = True
            End If


            Me.Cursor = Cursors.Default
            lbl_status1.Text = ""
            lbl_status1.Visible = False
            Me.Update()
        End If

    End Sub

    Private Sub trv_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trv.EnabledChanged
        If trv.Enabled Then
            trv.BackColor = SystemColors.Window
        Else
            trv.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub btn_trv_reload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_trv_reload.Click
        If isFullyCached Then fill_cache(True, False)
    End Sub

    Private Sub btn_trv_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_trv_search.Click
        ' Needs a selected node. The last argument tells the search dialog whether the search
        ' starts at the root. The dialog is shown modeless.
        Dim dlg As New dlg_search(Me, CStr(trv.SelectedNode.Tag), trv.SelectedNode.ToolTipText, trv.SelectedNode.Equals(trv.Nodes(0)))
        dlg.Visible = True
    End Sub

    ''' <summary>
    ''' isOnCache blocks re-entry while caching is under way. getItAll hands the whole tree to a
    ''' background worker; otherwise the selected node is reloaded at once, and then each of its
    ''' child containers.
    ''' </summary>
    Public Sub fill_cache(ByVal forceDirRead As Boolean, ByVal getItAll As Boolean)
        If isOnCache Then Exit Sub
        isOnCache = True
        btn_abort.Visible = True
        lbl_status1.Visible = True
        lbl_status1.Text = "Caching dir tree..."
        Me.Update()
        pgb_status1.Value = 0
        pgb_status1.Visible = True
        Me.Update()

        If getItAll Then
            th_fill_cache = New get_trv_worker(Me, forceDirRead, True, False, Nothing, False, True)
            th_fill_cache.workerThread.RunWorkerAsync()
        Else

            If Not IsNothing(trv.SelectedNode) Then

                reloadError = False
                Dim currentNodeText As String = trv.SelectedNode.Text
                reload_node(Me, trv.SelectedNode, True, True, True)
                ' A dropped connection stops the caching here, before the list or the children are
                ' touched.
                If disconnected Then Exit Sub

                ' The attribute pane is cleared unless it is showing the tree item.
                If Not attShowTrvItem Then
                    lstOldDn = ""
                    att.Items.Clear()
                End If

                show_new_lst()

                'treeview could have changed, i.e. an error !!!
                If Not IsNothing(trv.SelectedNode) AndAlso _
                    trv.SelectedNode.Text = currentNodeText AndAlso trv.SelectedNode.Nodes.Count > 0 Then
                    'reload all childnodes
                    Dim childNode As TreeNode
                    lbl_status1.Text = "Caching child containers..."
                    Me.Update()
                    ' Children are reloaded only if the same node, compared by its text, is still
                    ' selected and has child containers, because the reload above may have
                    ' replaced it after an error.
                    For Each childNode In trv.SelectedNode.Nodes
                        reload_node(Me, childNode, False, True, True)
                    Next
                End If
            End If
        End If
    End Sub



    ''' <summary>
    ''' The menu never opens in select mode or when disconnected. When the right click missed every
    ''' node, the node commands listed below are hidden and nothing else is set.
    ''' </summary>
    Private Sub ctx_trv_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctx_trv.Opening
        ' Filtering happens here.
        If selectMode Or disconnected Then
            e.Cancel = True
            Exit Sub
        End If

        If Not nodeHit Then
            ctx_trv_explore.Visible = False
            ctx_trv_fav.Visible = False
            ctx_trv_search.Visible = False
            ctx_trv_cmp_1.Visible = False
            ctx_trv_cmp_2.Visible = False
            ctx_trv_pipe.Visible = False

            ctx_trv_expand.Visible = False
            ctx_trv_collapse.Visible = False
            ctx_trv_perm.Visible = False
            ctx_trv_sep1.visible = False

            ctx_trv_sep2.visible = False
            ctx_trv_create.visible = False
            ctx_trv_delete.visible = False
            ctx_trv_move.visible = False

            ctx_trv_rename.visible = False
            ctx_trv_attribs.visible = False
            Exit Sub
        End If

        ' The node that trv_Mouse just selected becomes ctxNode, the target of the menu commands.
        ctxNode = trv.SelectedNode

        ctx_trv_explore.visible = True
        ctx_trv_fav.visible = True
        ctx_trv_search.visible = True
        ctx_trv_cmp_1.visible = True
        ' The second compare entry appears only after an object to compare with has been stored,
        ' and it is labelled with that object's name.
        ctx_trv_cmp_2.visible = G_cmpObjDN <> ""
        ctx_trv_cmp_2.Text = G_cmpLabel
        ctx_trv_pipe.visible = ctx_trv_pipe.DropDownItems.Count > 0


        ctx_trv_expand.visible = True
        ctx_trv_collapse.visible = True
        ' Permissions are offered only when dirType is 2 and the schema has been loaded. Commands
        ' that write are hidden in read-only mode.
        ctx_trv_perm.visible = dirType = 2 AndAlso gotSchema
        ctx_trv_sep1.visible = True


        ctx_trv_import.Visible = Not G_readonlyLEX
        ctx_trv_sep2.visible = True
        ctx_trv_create.visible = Not G_readonlyLEX
        ctx_trv_delete.visible = Not G_readonlyLEX
        ctx_trv_move.visible = Not G_readonlyLEX
        ctx_trv_rename.visible = Not G_readonlyLEX
        ctx_trv_attribs.visible = True

        ' The node selected before the right click is shaded while the menu is open. nodeHit is
        ' reset so that the next opening must again be set up by a right click on a node.
        Me.oldNode.BackColor = SystemColors.InactiveBorder
        Me.nodeHit = False
    End Sub


    ''' <summary>
    ''' Removes the shading on oldNode. After a new container was created the full selection logic
    ''' runs again; otherwise the selection goes back to oldNode without firing AfterSelect.
    ''' </summary>
    Private Sub ctx_trv_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles ctx_trv.Closing
        oldNode.BackColor = Color.Empty

        If (ctxNewContainer) Then
            trv_AfterSelect(Nothing, Nothing)
        Else
            supressTrvHandler = True
            trv.SelectedNode = oldNode
            supressTrvHandler = False
        End If

        If Not attShowTrvItem Then
            ' If a context command opened another window, it is made topmost just while focus
            ' moves to the list, so that window stays in front.
            If lastFormByCtx Then
                lastForm.TopMost = True
            End If
            lst.Focus()
            If lastFormByCtx Then lastForm.TopMost = False
            lastFormByCtx = False
        End If

    End Sub


End Class
