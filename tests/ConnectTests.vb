''' <summary>
''' Drives the connect dialog through UiDriver for SQLite with UTF-8 and UTF-16, SQL Server Compact
''' and ODBC, and checks the tree node that ConnectThroughDialog hands back, the DbConn behind it,
''' or the messages UiDriver records. Each test fills the dialog in a lambda, opens UiDriver before
''' MainFrm in one Using block, and closes the connection it took from the node before both are
''' disposed.
''' </summary>
Public Class ConnectTests

    <Fact>
    Public Sub SqliteUtf8ShowsTablesAndViewsInTheTree()
        Dim file As String = TestDb.NewPath(".db")
        ' Create hands back an open connection that is closed at once, so the dialog finds a
        ' finished file holding one table and one view.
        TestDb.Create(file, "CREATE TABLE Cars (Id INTEGER PRIMARY KEY, Name TEXT)", "CREATE VIEW CarNames AS SELECT Name FROM Cars").Close()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectThroughDialog(ui, main, Sub(dlg)
                                                                      UiDriver.Check(dlg, "rdbctlSqlite")
                                                                      UiDriver.Check(dlg, "rdbctlUtf8")
                                                                      UiDriver.SetText(dlg, "txtDatabase", file)
                                                                  End Sub)
            ' The connection node's first child groups the tables and its second the views, which
            ' is why the view name is read under Nodes(1).
            Dim tables As TreeNode = node.Nodes(0)
            Assert.Equal(NodeType.Tables, DirectCast(tables.Tag, NodeInfo).NodeType)
            Assert.Equal("Cars", tables.Nodes(0).Text)
            ' A table node's NodeInfo carries a schema DataTable with one row per column, so row 1
            ' is the second column, Name, after Id.
            Dim schema As DataTable = DirectCast(DirectCast(tables.Nodes(0).Tag, NodeInfo).Tag, DataTable)
            Assert.Equal("Name", schema.Rows(1)("ColumnName"))
            Assert.Equal("CarNames", node.Nodes(1).Nodes(0).Text)
            ConnOf(node).Close()
        End Using
    End Sub

    <Fact>
    Public Sub SqliteUtf16CreatesAUtf16File()
        ' No file is created here, so the encoding picked in the dialog decides how the new
        ' database is laid out.
        Dim file As String = TestDb.NewPath(".db")
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectThroughDialog(ui, main, Sub(dlg)
                                                                      UiDriver.Check(dlg, "rdbctlSqlite")
                                                                      UiDriver.Check(dlg, "rdbctlUtf16")
                                                                      UiDriver.SetText(dlg, "txtDatabase", file)
                                                                  End Sub)
            Assert.Equal("UTF-16le", ConnOf(node).Execute("PRAGMA encoding", False).Rows(0)(0))
            ConnOf(node).Close()
        End Using
    End Sub

    <Fact>
    Public Sub SqlServerCompactCreatesTheFileAndListsItsTables()
        Dim file As String = TestDb.NewPath(".sdf")
        ' The same input is kept in one lambda because it is used twice: first to create the .sdf
        ' file, then to reopen it.
        Dim fill As Action(Of ConnectFrm) = Sub(dlg)
                                                UiDriver.Check(dlg, "rdbctlSqlCE")
                                                UiDriver.SetText(dlg, "txtDatabase", file)
                                            End Sub
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectThroughDialog(ui, main, fill)
            Assert.True(IO.File.Exists(file))
            ' The table is added through the first connection, which is closed before
            ' reconnecting, so the second tree must be built from what the file now holds.
            ConnOf(node).Execute("CREATE TABLE Parts (Id INTEGER PRIMARY KEY, Title TEXT)", True)
            ConnOf(node).Close()
            node = ConnectThroughDialog(ui, main, fill)
            Assert.Equal("Parts", node.Nodes(0).Nodes(0).Text)
            ConnOf(node).Close()
        End Using
    End Sub

    <Fact>
    Public Sub OdbcConnectsThroughUnixOdbc()
        Dim file As String = TestDb.NewPath(".db")
        TestDb.Create(file, "CREATE TABLE Cars (Id INTEGER PRIMARY KEY, Name TEXT)", "INSERT INTO Cars VALUES (1, 'Beetle')").Close()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectThroughDialog(ui, main, Sub(dlg)
                                                                      UiDriver.Check(dlg, "rdbctlODBC")
                                                                      ' The braces name the ODBC driver that the driver
                                                                      ' manager must know, and Database points it at the
                                                                      ' SQLite file made above.
                                                                      UiDriver.SetText(dlg, "txtConnectionString", "Driver={SQLite3};Database=" & file)
                                                                  End Sub)
            ' An ODBC connection shows its whole connection string as the node text.
            Assert.Equal("Driver={SQLite3};Database=" & file, node.Text)
            Dim conn As DbConn = ConnOf(node)
            Assert.IsType(Of OdbcDbConn)(conn)
            Assert.Equal("Beetle", conn.Execute("SELECT Name FROM Cars", False).Rows(0)(0))
            conn.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyConnectionStringGetsTheDialogsMessage()
        Using ui As New UiDriver()
            Dim dlg As New ConnectFrm()
            dlg.Show()
            UiDriver.Check(dlg, "rdbctlSqlite")
            ' With SQLite checked, a cleared connection string is still refused by OK.
            UiDriver.SetText(dlg, "txtConnectionString", "")
            UiDriver.Click(dlg, "btnOK")
            Assert.Contains(DataMate.My.Resources.STR_NoConnStr, ui.Messages)
            ' The dialog stays open: OK does not set DialogResult.OK when it shows a message.
            Assert.NotEqual(DialogResult.OK, dlg.DialogResult)
            dlg.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A pasted timeout that is no number, and Yes to saving an unnamed entry on Cancel, get
    ''' messages.
    ''' </summary>
    <Fact>
    Public Sub ABadTimeoutOrAnUnnamedSaveGetsAMessage()
        Using ui As New UiDriver(), dlg As New ConnectFrm()
            dlg.Show()
            UiDriver.Check(dlg, "rdbctlSqlServer")
            ' The message comes while the text is set, before any button is pressed.
            UiDriver.SetText(dlg, "txtTimeout", "1x")
            Assert.Contains(ui.Messages, Function(m) m.Contains("format"))
            ' A valid number is put back so the only message Cancel can add concerns the entry
            ' name.
            UiDriver.SetText(dlg, "txtTimeout", "5")
            UiDriver.Click(dlg, "btnCancel")
            Assert.Contains(DataMate.My.Resources.STR_NoConnName, ui.Messages)
        End Using
    End Sub

End Class
