''' <summary>
''' Folder tree: the root node shows the path itself, the nodes below it the subfolders by name, so
''' that a node's FullPath is the folder's real path. Subfolders are loaded one level ahead of the
''' expanded nodes.
''' </summary>
Public Class ExpTree
    Inherits TreeView

    Private p_nodeContextMenuStrip As ContextMenuStrip

    ''' <summary>
    ''' Given to each node that ShowTree makes.
    ''' </summary>
    Public Property NodeContextMenuStrip As ContextMenuStrip
        Get
            Return p_nodeContextMenuStrip
        End Get
        Set(value As ContextMenuStrip)
            p_nodeContextMenuStrip = value
        End Set
    End Property

    Public Sub ShowTree(ByVal path As String, ByVal expandRoot As Boolean)
        Me.PathSeparator = IO.Path.DirectorySeparatorChar
        Me.Nodes.Clear()
        Dim rootNode As TreeNode = newFolderNode(path, path)
        Me.Nodes.Add(rootNode)
        addSubfolders(rootNode)
        loadNextLevel(rootNode)
        If expandRoot Then rootNode.Expand()
    End Sub

    Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
        loadNextLevel(e.Node)
        MyBase.OnBeforeExpand(e)
    End Sub

    ''' <summary>
    ''' Loads the subfolders of the node's children, so that each child shows whether it can be
    ''' expanded.
    ''' </summary>
    Private Sub loadNextLevel(ByVal node As TreeNode)
        For Each child As TreeNode In node.Nodes
            If child.Nodes.Count = 0 Then addSubfolders(child)
        Next
    End Sub

    Private Function newFolderNode(ByVal text As String, ByVal folder As String) As TreeNode
        Return New TreeNode(text) With {.Tag = folder, .ContextMenuStrip = p_nodeContextMenuStrip}
    End Function

    Private Sub addSubfolders(ByVal node As TreeNode)
        Try
            For Each folder As String In IO.Directory.GetDirectories(node.Tag)
                node.Nodes.Add(newFolderNode(IO.Path.GetFileName(folder), folder))
            Next
        Catch ex As Exception
            ' An unreadable folder shows no subfolders.
        End Try
    End Sub
End Class
