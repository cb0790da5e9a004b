Option Compare Text

''' <summary>
''' Organize Favorites: the favorites as a tree of folders and entries, to rename, move (drag a
''' node onto a folder, or onto an entry to put it before that entry), delete and add folders.
''' Changes stay in the tree until OK writes them to the menus and the registry.
''' </summary>
Public Class fav_organize_dialog
    Private parentLex As lex

    Public Sub New(ByVal parentLexVar As lex)
        MyBase.New()
        InitializeComponent()
        parentLex = parentLexVar
        Me.Icon = parentLex.Icon
        trv.ImageList = parentLex.img_lst
    End Sub

    Private Sub fav_organize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Entries share the menu items' Tag {DN, server, profile, image index, base}; folders carry
        ' "MNU" in Tag(0), the root has no Tag.
        mnu_to_trv(parentLex, trv, True, 1)
        trv.SelectedNode = trv.Nodes.Item(0)
        Me.Location = New System.Drawing.Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
        parentLex.Enabled = False
        parentLex.childDlg = Me
    End Sub

    Private Sub fav_organize_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
    End Sub

    Private Function is_folder(ByVal node As TreeNode) As Boolean
        Return node.Equals(trv.Nodes(0)) OrElse node.Tag(0) = "MNU"
    End Function

    Private Sub trv_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        btn_rename.Enabled = Not e.Node.Equals(trv.Nodes(0))
        btn_delete.Enabled = Not e.Node.Equals(trv.Nodes(0))
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' The entries below the fixed items are rebuilt from the tree. The separator under the
        ' fixed items shows only while there are favorites, as load_all_mnus keeps it.
        delete_all_mnus(parentLex, parentLex.mnu_fav.DropDownItems, 1)
        If trv.Nodes(0).Nodes.Count > 0 AndAlso Not G_favExist Then
            G_favExist = True
            parentLex.mnu_fav.DropDownItems.Add(parentLex.mnu_fav_sep1)
        ElseIf trv.Nodes(0).Nodes.Count = 0 AndAlso G_favExist Then
            G_favExist = False
            parentLex.mnu_fav.DropDownItems.Remove(parentLex.mnu_fav_sep1)
        End If
        org_trv_to_mnu(parentLex, trv, 1)
        write_all_mnus(parentLex, 1)
        transfer_all_menus(parentLex, 1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Dim node As TreeNode = trv.SelectedNode
        Dim popup As dlg_msgbox

        If node.Equals(trv.Nodes(0)) Then Exit Sub
        ' Folders with children need confirmation; a leaf is removed at once.
        If node.Nodes.Count > 0 Then
            popup = New dlg_msgbox("Favorites", "Do you really want to delete submenu """ + node.Text + """ and " & vbNewLine & _
            "all it´s containing favorite items?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 350, 120, 45)
            If popup.ShowDialog <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If
        trv.SelectedNode = node.Parent
        node.Remove()
    End Sub

    Private Sub btn_newfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_newfolder.Click
        Dim node As New TreeNode
        Dim parent As TreeNode = trv.SelectedNode

        If Not is_folder(parent) Then parent = parent.Parent
        ' Favorites folders always use image 9, as load_all_mnus gives them.
        node.Text = unique_node_label(parent, "NewFolder", node)
        node.Tag = New Object() {"MNU", "", "", 9, ""}
        node.ImageIndex = 9
        node.SelectedImageIndex = 9
        parent.Nodes.Add(node)
        parent.Expand()
        trv.SelectedNode = node
        node.BeginEdit()
    End Sub

    Private Sub btn_rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_rename.Click
        If Not trv.SelectedNode.Equals(trv.Nodes(0)) Then trv.SelectedNode.BeginEdit()
    End Sub

    Private Sub trv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trv.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                btn_rename_Click(Nothing, Nothing)
            Case Keys.Delete
                btn_delete_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

    Private Sub trv_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv.BeforeLabelEdit
        If e.Node.Equals(trv.Nodes(0)) Then e.CancelEdit = True
    End Sub

    Private Sub trv_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv.AfterLabelEdit
        ' Empty labels keep the old name. The text is set here and the edit cancelled, so the
        ' control keeps the numbered label instead of the entered one.
        If Not IsNothing(e.Label) AndAlso e.Label.Trim <> "" Then
            e.Node.Text = unique_node_label(e.Node.Parent, e.Label.Trim, e.Node)
        End If
        e.CancelEdit = True
    End Sub

    Private Sub trv_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trv.ItemDrag
        If Not e.Item.Equals(trv.Nodes(0)) Then
            trv.DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub

    Private Sub trv_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trv.DragOver
        Dim target As TreeNode = trv.GetNodeAt(trv.PointToClient(New Point(e.X, e.Y)))
        If e.Data.GetDataPresent(GetType(TreeNode)) AndAlso Not IsNothing(target) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub trv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trv.DragDrop
        Dim target As TreeNode = trv.GetNodeAt(trv.PointToClient(New Point(e.X, e.Y)))
        If e.Data.GetDataPresent(GetType(TreeNode)) AndAlso Not IsNothing(target) Then
            move_node(CType(e.Data.GetData(GetType(TreeNode)), TreeNode), target)
        End If
    End Sub

    ''' <summary>
    ''' Moves node into the folder target, at its end, or before the entry target. A node never
    ''' moves into itself or below itself; a label already used at the new place gets a suffix.
    ''' </summary>
    Private Sub move_node(ByVal node As TreeNode, ByVal target As TreeNode)
        Dim walk As TreeNode = target
        Dim parent As TreeNode

        Do While Not IsNothing(walk)
            If walk.Equals(node) Then Exit Sub
            walk = walk.Parent
        Loop
        node.Remove()
        If is_folder(target) Then
            parent = target
            node.Text = unique_node_label(parent, node.Text, node)
            parent.Nodes.Add(node)
        Else
            parent = target.Parent
            node.Text = unique_node_label(parent, node.Text, node)
            parent.Nodes.Insert(target.Index, node)
        End If
        parent.Expand()
        trv.SelectedNode = node
    End Sub
End Class
