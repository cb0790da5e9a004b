' Adds the given dn as a favorite to the favorites menu of the parent lex window. Load copies the
' existing favorites menu into trv_fav with mnu_to_trv, disables the parent and registers this
' form as its childDlg, and FormClosed undoes both. Behind the browse button the user can pick a
' target folder, add, rename or delete folders, and a clashing name gets a "_N" suffix. OK builds
' the favorite from the tree and rewrites the menus. Option Compare Text makes every string "="
' here case-insensitive, including the duplicate checks and the "Favorites" test.
Option Compare Text

Public Class fav_create_dialog
    Private parentLex As lex
    Private dn As String
    Private label As String
    Private imgIdx As Integer
    Private oldLabel As String
    Public Sub New(ByVal parentLexVar As lex, ByVal dnVar As String, ByVal imgIdxVar As Integer)
        MyBase.New()
        InitializeComponent()
        parentLex = parentLexVar
        dn = dnVar
        imgIdx = imgIdxVar
        trv_fav.ImageList = parentLex.img_lst
        ' Image 9 of the parent's image list is also the one given to folders made by
        ' btn_newfolder_Click.
        trv_fav.ImageIndex = 9
        trv_fav.SelectedImageIndex = 9
    End Sub
    Private Sub fav_create_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' set dialog's location
        Dim tooBusy As Boolean = False
        Dim checkText As String

        mnu_to_trv(parentLex, trv_fav, False, 1)
        trv_fav.Visible = False
        ' Selecting the root means the favorite lands at the top level unless the user picks
        ' another folder. btn_newfolder_Click also needs a selected node to use as its parent.
        trv_fav.SelectedNode = trv_fav.Nodes.Item(0)
        trv_fav.Nodes.Item(0).Expand()
        btn_newfolder.Visible = False
        ' 130 is the collapsed height; btn_browse_Click switches between 130 and 310.
        Me.Height = 130
        ' Centers the dialog on the parent. For example, a parent at X=100 with width 800 and this
        ' form 400 wide gives X = 100 + 400 - 200 = 300.
        Me.Location = New System.Drawing.Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)
        parentLex.Enabled = False
        parentLex.childDlg = Me


        ' detect label overflow of dn 
        checkText = dn
        lbl_fav_dn.Text = checkText
        ' Each pass cuts two characters from dn until the text's preferred width is at most twice
        ' the label width. For a 60-character dn that fits at 50, 46 characters plus " ..." are
        ' shown.
        Do While lbl_fav_dn.PreferredWidth > lbl_fav_dn.Width * 2
            checkText = Strings.Left(dn, Len(checkText) - 2)
            lbl_fav_dn.Text = checkText
            tooBusy = True
        Loop
        If tooBusy Then
            lbl_fav_dn.Text = Strings.Left(checkText, Len(checkText) - 4) + " ..."
        End If


        ' The editable label defaults to get_rdn_pure of the dn.
        txt_fav_label.Text = get_rdn_pure(dn)

    End Sub
    Private Sub fav_create_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 passes this form and a fixed topic number to online_help.
                online_help(Me, 103040100)
            Case Else
                ' nothing
        End Select
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' With no current profile, the profile save dialog is shown first. Its result is not
        ' checked, so the favorite is created either way.
        If parentLex.currentProf = "" Then
            Dim popup As dlg_profile_save
            popup = New dlg_profile_save(parentLex, Nothing, "", True)
            popup.ShowDialog()
        End If
        ' The first favorite ever added also appends mnu_fav_sep1 to the favorites menu, and
        ' G_favExist keeps that from happening twice.
        If Not G_favExist Then
            G_favExist = True
            parentLex.mnu_fav.DropDownItems.Add(parentLex.mnu_fav_sep1)
        End If
        ' The favorite goes into the tree's selected folder. Then the menus are written and
        ' transferred, in that order, with the same 1 passed to mnu_to_trv on load.
        create_trv_to_fav(parentLex, trv_fav, txt_fav_label.Text, dn, imgIdx)
        write_all_mnus(parentLex, 1)
        transfer_all_menus(parentLex, 1, Nothing)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub fav_create_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs after OK, Cancel or the close box, so the parent is re-enabled however the dialog
        ' ends.
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
        If Not parentLex.attShowTrvItem Then
            parentLex.lst.Focus()
        End If
    End Sub
    Private Sub prof_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trv_fav.KeyDown
        Dim select_sibling As Boolean = False
        Dim node As TreeNode
        Dim popup As dlg_msgbox

        Select Case e.KeyCode
            Case Keys.F2
                ' The root node can never be renamed.
                If Not IsNothing(trv_fav.SelectedNode) And Not (trv_fav.SelectedNode.Equals(trv_fav.Nodes(0))) Then
                    trv_fav.SelectedNode.BeginEdit()
                End If
            Case Keys.Delete
                If Not IsNothing(trv_fav.SelectedNode) Then
                    If Not (trv_fav.SelectedNode.Equals(trv_fav.Nodes(0))) Then
                        node = trv_fav.SelectedNode.Parent
                        ' Deleting the last of several children moves the selection to the new
                        ' last child. With three children, deleting index 2 selects index 1.
                        If trv_fav.SelectedNode.Index = node.Nodes.Count - 1 And node.Nodes.Count > 1 Then
                            select_sibling = True
                        End If
                        ' A folder with children is removed only after the user confirms with Yes.
                        ' Leaves go at once.
                        If trv_fav.SelectedNode.Nodes.Count > 0 Then
                            popup = New dlg_msgbox("Favorites", "Do you really want to delete submenu """ + trv_fav.SelectedNode.Text + """ and " & vbNewLine & _
                            "all it´s containing favorite items?", "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, False, False, Me, 350, 120, 45)
                            If popup.ShowDialog = Windows.Forms.DialogResult.Yes Then
                                trv_fav.SelectedNode.Remove()
                            End If
                        Else
                            trv_fav.SelectedNode.Remove()
                        End If
                        If select_sibling Then
                            trv_fav.SelectedNode = node.LastNode
                        End If
                    End If
                End If
            Case Else
        End Select
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        If trv_fav.Visible Then
            trv_fav.Visible = False
            btn_newfolder.Visible = False
            btn_browse.Text = "&Create in >>"
            Me.Height = 130
        Else
            trv_fav.Visible = True
            btn_newfolder.Visible = True
            btn_browse.Text = "&Create in <<"
            Me.Height = 130 + (180)
        End If
    End Sub

    Private Sub btn_newfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_newfolder.Click
        Dim node As TreeNode
        Dim parent As TreeNode
        Dim folderAvailable As Boolean
        Dim Index As Integer
        node = New TreeNode
        folderAvailable = False
        ' The new folder is added under whatever node is currently selected.
        parent = trv_fav.SelectedNode

        node.ImageIndex = 9
        node.Text = "NewFolder"
        ' An empty Tag makes the first rename in trv_fav_AfterLabelEdit store the node's previous
        ' text in Tag.
        node.Tag = ""

        For Each nodein As TreeNode In parent.Nodes()
            If nodein.Text = node.Text Then
                folderAvailable = True
                Exit For
            End If
        Next

        ' Increase index of the new group name if default is already existing
        Index = 2
        ' With "NewFolder" and "NewFolder_2" present, the loop tries _2 (taken), then _3, which is
        ' used.
        Do While folderAvailable
            folderAvailable = False
            node.Text = "NewFolder_" & Index
            Index = Index + 1
            For Each nodein As TreeNode In parent.Nodes()
                If nodein.Text = node.Text Then
                    folderAvailable = True
                    Exit For
                End If
            Next

        Loop

        parent.Nodes.Add(node)
        parent.Expand()
        trv_fav.SelectedNode = node
        node.BeginEdit()

    End Sub

    Private Sub trv_fav_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv_fav.BeforeLabelEdit

        ' This check keeps the root from being edited, so AfterLabelEdit can rely on the edited
        ' node having a Parent. For other nodes the current text is saved for AfterLabelEdit.
        If trv_fav.SelectedNode.Text = "Favorites" Then
            e.CancelEdit = True
        Else
            oldLabel = trv_fav.SelectedNode.Text
        End If
    End Sub
    Private Sub trv_fav_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trv_fav.AfterLabelEdit
        Dim parent As TreeNode
        Dim folderAvailable As Boolean
        Dim Index As Integer
        Dim newLabel As String
        Dim enteredLabel As String

        ' set empty labels back to their old state 
        ' this is needed to avoid creation of new folders with empty labels
        If e.Label = "" Then
            trv_fav.SelectedNode.Text = oldLabel
            e.CancelEdit = True
            Exit Sub
        End If

        enteredLabel = e.Label
        newLabel = enteredLabel
        parent = CType(sender, TreeView).SelectedNode.Parent
        folderAvailable = False

        ' check if still an object with the same label is around 
        For Each nodein As TreeNode In parent.Nodes()
            If nodein.Text = newLabel Then
                folderAvailable = True
                Exit For
            End If
        Next

        ' find new label 
        Index = 2
        Do While folderAvailable
            folderAvailable = False
            newLabel = enteredLabel & "_" & Index

            Index = Index + 1
            For Each nodein As TreeNode In parent.Nodes()
                If nodein.Text = newLabel Then
                    folderAvailable = True
                    Exit For
                End If
            Next

        Loop

        If trv_fav.SelectedNode.Tag = "" Then
            ' Only a node's first rename records its previous text. Later renames leave Tag as it
            ' is.
            trv_fav.SelectedNode.Tag = oldLabel
        End If
        trv_fav.SelectedNode.Text = newLabel
        ' Cancelling stops the TreeView from replacing the text with e.Label, which keeps the
        ' suffixed name set above.
        e.CancelEdit = True

    End Sub

    Private Sub trv_fav_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trv_fav.NodeMouseDoubleClick
        ' A double-click on the root always expands it. Other nodes keep the default behaviour.
        If e.Node.Equals(trv_fav.Nodes(0)) Then
            e.Node.Expand()
        End If
    End Sub
End Class
