' Saves a TreeView's nodes to an XML file and rebuilds them from one, and derives the cache file
' path used for that. TreeViewData wraps the top-level nodes, and each TreeNodeData copies one
' node's display state, Tag and children recursively, so XmlSerializer can write the whole tree as
' one object graph. Loading reverses this through PopulateTree and ToTreeNode. cache_file_name
' strips path-unfriendly characters from server and DN values, then builds a per-server folder and
' file name.
Option Compare Text

Imports System.Xml.Serialization
Imports System.IO
Imports System.Xml

<Serializable()> _
Public Structure TreeViewData
    Public Count As Integer
    Public Nodes As TreeNodeData()

    Public Sub New(ByVal treeView As TreeView)
        Count = treeView.Nodes.Count
        ' With zero nodes this allocates an empty array (upper bound -1), and the loop does not
        ' run.
        Nodes = New TreeNodeData(Count - 1) {}
        For ind As Integer = 0 To Count - 1
            Nodes(ind) = New TreeNodeData(treeView.Nodes(ind))
        Next
    End Sub

    Public Sub PopulateTree(ByVal treeView As TreeView)
        ' A deserialized file with no node elements can leave Nodes as Nothing, so that case is
        ' skipped. Nodes are appended and the tree is not cleared first.
        If Not Nodes Is Nothing Then
            If Nodes.Length = 0 Then Exit Sub
            For ind As Integer = 0 To Nodes.Length - 1
                treeView.Nodes.Add(Nodes(ind).ToTreeNode)
            Next
        End If
    End Sub
End Structure

<Serializable()> _
Public Structure TreeNodeData
    Public Text As String
    Public ImageIndex As Integer
    Public SelectedImageIndex As Integer
    Public Checked As Boolean
    Public Expanded As Boolean
    Public Tag As Object
    Public ToolTipText As String
    Public Nodes As TreeNodeData()

    ''' <summary>
    ''' The node and its children recursively, the reverse of ToTreeNode.
    ''' </summary>
    Public Sub New(ByVal node As TreeNode)
        Text = node.Text
        ImageIndex = node.ImageIndex
        SelectedImageIndex = node.SelectedImageIndex
        Checked = node.Checked
        Expanded = node.IsExpanded
        Tag = node.Tag
        ToolTipText = node.ToolTipText
        ' Leaves get an empty array rather than Nothing, so every level serializes the same way.
        Nodes = New TreeNodeData(node.Nodes.Count - 1) {}
        For ind As Integer = 0 To node.Nodes.Count - 1
            Nodes(ind) = New TreeNodeData(node.Nodes(ind))
        Next
    End Sub

    'Renvoi un objet de type TreeNode
    Public Function ToTreeNode() As TreeNode
        ' Builds children depth-first, so a loaded tree has the same shape and order as the saved
        ' one.
        Dim node As New TreeNode(Text, ImageIndex, SelectedImageIndex)
        node.Checked = Checked
        node.Tag = Tag
        node.ToolTipText = ToolTipText
        If Expanded Then node.Expand()
        If Not Nodes Is Nothing Then
            If Nodes.Length = 0 Then Return node
            For ind As Integer = 0 To Nodes.Length - 1
                node.Nodes.Add(Nodes(ind).ToTreeNode)
            Next
        End If
        Return node
    End Function
End Structure
Module mod_tree_serialize
    Public Sub save_treeview_data(ByVal treeView As TreeView, ByVal path As String)
        ' A Nothing or empty path returns silently without writing anything.
        If IsNothing(path) Then Exit Sub
        If path.Length = 0 Then Exit Sub

        Dim serial As New XmlSerializer(GetType(TreeViewData))
        ' FileMode.Create overwrites any existing cache file for this path.
        Dim fileStream As New FileStream(path, FileMode.Create)
        Try
            Dim textWriter As New XmlTextWriter(fileStream, Nothing)

            serial.Serialize(textWriter, (New TreeViewData(treeView)))
            textWriter.Close()
        Catch
            ' On a serialization failure the half-written file is closed and deleted before
            ' rethrowing, so no truncated XML is left to load later.
            fileStream.Close()
            File.Delete(path)
            Throw
        End Try

        fileStream.Close()
        fileStream = Nothing
    End Sub

    Public Sub load_treeview_data(ByVal treeView As TreeView, ByVal path As String)
        Dim serial As New XmlSerializer(GetType(TreeViewData))
        ' FileMode.Open throws if the file is missing. Callers must expect that, because there is
        ' no existence check here.
        Dim fileStream As New FileStream(path, FileMode.Open)
        Try
            Dim textReader As New XmlTextReader(fileStream)
            ' With no resolver, external references in the file are not fetched while it is
            ' parsed.
            textReader.XmlResolver = Nothing
            Dim treeViewData As TreeViewData = CType(serial.Deserialize(textReader), TreeViewData)
            treeViewData.PopulateTree(treeView)
            textReader.Close()
        Finally
            ' Finally closes the stream even when deserialization throws, and the exception still
            ' reaches the caller.
            fileStream.Close()
        End Try
        fileStream = Nothing
    End Sub
    Public Function cache_file_name(ByVal serverName As String, _
                                    ByVal serverPort As String, _
                                    ByVal userDn As String, _
                                    ByVal baseDN As String)
        Dim path
        'folder name
        Dim foldName As String = serverName
        ' Each replace maps one disallowed character to "-", so a server name such as "srv*a"
        ' gives the folder "LEXCache-srv-a".
        foldName = Replace(foldName, "/,", "-")
        foldName = Replace(foldName, "\", "-")
        foldName = Replace(foldName, "|", "-")
        foldName = Replace(foldName, "<", "-")
        foldName = Replace(foldName, ">", "-")
        foldName = Replace(foldName, ":", "-")
        foldName = Replace(foldName, "*", "-")
        foldName = Replace(foldName, "?", "-")
        foldName = Replace(foldName, """", "-")
        foldName = lexv.G_cachePath & "LEXCache-" & foldName
        ' The folder is created on first use, so the save that follows can open a file inside it.
        If Not My.Computer.FileSystem.DirectoryExists(foldName) Then
            My.Computer.FileSystem.CreateDirectory(foldName)
        End If
        'file name
        path = serverPort & "_" & baseDN & "_" & get_rdn_pure(userDn)
        path = Replace(path, "/,", "-")
        path = Replace(path, "/", "-")
        path = Replace(path, "\", "-")
        path = Replace(path, "|", "-")
        path = Replace(path, "<", "-")
        path = Replace(path, ">", "-")
        path = Replace(path, ":", "-")
        path = Replace(path, "*", "-")
        path = Replace(path, "?", "-")
        path = Replace(path, """", "-")
        Return foldName & "\" & path & ".xml"
    End Function
End Module
