' Edit and View menu handlers for the LDAP browser form. The move handler collects the selected
' DNs and their tree nodes, asks for a target container in a pruned copy of the tree, calls
' move_obj for each entry, and then updates the tree, the virtual list cache and the list view.
' The column handlers rebuild two pieces of state in step before paint_new_columns redraws the
' list: lstAttributes, the comma-separated attribute string that starts with objectClass, and
' lstAttrColumns, the map from column number to attribute. Option Compare Text makes the string
' comparisons and Select Case matches here ignore case.
Option Compare Text

Imports System.DirectoryServices.Protocols

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    'config variables
    'ldap variables

    Private Sub mnu_edit_move_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_move.Click, ctx_trv_move.Click, ctx_lst_move.Click
        Dim i As Integer
        Dim multi As Boolean
        Dim b As dlg_tree_browse
        Dim n As TreeNode
        ' node and dn start as empty arrays, so UBound is -1 and each ReDim Preserve(UBound + 1)
        ' adds one slot; the two arrays stay parallel, so node(ii) is the tree node for dn(ii) or
        ' Nothing.
        Dim node() As TreeNode = {}
        Dim pNode As TreeNode
        Dim destDn As String
        Dim dn() As String = {}
        Dim ii As Integer
        Dim ndn As String
        Dim pgb As ProgressBar
        Dim result As System.Windows.Forms.DialogResult
        Dim t As TreeNode
        Dim ok As Boolean

        n = Nothing
        pNode = Nothing
        destDn = ""
        Cursor = Cursors.AppStarting


        'use internal copy of tree when looking for new parent in browse tree dlg, else parent from other lex:
        If Not searchResultMode Then
            ' The browse dialog gets a clone of the tree, so the pruning below never touches the
            ' visible tree; in search-result mode the tree comes from the parent form.
            t = CType(ouTree.Clone, TreeNode)
        Else
            t = CType(parentLex.ouTree.Clone, TreeNode)
        End If

        'which objects are we going to move?
        If (Not IsNothing(sender)) AndAlso (sender.Equals(ctx_trv_move)) Then
            'move single object via context menu in tree
            lbl_status1.Visible = True
            lbl_status1.Text = "Preparing object move..."
            ReDim node(0)
            ' The context-menu case uses ctxNode, the node that was right-clicked, which may
            ' differ from the selected node.
            node(0) = ctxNode
            ReDim dn(0)
            dn(0) = CStr(ctxNode.Tag)
            If Not IsNothing(ctxNode.Parent) Then
                ' The dialog opens on the object's current parent; a root node leaves destDn
                ' empty.
                destDn = CStr(ctxNode.Parent.Tag)
            End If
        Else
            If trv.Focused Then
                'move single object - not via the context menu
                If IsNothing(trv.SelectedNode) Then Exit Sub
                lbl_status1.Visible = True
                lbl_status1.Text = "Preparing object move..."
                ReDim node(0)
                node(0) = trv.SelectedNode
                ReDim dn(0)
                dn(0) = CStr(trv.SelectedNode.Tag)
                If Not IsNothing(trv.SelectedNode.Parent) Then
                    destDn = CStr(trv.SelectedNode.Parent.Tag)
                End If
            Else
                ' The list must have focus and at least one selected row, or nothing is moved.
                If (Not lst.Focused) OrElse lst.SelectedIndices.Count <= 0 Then Exit Sub
                'move multiple objects from listview
                lbl_status2.Visible = True
                lbl_status2.Text = "Preparing object move..."
                multi = True

                'build object collection
                For Each i In lst.SelectedIndices
                    'rem all objects to move
                    ReDim Preserve dn(UBound(dn) + 1)
                    dn(UBound(dn)) = CStr(lst.Items(i).Tag)
                    'rem any related treenodes
                    ReDim Preserve node(UBound(node) + 1)
                    ' Only rows whose ToolTipText names a container class get a tree node; leaf
                    ' rows keep Nothing, so the tree step is skipped for them.
                    If containerClasses.Contains(lst.Items(i).ToolTipText) Then
                        get_node(CStr(lst.Items(i).Tag), ouTree, node(UBound(node)))
                    Else
                        node(UBound(node)) = Nothing
                    End If
                Next i
                ' In multi mode the dialog opens on the container shown in the tree, since the
                ' list rows are its children.
                If Not IsNothing(trv.SelectedNode) Then
                    destDn = CStr(trv.SelectedNode.Tag)
                End If
            End If
        End If


        'remove origin node from ctx. treeview:
        'the self pick problem!
        For ii = 0 To UBound(dn)
            ' Each source object and its whole subtree is removed from the cloned tree, so the
            ' user cannot pick an object, or a child of it, as its own destination.
            If get_node(dn(ii), t, n) Then
                n.Remove()
            End If
        Next


        'ask for destination:
        b = New dlg_tree_browse(Me, img_lst, t, "Choose destination container", True, destDn)
        Cursor = Cursors.Default
        ' b.txt.Text holds the chosen destination DN and is read again for each object below.
        If b.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            'do the move
            Cursor = Cursors.AppStarting
            lst.Cursor = Cursors.AppStarting
            If multi Then
                lbl_status2.Text = "Moving objects..."
                pgb = pgb_status2
            Else
                lbl_status1.Text = "Moving objects..."
                pgb = pgb_status1
            End If
            ' Lets the status label and progress bar repaint before the blocking LDAP calls start.
            My.Application.DoEvents()
            For ii = 0 To dn.Length - 1
                result = Windows.Forms.DialogResult.Retry
                ' The call is repeated as long as move_obj leaves result at Retry; a failure that
                ' sets Abort leaves the outer For and skips all remaining objects.
                While result = Windows.Forms.DialogResult.Retry
                    ok = False
                    If move_obj(ldapCon, dn(ii), b.txt.Text, True, ldapConInfo.ldapPageSize, Me, (dn.Length > 1), result, pgb) Then
                        ok = True
                    Else
                        If result = Windows.Forms.DialogResult.Abort Then
                            Exit For
                        End If
                    End If
                End While
                If ok Then
                    'adjust tree
                    If Not IsNothing(node(ii)) Then
                        lbl_status1.Visible = True
                        lbl_status1.Text = "Adjusting tree..."
                        ' On success the existing node is moved under the destination instead of
                        ' reloading, which keeps its expanded children.
                        node(ii).Remove()
                        If get_node(b.txt.Text, ouTree, pNode) Then
                            insert_node(pNode, node(ii))
                            ' The new DN is get_rdn's result plus the target: if that gives cn=a
                            ' for cn=a,ou=x and the target is ou=y, ndn is cn=a,ou=y, and
                            ' patch_node_dn rewrites the stored DNs from the old to the new value.
                            ndn = get_rdn(dn(ii)) & "," & b.txt.Text
                            'patch node:
                            patch_node_dn(pNode, dn(ii), ndn)
                        Else
                            ' If the destination container is not in the tree, that part of the
                            ' tree is reloaded from the server.
                            reload_subtree(Me, pNode, False, False)
                        End If
                    End If
                    If multi Then
                        ' For the first 200 objects the moved row is removed from the cache one at
                        ' a time; larger batches rebuild the list once after the loop.
                        If ii < 200 Then
                            ' the cache: the moved object's row is found by its DN
                            For i = 0 To lstCache.Count - 1
                                ' The rows live in lstCache and are shown by a virtual list view,
                                ' so a removed entry must also lower VirtualListSize to keep the
                                ' row count equal to the cache.
                                If CType(lstCache(i), LstSortWrapper).sortItem.Tag = dn(ii) Then
                                    'remove from cache
                                    lstCache.RemoveAt(i)
                                    'update list view:
                                    lst.VirtualListSize -= 1
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    lbl_status1.Visible = True
                    lbl_status1.Text = "Adjusting tree..."
                    lbl_status1.Update()
                    ' After a failed move the source and destination subtrees are both reloaded
                    ' and the list rebuilt, so the display matches the server whatever state the
                    ' entry was left in.
                    If Not IsNothing(node(ii)) Then
                        reload_subtree(Me, node(ii), False, False)
                    End If
                    get_node(b.txt.Text, ouTree, pNode)
                    reload_subtree(Me, pNode, False, False)
                    show_new_lst()
                End If
            Next ii
            If multi Then
                lbl_status2.Text = ""
                lbl_status2.Visible = False
            Else
                lbl_status1.Text = ""
                lbl_status1.Visible = False
            End If
            If multi Then
                ' After a full loop ii equals dn.Length, so a batch of 200 or more triggers one
                ' full list rebuild; after an Abort, ii is the index of the aborted object.
                If ii >= 200 Then
                    show_new_lst()
                End If
            End If
        End If

        If multi Then
            ' After a list move the old selected indices and address text no longer match the
            ' rows, so they are cleared and the list repainted.
            cmb_adr.Text = ""
            lst.SelectedIndices.Clear()
            lst.Invalidate()
        End If

        'return no matter what:
        Cursor = Cursors.Default
        lst.Cursor = Cursors.Default
        lbl_status1.Text = ""
        lbl_status1.Visible = False
        lbl_status2.Text = ""
        lbl_status2.Visible = False


    End Sub

    Private Sub mnu_edit_rename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_edit_rename.Click, ctx_lst_rename.Click
        Dim ren As dlg_rename

        ' The True/False argument tells the rename dialog whether the DN came from the tree or
        ' from the list; the list case needs exactly one selected row.
        If trv.Focused Then
            If Not IsNothing(trv.SelectedNode) Then
                ren = New dlg_rename(Me, True, CStr(trv.SelectedNode.Tag))
                ren.ShowDialog()
            End If
        Else
            If lst.SelectedIndices.Count = 1 Then
                ren = New dlg_rename(Me, False, CStr(lst.Items.Item(lst.SelectedIndices(0)).Tag))
                ren.ShowDialog()
            End If
        End If
    End Sub

    Private Sub mnu_edit_addattribute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_addattribute.Click, ctx_att_addattribute.Click, btn_att_addatt_r.Click, btn_att_addatt_d.Click
        Dim minfo As dlg_editbox
        minfo = New dlg_editbox(Me, Nothing, Nothing, attObj, Nothing, attObjClass, CLM_SIZE, False, True, True)
        ' Setting Visible shows the editor without a modal ShowDialog, so this handler returns at
        ' once.
        minfo.Visible = True
    End Sub


    Private Sub mnu_edit_addmember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_addmember.Click, ctx_att_addmember.Click, btn_att_add_r.Click, btn_att_add_d.Click
        Dim minfo As dlg_attributes

        ' Adding a value is blocked in read-only mode, when not exactly one attribute row is
        ' selected, or when the schema marks the attribute as single-valued.
        If lexv.G_readonlyLEX Then Exit Sub
        If att.SelectedItems.Count <> 1 Then Exit Sub
        If gotSchema AndAlso isSingle(schIdx, att.SelectedItems(0).Text) Then Exit Sub

        'check subclass:
        If LCase(att.SelectedItems(0).Text = "objectclass") Then
            ' The objectClass row opens the attribute dialog for adding a class; any other
            ' attribute just gets an empty value line for inline editing.
            minfo = New dlg_attributes(Me, False, True, Me, attObj, "", Nothing)
            minfo.Visible = True
        Else
            ' BeginUpdate/EndUpdate stop the attribute list from repainting while the line is
            ' inserted.
            att.BeginUpdate()
            insert_empty_member_line(Me, Nothing, Nothing, att, attUseSchema, outHex, outFriendlyNames, outNovDNs, CLM_SIZE, attSortColumn, True)
            att.EndUpdate()
        End If
    End Sub

    Private Sub mnu_edit_removeatt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_removeatt.Click, ctx_att_removeatt.Click, btn_att_remove_r.Click, btn_att_remove_d.Click
        ' remove_lines gets the connection and schema state along with the attribute list.
        att.BeginUpdate()
        remove_lines(Me, Nothing, Nothing, ldapCon, ldapConInfo, attObj, attObjClass, gotSchema, attUseSchema, outFilled, CLM_SIZE, Me)
        att.EndUpdate()
    End Sub

    Private Sub mnu_edit_empty_value_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_empty_value.Click, ctx_att_empty_value.Click
        set_empty_attributes(Me, Nothing, CLM_SIZE)
    End Sub

    Private Sub mnu_view_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_view.DropDownOpening
        Dim attDN As String = ""

        ' Enable states are recomputed each time the menu opens; Jump needs exactly one focused
        ' attribute row whose Tag has none of the bits in 720 set and whose value containsDN
        ' accepts, and reloading the whole tree also needs trv_exploded.
        mnu_view_fieldchooser.Enabled = Not disconnected
        mnu_view_lstview_dd.Enabled = Not disconnected
        mnu_view_attview_dd.Enabled = Not disconnected
        mnu_view_fieldchooser.Enabled = Not disconnected
        mnu_view_reload.Enabled = Not disconnected
        mnu_view_reload_entiretree.Enabled = Not disconnected AndAlso trv_exploded

        'test for correct dn:
        mnu_view_jump.Enabled = att.Focused AndAlso att.SelectedItems.Count = 1 AndAlso ((att.SelectedItems(0).Tag And 720) = 0) AndAlso containsDN(att.SelectedItems(0), Nothing, Nothing, gotSchema, schIdx, attDN)
        mnu_view_attlstcolm.Enabled = att.Focused AndAlso att.SelectedItems.Count > 0
        mnu_view_attfilterdisplay.Text = "Filter Display for this Attribute" & IIf(att.Focused AndAlso att.SelectedItems.Count > 1, "s", "")
        mnu_view_attfilterdisplay.Enabled = att.Focused AndAlso att.SelectedItems.Count > 0
    End Sub

    Private Sub mnu_view_attlstcolm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_view_attlstcolm.Click, ctx_att_addcolm.Click
        Dim i As Integer
        Dim itm As String
        Dim c As ColumnHeader
        Dim n As Integer
        Dim clms() As ColumnHeader = {}

        If att.SelectedItems.Count = 0 Then Exit Sub

        'add attribute name to lstColumn
        'create header array
        ReDim clms(lst.Columns.Count - 1)
        ' The existing headers are copied first so the new columns are added after them.
        For i = 0 To lst.Columns.Count - 1
            clms(i) = lst.Columns(i)
        Next i
        For i = 0 To att.SelectedItems.Count - 1
            itm = att.SelectedItems(i).Text
            'is attributeTag a standard column
            For Each n In lst_standard_columns.Keys
                ' A standard column name is replaced by its stored spelling, so the ContainsValue
                ' check and the stored column name match the entries already in lstAttrColumns.
                If itm.ToLower = lst_standard_columns(n)(0).tolower Then
                    itm = lst_standard_columns(n)(0)
                    Exit For
                End If
            Next
            'columns does not already exist?
            If Not lstAttrColumns.ContainsValue(itm) Then
                'create columnheader
                c = New ColumnHeader
                ' lst_header_name gives the shown header, and Tag keeps that same text.
                c.Text = lst_header_name(itm)
                c.Tag = c.Text
                ReDim Preserve clms(UBound(clms) + 1)
                clms(UBound(clms)) = c
                'add to attribute set
                lstAttributes &= "," & itm
                'add to attribute columns
                lstAttrColumns.Add(lstAttrColumns.Count + 1, itm)
            End If
        Next i
        'drop attset name
        lstAttrSet = ""
        'update columns
        paint_new_columns(Me, clms, True)
    End Sub

    Private Sub mnu_view_fieldchooser_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_view_fieldchooser.DropDownOpening
        Dim e_objecttype As Boolean = False
        Dim e_datecreated As Boolean = False
        Dim e_datemodified As Boolean = False
        Dim e_creatorsname As Boolean = False
        Dim e_modifiersname As Boolean = False
        Dim e_more As Boolean = False
        Dim columnName As String

        ' Scanning stops at the first non-standard column, so standard columns are only checked if
        ' they come before any custom one, which is the order the standard-column handler builds.
        For Each columnName In lstAttrColumns.Values
            Select Case columnName
                Case "~~objectType~~"
                    e_objecttype = True
                Case "modifyTimestamp"
                    e_datemodified = True
                Case "modifiersName"
                    e_modifiersname = True
                Case "createTimestamp"
                    e_datecreated = True
                Case "creatorsName"
                    e_creatorsname = True
                Case Else
                    e_more = True
                    Exit For
            End Select
        Next

        'adjust mnu with column set (checked)
        mnu_view_field_objecttype.Checked = e_objecttype
        mnu_view_field_datemodified.Checked = e_datemodified
        mnu_view_field_modifiersname.Checked = e_modifiersname
        mnu_view_field_datecreated.Checked = e_datecreated
        mnu_view_field_creatorsname.Checked = e_creatorsname
        mnu_view_field_more.Checked = e_more

        'adjust mnu with attibuteSets
        show_column_set_pulldown(mnu_view_clmload, Me)
    End Sub

    Private Sub mnu_view_fieldchooser_standard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_view_field_objecttype.Click, mnu_view_field_datecreated.Click, mnu_view_field_datemodified.Click, mnu_view_field_creatorsname.Click, mnu_view_field_modifiersname.Click, ctx_lst_objecttype.Click, ctx_lst_datecreated.Click, ctx_lst_datemodified.Click, ctx_lst_creatorsname.Click, ctx_lst_modifiersname.Click

        Dim clms() As ColumnHeader = {clm_object}
        Dim c As ColumnHeader
        Dim its As String
        Dim itm As Integer
        Dim addCLM As Boolean
        Dim ascList As Collections.SortedList
        Dim others As String
        Dim ItmCounter As Integer

        ' The working copy keeps the custom columns: the five standard names are removed here and
        ' added back after the standard ones.
        ascList = lstAttrColumns.Clone
        ' toggle checkmark for standardcolumns and modify attributes currently
        ' set for display
        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        If ascList.ContainsValue("~~objectType~~") Then ascList.RemoveAt(ascList.IndexOfValue("~~objectType~~"))
        If ascList.ContainsValue("modifyTimestamp") Then ascList.RemoveAt(ascList.IndexOfValue("modifyTimestamp"))
        If ascList.ContainsValue("modifiersName") Then ascList.RemoveAt(ascList.IndexOfValue("modifiersName"))
        If ascList.ContainsValue("createTimestamp") Then ascList.RemoveAt(ascList.IndexOfValue("createTimestamp"))
        If ascList.ContainsValue("creatorsName") Then ascList.RemoveAt(ascList.IndexOfValue("creatorsName"))

        'locate objectclass in lst attributes, this ensure that objectclass always
        'will be first in custom attributes in any chosen attrset
        its = IIf(Strings.Left(lstAttributes, 11) = "objectClass", Mid(lstAttributes, 12), "")
        its = IIf(its = "", ",", its)
        'ensure last "," in its
        If Strings.Right(its, 1) <> "," Then its &= ","
        ' The trailing comma added above lets a name at the end of the string match the
        ' comma-enclosed pattern too.
        its = Replace(its, ",modifyTimestamp,", ",")
        its = Replace(its, ",modifiersName,", ",")
        its = Replace(its, ",createTimestamp,", ",")
        its = Replace(its, ",creatorsName,", ",")
        'drop extra "," in its when write back to attset later
        If Strings.Right(its, 1) = "," Then its = Strings.Left(its, Len(its) - 1)

        'add/remove standardcolumn and modify attributes currently
        'set for display
        lstAttributes = "objectClass"
        ' Both lists are rebuilt from scratch: objectClass first, then the checked standard
        ' columns, then the custom ones.
        lstAttrColumns.Clear()
        ItmCounter = 1
        ' Context-menu items read index 1 of each standard-column entry for their checkmark and
        ' main-menu items read index 2, so only the menu that was clicked decides which columns
        ' appear.
        addCLM = sender.Equals(ctx_lst_objecttype) OrElse sender.Equals(ctx_lst_datecreated) OrElse sender.Equals(ctx_lst_datemodified) OrElse sender.Equals(ctx_lst_creatorsname) OrElse sender.Equals(ctx_lst_modifiersname)
        For Each itm In lst_standard_columns.Keys
            'add/remove standard columns
            If (addCLM AndAlso lst_standard_columns(itm)(1).Checked) OrElse (Not addCLM AndAlso lst_standard_columns(itm)(2).Checked) Then
                ' add column and adjust lstAttributes
                c = New ColumnHeader
                c.Text = lst_header_name(lst_standard_columns(itm)(0))
                c.Tag = c.Text
                ReDim Preserve clms(UBound(clms) + 1)
                clms(UBound(clms)) = c
                lstAttrColumns.Add(lstAttrColumns.Count + 1, lst_standard_columns(itm)(0))
                ' The object-type column is shown but is not a server attribute, so it is not
                ' added to lstAttributes.
                If lst_standard_columns(itm)(0) <> "~~objectType~~" Then
                    lstAttributes &= "," & lst_standard_columns(itm)(0)
                End If
                ItmCounter += 1
            End If
        Next

        ' adjust lstattributes to modified columns
        lstAttributes &= its

        For Each others In ascList.Values
            ' Custom columns use the attribute name itself as header text, not lst_header_name.
            c = New ColumnHeader
            c.Text = others
            c.Tag = c.Text
            ReDim Preserve clms(UBound(clms) + 1)
            clms(UBound(clms)) = c
            'track displayed columns:
            lstAttrColumns.Add(lstAttrColumns.Count + 1, others)
            ItmCounter += 1
        Next
        'drop attset flag
        lstAttrSet = ""

        'update lst contents:
        paint_new_columns(Me, clms, True)
    End Sub


End Class
