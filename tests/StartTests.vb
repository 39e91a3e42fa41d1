Public Class StartTests

    <Fact>
    Public Sub MainWindowIsTheAppWindowWithTheConnectionsRoot()
        Using frm As New MainFrm()
            Assert.Same(frm, MainFrm.TheAppWnd)
            Dim root As TreeNode = frm.DbView.GetConnectionsNode()
            Assert.Equal(NodeType.Connections, DirectCast(root.Tag, NodeInfo).NodeType)
        End Using
    End Sub

End Class
