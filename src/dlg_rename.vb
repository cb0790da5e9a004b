' Renames one directory entry, picked either in the parent window's tree or in its list, and then
' brings both views into line with the result. The constructor stores the parent window, which
' view the entry came from, and the old DN. Load places the dialog over the selected item,
' disables the parent and registers itself as the parent's child dialog; FormClosed undoes all
' three. The OK handler renames through rename_obj over the parent's LDAP connection, then patches
' tree nodes, list items and the address box with the returned DN, or reloads the affected nodes
' when the rename fails.
Option Compare Text
Option Explicit On
Imports System.DirectoryServices.Protocols
Imports LEX.ROOTDSE
Imports System.IO.Ports
Imports LEX.mod_ldap
Imports LEX.FILTER

Public Class dlg_rename
    Private parentLex As lex
    ''' <summary>
    ''' True when the entry being renamed is the selected tree node, False when it is the first
    ''' selected list item; it decides which controls are read and patched.
    ''' </summary>
    Private inTrv As Boolean
    Private oldDN As String
    Sub New(ByVal parent As lex, ByVal inTrvVar As Boolean, ByVal oldDNVar As String)
        parentLex = parent
        inTrv = inTrvVar
        oldDN = oldDNVar
        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()
    End Sub
    Private Sub dlg_rename_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If inTrv Then
            ' Adds up the nested control offsets so the dialog opens over the selected node; this
            ' needs trv.SelectedNode to be set.
            Me.Location = New Point(parentLex.Location.X + parentLex.pnl_horizontal.Location.X + parentLex.trv.Location.X + parentLex.trv.SelectedNode.Bounds.Location.X, parentLex.Location.Y + parentLex.pnl_horizontal.Location.Y + parentLex.trv.Location.Y + parentLex.trv.SelectedNode.Bounds.Location.Y)
        Else
            ' The list path adds the left panel's splitter distance and width to reach the list,
            ' and it needs at least one selected item, or SelectedIndices(0) throws.
            Me.Location = New Point(parentLex.Location.X + parentLex.pnl_horizontal.Location.X + parentLex.pnl_left.Location.X + parentLex.pnl_left.SplitterDistance + 30 + parentLex.pnl_left.SplitterWidth + parentLex.lst.Location.X + parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Bounds.Location.X, parentLex.Location.Y + parentLex.pnl_horizontal.Location.Y + parentLex.lst.Location.Y + parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Bounds.Location.Y)
        End If
        ' The parent stays disabled until FormClosed enables it again, whichever button closed the
        ' dialog.
        parentLex.Enabled = False
        parentLex.childDlg = Me
        txt_newname.Text = get_rdn(oldDN)
        ' InStr is 1-based, so its result used as a 0-based start skips past the "="; for "cn=Bob"
        ' it returns 3 and "Bob" is selected. With no "=", it returns 0 and the whole text is
        ' selected.
        txt_newname.Select(InStr(txt_newname.Text, "=", CompareMethod.Text), txt_newname.Text.Length)
    End Sub
    Private Sub dlg_rename_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
        If Not parentLex.attShowTrvItem Then
            parentLex.lst.Focus()
        End If
    End Sub
    Private Sub dlg_filterfac_construct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, 107020000)
        End Select
    End Sub
    ''' <summary>
    ''' On success, renamerslt holds the new DN returned by rename_obj, and every later patch is
    ''' built from it.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim renamerslt As String = ""
        Dim ind, ind2 As Integer
        Dim nd As TreeNode
        Dim rdn, nameText As String
        Dim loc_lbl As Label
        Dim loc_pgb As ProgressBar
        rdn = get_rdn(oldDN)
        nameText = ""
        ' The status label and progress bar belong to the view the entry came from.
        loc_lbl = IIf(inTrv, parentLex.lbl_status1, parentLex.lbl_status2)
        loc_pgb = IIf(inTrv, parentLex.pgb_status1, parentLex.pgb_status2)
        ' A binary compare is used here because Option Compare Text would make "cn=bob" equal to
        ' "cn=Bob"; a change of case only therefore still reaches the server.
        If StrComp(rdn, txt_newname.Text, CompareMethod.Binary) <> 0 Then
            Me.Cursor = Cursors.WaitCursor
            loc_lbl.Visible = True
            loc_lbl.Text = "Renaming object..."
            parentLex.Update()
            Dim retErr As DialogResult
            If rename_obj(parentLex.ldapCon, oldDN, txt_newname.Text, True, renamerslt, parentLex.ldapConInfo.ldapPageSize, parentLex, False, retErr, loc_pgb) Then
                If inTrv Then
                    parentLex.trv.SelectedNode.Text = get_rdn_pure(renamerslt)
                    ' Hands the node's old DN tag and the new DN to patch_node_dn so the node
                    ' carries the new DN.
                    patch_node_dn(parentLex.trv.SelectedNode, parentLex.trv.SelectedNode.Tag, renamerslt)
                    loc_lbl.Text = "Adjusting tree..."
                    ' Each list item's tag gets the old DN root swapped for the new one through
                    ' replace_root_dn.
                    For ind = 0 To parentLex.lst.Items.Count - 1
                        parentLex.lst.Items(ind).Tag = replace_root_dn(parentLex.lst.Items(ind).Tag, oldDN, renamerslt)
                    Next
                    ' Item texts are rebuilt from the new tags only when outFriendlyNames is
                    ' False.
                    If Not parentLex.outFriendlyNames Then
                        For ind = 0 To parentLex.lst.Items.Count - 1
                            parentLex.lst.Items(ind).Text = lst_name_output(parentLex.lst.Items(ind).Tag, parentLex.outFriendlyNames, parentLex.outDeepTree, parentLex.outNovDNs)
                        Next
                    End If
                    parentLex.lst.Invalidate()
                Else
                    ' Friendly plus deep tree shows the reversed DN, friendly alone shows the bare
                    ' RDN, and otherwise the full DN is shown, or its get_novdn form when
                    ' outNovDNs is set.
                    If parentLex.outFriendlyNames Then
                        If parentLex.outDeepTree Then
                            nameText = get_reverse_dn(renamerslt)
                        Else
                            nameText = get_rdn_pure(renamerslt)
                        End If
                    Else
                        nameText = IIf(parentLex.outNovDNs, get_novdn(renamerslt), renamerslt)
                    End If
                    parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Text = nameText
                    parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Tag = renamerslt
                    ' rdn now holds the bare old RDN, so it can match child node texts below.
                    rdn = get_rdn_pure(oldDN)
                    If parentLex.containerClasses.Contains(parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).ToolTipText) AndAlso Not IsNothing(parentLex.trv.SelectedNode) Then
                        parentLex.lbl_status2.Text = "Adjusting tree..."
                        parentLex.lbl_status2.Visible = True
                        parentLex.Update()
                        For Each nd In parentLex.trv.SelectedNode.Nodes
                            ' Under Option Compare Text this match ignores case, and only the
                            ' first matching child is patched.
                            If nd.Text = rdn Then
                                nd.Text = get_rdn_pure(renamerslt)
                                ' Children are cleared before patching so reload_subtree rebuilds
                                ' them under the new DN.
                                nd.Nodes.Clear()
                                patch_node_dn(nd, oldDN, renamerslt)
                                reload_subtree(parentLex, nd, False, False)
                                Exit For
                            End If
                        Next
                        ' In deep tree mode the list is rebuilt with focus set on the renamed
                        ' object.
                        If parentLex.outDeepTree Then
                            parentLex.focusObj = renamerslt
                            parentLex.show_new_lst()
                        End If
                        parentLex.lbl_status2.Visible = False
                        parentLex.lbl_status2.Text = ""
                        parentLex.Update()
                    End If
                End If
                ' The address box shows the new DN in the chosen format, while its Tag keeps the
                ' raw DN.
                parentLex.cmb_adr.Text = IIf(parentLex.outNovDNs, get_novdn(renamerslt), renamerslt)
                parentLex.cmb_adr.Tag = renamerslt
            ElseIf inTrv Then
                ' On failure, siblings whose text matches either the old or the new name are
                ' reloaded. The tree then shows whichever name the server actually holds. The root
                ' has no siblings and keeps its name.
                If Not IsNothing(parentLex.trv.SelectedNode.Parent) Then
                    For Each nd In parentLex.trv.SelectedNode.Parent.Nodes
                        If nd.Text = get_rdn_pure(renamerslt) OrElse nd.Text = parentLex.trv.SelectedNode.Text Then
                            reload_subtree(parentLex, nd, False, False)
                        End If
                    Next
                End If
                parentLex.show_new_lst()
            Else
                ' For a container renamed from the list, the selected tree node is reloaded, then
                ' any child whose text matches the old or the new bare RDN is reloaded too.
                If parentLex.containerClasses.Contains(parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).ToolTipText) AndAlso Not IsNothing(parentLex.trv.SelectedNode) Then
                    reload_node(parentLex, parentLex.trv.SelectedNode, True, True, False)
                    For Each nd In parentLex.trv.SelectedNode.Nodes
                        If nd.Text = get_rdn_pure(renamerslt) OrElse nd.Text = get_rdn_pure(parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Tag) Then
                            reload_subtree(parentLex, nd, False, False)
                        End If
                    Next
                End If
                parentLex.show_new_lst()
            End If
            Me.Cursor = Cursors.Default
            loc_lbl.Text = ""
            loc_lbl.Visible = False
            parentLex.Update()
        End If
        ' OK is returned even when the text was unchanged or the rename failed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
