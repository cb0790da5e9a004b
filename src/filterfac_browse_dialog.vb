Option Compare Text

''' <summary>
''' Lets the user pick the operator (AND, OR, NOT) of the filter constructor's tree that a part of
''' the filter is moved below. After OK, destinationNode holds "0" for the root or the Name of the
''' chosen node.
''' </summary>
Public Class filterfac_browse_dialog

    Private parentLex As lex
    Private parentDlg As dlg_filterfac_construct
    Public destinationNode As String = ""

    Public Sub New(ByVal parentLexVar As lex, ByVal parentDlgVar As dlg_filterfac_construct, ByVal nodeName As String)
        InitializeComponent()

        parentLex = parentLexVar
        parentDlg = parentDlgVar
        Me.Icon = parentDlg.Icon

        ' Only operators can take the part, and a NOT only while it is empty. The moved node and
        ' everything below it are left out, so a node cannot become its own child.
        Dim rootNode As TreeNode = copy_operator_nodes(parentDlg.trv.Nodes(0), nodeName)
        If Not IsNothing(rootNode) Then
            rootNode.Name = "0"
            trv.Nodes.Add(rootNode)
            trv.ExpandAll()
            trv.SelectedNode = rootNode
        End If
        btn_ok.Enabled = Not IsNothing(trv.SelectedNode)
    End Sub

    Private Function copy_operator_nodes(ByVal source As TreeNode, ByVal nodeName As String) As TreeNode
        Dim copy As TreeNode
        Dim child As TreeNode

        If source.Name = nodeName Then Return Nothing
        If source.Text <> "AND" AndAlso source.Text <> "OR" AndAlso source.Text <> "NOT" Then Return Nothing
        If source.Text = "NOT" AndAlso source.Nodes.Count > 0 Then Return Nothing

        copy = New TreeNode(source.Text)
        copy.Name = source.Name
        For Each sourceChild As TreeNode In source.Nodes
            child = copy_operator_nodes(sourceChild, nodeName)
            If Not IsNothing(child) Then copy.Nodes.Add(child)
        Next
        Return copy
    End Function

    Private Sub filterfac_browse_dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(parentDlg.Location.X + parentDlg.Width / 2 - Me.Width / 2, _
                                parentDlg.Location.Y + parentDlg.Height / 2 - Me.Height / 2)
    End Sub

    Private Sub trv_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv.AfterSelect
        btn_ok.Enabled = Not IsNothing(trv.SelectedNode)
    End Sub

    Private Sub trv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trv.DoubleClick
        If btn_ok.Enabled Then btn_ok_Click(Nothing, Nothing)
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        destinationNode = trv.SelectedNode.Name
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
