''' <summary>
''' The main window's tree. Its root node stands for the open connections; each connection node
''' holds a Tables and a Views node.
''' </summary>
Friend Class DbView
    Inherits TreeView

    Friend Sub New()
        Dim root As TreeNode = Nodes.Add(My.Resources.NodeConnections)
        root.Tag = New NodeInfo With {.NodeType = NodeType.Connections}
    End Sub

    Friend Function GetConnectionsNode() As TreeNode
        Return Nodes(0)
    End Function
End Class
