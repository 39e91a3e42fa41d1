''' <summary>
''' Checks the main window at start-up. Creating it makes it the application window, with a
''' Connections root in its tree. Shown unlicensed, it first opens the trial dialog with the
''' evaluation text. The tree's context menu moves the selection to the node under the mouse and
''' enables the table actions only on a table node.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowIsTheAppWindowWithTheConnectionsRoot()
        Using frm As New MainFrm()
            Assert.Same(frm, MainFrm.TheAppWnd)
            Dim root As TreeNode = frm.DbView.GetConnectionsNode()
            Assert.Equal(NodeType.Connections, DirectCast(root.Tag, NodeInfo).NodeType)
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedTheMainWindowShowsTheTrialDialogFirst()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim nag As String = Nothing
            ui.OnShown(Of TrialDlg)(Sub(dlg)
                                       nag = UiDriver.Ctl(Of TextBox)(dlg, "m_nagTextBox").Text
                                       UiDriver.Click(dlg, "m_okBtn")
                                   End Sub)
            main.Show()
            ' Pumps messages so the window is shown and the trial dialog reaches its handler
            ' before nag is checked.
            Application.DoEvents()
            Assert.Equal(DataMate.Properties.Resources.EvalMsg, nag)
        End Using
    End Sub

    ''' <summary>
    ''' The tree's menu opens on the node under the mouse, even when another node is selected.
    ''' </summary>
    <Fact>
    Public Sub TheTreeMenuActsOnTheNodeUnderTheMouse()
        Dim file As String = TestDb.NewPath(".db")
        TestDb.Create(file, "CREATE TABLE Cars (Id INTEGER PRIMARY KEY)").Close()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim table As TreeNode = ConnectSqlite(ui, main, file).Nodes(0).Nodes(0)
            Dim root As TreeNode = main.DbView.GetConnectionsNode()
            Dim menu As ContextMenuStrip = main.DbView.ContextMenuStrip
            For Each node As TreeNode In New TreeNode() {table, root}
                ' The other node is selected first, so the menu itself has to move the selection.
                main.DbView.SelectedNode = If(node Is root, table, root)
                node.EnsureVisible()
                ' The real cursor is put 5 pixels inside the node, as a right click there would
                ' leave it.
                Cursor.Position = main.DbView.PointToScreen(New Drawing.Point(node.Bounds.X + 5, node.Bounds.Y + 5))
                menu.Show(main.DbView, main.DbView.PointToClient(Cursor.Position))
                Assert.Same(node, main.DbView.SelectedNode)
                Assert.Equal(node Is table, menu.Items("mnuCopyTable").Enabled)
                Assert.Equal(node Is table, menu.Items("mnuSqlWindow").Enabled)
                menu.Close()
            Next
            ' The connection is taken from the table's grandparent node and closed before the
            ' window goes away.
            ConnOf(table.Parent.Parent).Close()
        End Using
    End Sub

End Class
