Imports TenTec.Windows.iGridLib

''' <summary>
''' Web connections against the SqlWeb server stand-in, which .ci/run serves on 127.0.0.1:80
''' (stubs/sqlweb).
''' </summary>
Public Class WebTests

    ''' <summary>
    ''' Connects through the Web Connect dialog to a SQLite file with table T of 15 rows and view V.
    ''' port, when given, replaces the server's port.
    ''' </summary>
    Private Shared Sub WebConnect(ByVal ui As UiDriver, ByVal main As MainFrm, Optional ByVal port As String = Nothing)
        ' Each call gets its own database path, so no test sees rows written by another.
        Dim file As String = TestDb.NewPath(".db")
        Dim conn As SqliteDbConn = TestDb.Create(file, "CREATE TABLE T (Id INTEGER PRIMARY KEY, Name TEXT)", "CREATE VIEW V AS SELECT Name FROM T")
        ' Fifteen inserts give names n1 to n15 in Id order. That is more than the 10 rows the
        ' unlicensed test expects, so the cut-off can be seen.
        For i As Integer = 1 To 15
            conn.Execute(String.Format("INSERT INTO T (Name) VALUES ('n{0}')", i), True)
        Next
        conn.Close()
        ShowMain(ui, main)
        ' The handler is registered before the menu click that opens the dialog, so it runs when
        ' the dialog appears. It fills the host, server path, PHP option, database file and
        ' connection string, then presses Connect. If the dialog is still visible afterwards, as
        ' when the connection fails, it is closed so the test can carry on.
        ui.OnShown(Of WebConnectFrm)(Sub(dlg)
                                        UiDriver.SetText(dlg, "m_HostnameTB", "127.0.0.1")
                                        UiDriver.SetText(dlg, "m_ServerPathTB", "sqlweb")
                                        UiDriver.Check(dlg, "m_PhpRB")
                                        UiDriver.SetText(dlg, "m_DatabaseTB", file)
                                        UiDriver.SetText(dlg, "m_ConnStrTB", "sqlite")
                                        ' When port is Nothing, the dialog's port box keeps
                                        ' whatever it already holds.
                                        If port IsNot Nothing Then UiDriver.SetText(dlg, "m_PortTB", port)
                                        UiDriver.Click(dlg, "m_ConnBtn")
                                        If dlg.Visible Then dlg.Close()
                                    End Sub)
        UiDriver.ClickMenu(main, "mnuWebConnect")
    End Sub

    Private Shared Function Grid(ByVal frm As SqlFrm) As iGrid
        Return UiDriver.Ctl(Of iGrid)(frm, "grid")
    End Function

    Private Shared Sub RunText(ByVal frm As SqlFrm, ByVal sql As String)
        UiDriver.Ctl(Of Fireball.Windows.Forms.CodeEditorControl)(frm, "CodeEditor").Document.Text = sql
        ' Ctrl+E runs the text just placed in the code editor, and the results land in the form's
        ' grid.
        UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
    End Sub

    <Fact>
    Public Sub ConnectListsTheTablesInTheTree()
        Using ui As New UiDriver(), main As New MainFrm()
            WebConnect(ui, main)
            ' The first child of the connections node is the new web connection. Its first child
            ' holds tables and its second holds views, as the assertions below read them.
            Dim node As TreeNode = main.DbView.GetConnectionsNode().Nodes(0)
            Assert.IsType(Of WebDbConn)(ConnOf(node))
            Assert.Equal("T", node.Nodes(0).Nodes(0).Text)
            Assert.Equal("V", node.Nodes(1).Nodes(0).Text)
            Dim cols As New ColumnAttributes(Nothing, Nothing)
            ' The table node's NodeInfo carries a DataTable of column rows. Row 0 describes Id,
            ' declared INTEGER PRIMARY KEY, so parsing it with the SqlWeb type must set
            ' PrimaryKey.
            ColumnAttributes.SetFromDataRow(cols, DirectCast(DirectCast(node.Nodes(0).Nodes(0).Tag, NodeInfo).Tag, DataTable).Rows(0), Nothing, DbConnectionType.SqlWeb)
            Assert.True(cols.PrimaryKey)
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedTableShows10RowsAndNoMoreRows()
        Using ui As New UiDriver(), main As New MainFrm()
            WebConnect(ui, main)
            Dim frm As SqlFrm = LastSqlFrm()
            RunText(frm, "table T")
            ' Of the 15 stored rows only 10 come back, ending at n10. The More Rows button stays
            ' disabled.
            Assert.Equal(10, Grid(frm).Rows.Count)
            Assert.Equal("n10", Grid(frm).Rows(9).Cells("Name").Value)
            Assert.False(UiDriver.Find(Of ToolStrip)(frm).Items("btnMoreRows").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AnInsertReportsItsRows()
        Using ui As New UiDriver(), main As New MainFrm()
            WebConnect(ui, main)
            Dim frm As SqlFrm = LastSqlFrm()
            RunText(frm, "INSERT INTO T (Name) VALUES ('new')")
            ' After an INSERT the grid shows the affected-row count in its first cell, here 1.
            Assert.Equal(1, Grid(frm).Rows(0).Cells(0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub AWrongTableNameShowsTheServersError()
        Using ui As New UiDriver(), main As New MainFrm()
            WebConnect(ui, main)
            RunText(LastSqlFrm(), "SELECT * FROM Nope")
            ' The SQLite error text reaches the user's messages unchanged.
            Assert.Contains(ui.Messages, Function(m) m.Contains("no such table: Nope"))
        End Using
    End Sub

    ''' <summary>
    ''' The password boxes are masked. An edited user name counts as unsaved on Close, and Yes
    ''' without a name gets the dialog's message.
    ''' </summary>
    <Fact>
    Public Sub TheWebDialogMasksPasswordsAndAsksToSaveEdits()
        Using ui As New UiDriver(), dlg As New WebConnectFrm()
            dlg.Show()
            ' Only the host password box's mask character is checked here.
            Assert.Equal("*"c, UiDriver.Ctl(Of TextBox)(dlg, "m_HostPasswordTB").PasswordChar)
            UiDriver.SetText(dlg, "m_UsernameTB", "sa")
            ' Closing after editing the user name raises the save prompt. Answering it with the
            ' connection name still empty produces the no-name message, so both appear in
            ' Messages.
            UiDriver.Click(dlg, "m_CloseBtn")
            Assert.Contains(DataMate.Properties.Resources.STR_SaveMsg, ui.Messages)
            Assert.Contains(DataMate.My.Resources.STR_NoConnName, ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub NoServerShowsTheClientsError()
        Using ui As New UiDriver(), main As New MainFrm()
            ' Port 1 has no listener, so the connect fails and no connection node is added.
            WebConnect(ui, main, "1")
            Assert.Equal(0, main.DbView.GetConnectionsNode().Nodes.Count)
            Assert.Contains(ui.Messages, Function(m) m.Contains("Connection refused"))
        End Using
    End Sub

End Class
