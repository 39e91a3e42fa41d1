''' <summary>
''' Lets the user pick one of the open connections, DbConns; SelectedConn holds it after OK.
''' </summary>
Public Class SelectConnectionDlg

    Friend DbConns As List(Of DbConn)
    Friend SelectedConn As DbConn

    ''' <summary>
    ''' The destination of a copy. With more than one connection the user picks it, and Cancel gives
    ''' Nothing. With exactly one, that connection is used.
    ''' </summary>
    Friend Shared Function PickDestination(ByVal owner As IWin32Window) As DbConn
        Dim connsNode As TreeNode = MainFrm.TheAppWnd.DbView.GetConnectionsNode()
        Dim connDst As DbConn = Nothing
        Dim nCount As Integer = connsNode.Nodes.Count
        If nCount > 1 Then

            Dim connList As New List(Of DbConn)(nCount)
            Dim conNode As TreeNode
            For Each conNode In connsNode.Nodes
                connList.Add(TryCast(TryCast(conNode.Tag, NodeInfo).Tag, DbConn))
            Next conNode

            Dim dlg As New SelectConnectionDlg
            dlg.DbConns = connList
            If dlg.ShowDialog(owner) = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            End If

            connDst = dlg.SelectedConn
        Else
            connDst = TryCast(TryCast(connsNode.Nodes(0).Tag, NodeInfo).Tag, DbConn)
        End If
        Return connDst
    End Function

    Private Sub SelectConnectionDlg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lstConns.Items.AddRange(DbConns.ToArray())
        lstConns.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        SelectedConn = DirectCast(lstConns.SelectedItem, DbConn)
    End Sub

    Private Sub lstConns_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstConns.DoubleClick
        btnOK.PerformClick()
    End Sub

End Class
