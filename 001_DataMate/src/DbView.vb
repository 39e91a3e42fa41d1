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

    ''' <summary>
    ''' The node of an open connection, or Nothing when it is not in the tree.
    ''' </summary>
    Friend Function GetConnectionNode(ByVal conn As DbConn) As TreeNode
        For Each node As TreeNode In GetConnectionsNode().Nodes
            If DirectCast(node.Tag, NodeInfo).Tag Is conn Then
                Return node
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the node of a newly opened connection, then its tables, each with its column schema,
    ''' and its views. The connection node stays when reading the catalog fails.
    ''' </summary>
    Friend Function AddConnection(ByVal conn As DbConn) As TreeNode
        Dim sText As String = If(String.IsNullOrEmpty(conn.ConnectionName), conn.ToString(), conn.ConnectionName)
        ' A connection string typed into the Connect dialog may name no database.
        If String.IsNullOrEmpty(sText) Then sText = If(conn.DbConnection Is Nothing, conn.ConnectionString, conn.DbConnection.ConnectionString)
        Dim connNode As TreeNode = GetConnectionsNode().Nodes.Add(sText)
        connNode.Tag = New NodeInfo With {.NodeType = NodeType.Connection, .Tag = conn}
        GetConnectionsNode().Expand()

        Dim tablesNode As TreeNode = AddGroup(connNode, My.Resources.NodeTables, NodeType.Tables)
        Dim viewsNode As TreeNode = AddGroup(connNode, My.Resources.NodeViews, NodeType.Views)
        For Each sTable As String In GetNames(conn.GetTables())
            tablesNode.Nodes.Add(sTable).Tag = New NodeInfo With {.NodeType = NodeType.Table, .Tag = conn.GetColumnSchema(sTable)}
        Next
        For Each sView As String In GetNames(conn.GetViews())
            viewsNode.Nodes.Add(sView).Tag = New NodeInfo With {.NodeType = NodeType.View}
        Next
        connNode.Expand()
        Return connNode
    End Function

    Private Shared Function AddGroup(ByVal connNode As TreeNode, ByVal sText As String, ByVal eType As NodeType) As TreeNode
        Dim node As TreeNode = connNode.Nodes.Add(sText)
        node.Tag = New NodeInfo With {.NodeType = eType}
        Return node
    End Function

    ''' <summary>
    ''' The names in a catalog table: its table_name column, else its first column.
    ''' </summary>
    Private Shared Function GetNames(ByVal dt As DataTable) As List(Of String)
        Dim names As New List(Of String)
        Dim col As DataColumn = If(dt.Columns.Contains(My.Resources.table_name), dt.Columns(My.Resources.table_name), dt.Columns(0))
        For Each row As DataRow In dt.Rows
            names.Add(row(col).ToString())
        Next
        Return names
    End Function
End Class
