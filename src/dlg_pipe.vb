Option Compare Text

''' <summary>
''' The Pipe Factory: the pipe scripts of Tools > Pipe Factory as a tree of folders and entries.
''' Changes stay in the tree until OK writes them to the menus, the registry and the icon file.
''' </summary>
Public Class dlg_pipe
    Private parentLex As lex
    Public childDlg As Form

    Public Sub New(ByVal parentLexVar As lex)
        MyBase.New()
        InitializeComponent()
        parentLex = parentLexVar
        Me.Icon = parentLex.Icon
        trv.ImageList = G_pipeIcons
    End Sub

    Private Sub dlg_pipe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Leaf nodes share the menu items' Tag {command, executable, parameters, image index,
        ' working folder}; folders carry "MNU" in Tag(0), the root has no Tag.
        mnu_to_trv(parentLex, trv, True, 2)
        trv.SelectedNode = trv.Nodes.Item(0)
        Me.Location = New System.Drawing.Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
        parentLex.Enabled = False
        parentLex.childDlg = Me
    End Sub

    Private Sub dlg_pipe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
    End Sub

    Private Function is_folder(ByVal node As TreeNode) As Boolean
        Return node.Equals(trv.Nodes(0)) OrElse node.Tag(0) = "MNU"
    End Function

    Private Sub trv_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        btn_edit.Enabled = Not is_folder(e.Node)
        btn_rename.Enabled = Not e.Node.Equals(trv.Nodes(0))
        btn_delete.Enabled = Not e.Node.Equals(trv.Nodes(0))
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' The pipe menu is rebuilt from the tree, stored and handed to the other windows; this
        ' window's two context menus are copied from it.
        delete_all_mnus(parentLex, parentLex.mnu_tools_pipefac.DropDownItems, 2)
        org_trv_to_mnu(parentLex, trv, 2, G_pipeIcons)
        write_all_mnus(parentLex, 2)
        transfer_all_menus(parentLex, 2, G_pipeIcons)
        delete_all_mnus(parentLex, parentLex.ctx_trv_pipe.DropDownItems, 2)
        copy_mnu_to_btns(parentLex, 2, parentLex.ctx_trv_pipe.DropDownItems, G_pipeIcons)
        delete_all_mnus(parentLex, parentLex.ctx_lst_pipe.DropDownItems, 2)
        copy_mnu_to_btns(parentLex, 2, parentLex.ctx_lst_pipe.DropDownItems, G_pipeIcons)
        save_pipe_icons()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim dlg As dlg_pipe_edit
        ' dlg_pipe_edit adds the new pipe under the selected node, so an entry's folder is
        ' selected first.
        If Not is_folder(trv.SelectedNode) Then
            trv.SelectedNode = trv.SelectedNode.Parent
        End If
        dlg = New dlg_pipe_edit(Me, Nothing)
        ' A failed OK leaves the new node in the tree still without Tag; cancelling drops it.
        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK AndAlso Not IsNothing(dlg.pipeNode) AndAlso IsNothing(dlg.pipeNode.Tag) Then
            dlg.pipeNode.Remove()
        End If
    End Sub

    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        Dim dlg As dlg_pipe_edit
        If is_folder(trv.SelectedNode) Then Exit Sub
        dlg = New dlg_pipe_edit(Me, trv.SelectedNode)
        dlg.ShowDialog()
    End Sub

    Private Sub trv_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trv.NodeMouseDoubleClick
        If Not is_folder(e.Node) Then
            trv.SelectedNode = e.Node
            btn_edit_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Dim node As TreeNode = trv.SelectedNode
        Dim popup As dlg_msgbox

        If node.Equals(trv.Nodes(0)) Then Exit Sub
        ' Folders with children need confirmation; an entry or empty folder is removed at once.
        If node.Nodes.Count > 0 Then
            popup = New dlg_msgbox("Pipe Factory", "Do you really want to delete folder """ + node.Text + """ and " & vbNewLine & _
            "all it´s containing pipe scripts?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 350, 120, 45)
            If popup.ShowDialog <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If
        trv.SelectedNode = node.Parent
        node.Remove()
    End Sub

    Private Sub btn_newfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_newfolder.Click
        Dim node As New TreeNode
        Dim parent As TreeNode = trv.SelectedNode

        If Not is_folder(parent) Then parent = parent.Parent
        ' Pipe folders always use image 0, as load_all_mnus gives them.
        node.Text = unique_node_label(parent, "NewFolder", node)
        node.Tag = New Object() {"MNU", "", "", 0, ""}
        node.ImageIndex = 0
        node.SelectedImageIndex = 0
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
End Class
