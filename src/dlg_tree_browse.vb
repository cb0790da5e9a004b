' Runs a modal-style tree picker: the constructor loads the caller's root node and image list,
' Load selects a starting node and disables the parent form, and FormClosed re-enables it. The
' parent is held as a late-bound Object, so whatever is passed must expose Location, Width,
' Height, Enabled, Focus and a childDlg member. When the text box is shown, each selection copies
' the node's Tag into it.
Option Compare Text

Public Class dlg_tree_browse

#Region "Constructor"
    Private parentControl As Object
    Private showtext As Boolean
    Private explodedNodeDN As String
    Public Sub New(ByVal parentControlVar As System.Windows.Forms.Form, _
                   ByVal imageList As ImageList, _
                   ByVal rootNode As TreeNode, _
                   ByVal header As String, _
                   ByVal showTxtVar As Boolean, _
                   ByVal explodedNodeDNVar As String)
        InitializeComponent()

        ' Set the icon image list, index, and root node.
        parentControl = parentControlVar
        showtext = showTxtVar
        explodedNodeDN = explodedNodeDNVar
        Me.Text = header
        trv.ImageList = imageList
        trv.SelectedImageIndex = 8
        trv.Nodes.Add(rootNode)
        ' With the text row collapsed and txt hidden, trv_AfterSelect also stops copying tags,
        ' because it checks txt.Visible.
        If Not showtext Then
            pnl_main.RowStyles.Item(1).Height = 0
            txt.Visible = False
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub dlg_tree_browse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim exploded As Boolean = False
        Dim valNode As New TreeNode()
        Dim valNode_colln As TreeNode = Nothing
        ' Under VB string comparison a Nothing DN equals "", so both skip the lookup and fall back
        ' to the root.
        If Not explodedNodeDN = "" Then
            exploded = get_node(explodedNodeDN, trv.Nodes(0), valNode_colln)
        End If
        ' Only when get_node returns True is valNode_colln trusted; otherwise it may still be
        ' Nothing, and the root is selected instead.
        If Not exploded = False Then
            trv.CollapseAll()
            valNode_colln.EnsureVisible()
            valNode_colln.Expand()
            trv.SelectedNode = valNode_colln
        Else
            trv.CollapseAll()
            trv.Nodes(0).Expand()
            trv.SelectedNode = trv.Nodes(0)
        End If
        ' Centres the dialog on the parent: a parent at X=100 and 800 wide with a 400-wide dialog
        ' gives 100 + 400 - 200 = 300.
        Me.Location = New Point(parentControl.Location.X + (parentControl.Width / 2) - (Me.Width / 2), _
                                parentControl.Location.Y + (parentControl.Height / 2) - (Me.Height / 2))
        ' Paired with FormClosed, which re-enables the parent and clears childDlg, so closing by
        ' any route restores the parent.
        parentControl.Enabled = False
        parentControl.childDlg = Me
        ' Raising and then clearing TopMost brings the dialog to the front without leaving it
        ' always on top.
        Me.TopMost = True
        Me.TopMost = False
    End Sub
    Private Sub dlg_tree_browse_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        SendMessage(txt.Handle, 209, 0, 0)
        ' Set the callback.
        SendMessage(txt.Handle, 208, 0, wordBreak_CallBack)
        trv.Focus()
    End Sub
    Private Sub dlg_tree_browse_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        parentControl.Enabled = True
        parentControl.childDlg = Nothing
        parentControl.Focus()
    End Sub
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeping the delegate in a field keeps it referenced for the form's lifetime while native
    ''' code may still call it through the handle.
    ''' </summary>
    Dim wordBreak_CallBack As delegate_wordbreak_callback = AddressOf editDN_wordbreaker
    Private Sub trv_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        If Not IsNothing(trv.SelectedNode) AndAlso txt.Visible Then
            txt.Text = trv.SelectedNode.Tag
        End If
    End Sub
#End Region

End Class
