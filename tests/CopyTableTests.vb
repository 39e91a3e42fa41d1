Imports System.ComponentModel
Imports DataMate.CopyTableWizard

''' <summary>
''' Copies a query result or a whole table from one SQLite file into another through
''' CopyTableWizard. ConnectBoth makes and connects both files and queues UiDriver handlers for the
''' dialogs the copy opens later; each test then starts the wizard from the SQL window or the tree
''' and reads the target through the DbConn it returned.
''' </summary>
Public Class CopyTableTests

    ''' <summary>
    ''' The source file holds table T (Id, Name) with 25 rows, the target file table Existing
    ''' (Label, Num). Both are connected; the SQL window of the source is returned.
    ''' </summary>
    Private Shared Function ConnectBoth(ByVal ui As UiDriver, ByVal main As MainFrm, ByRef target As DbConn) As SqlFrm
        Dim srcFile As String = TestDb.NewPath(".db")
        Dim src As SqliteDbConn = TestDb.Create(srcFile, "CREATE TABLE T (Id INTEGER PRIMARY KEY, Name TEXT)")
        ' Id is the INTEGER PRIMARY KEY, so it is filled as 1 to 25 and row i holds the name
        ' car{i}.
        For i As Integer = 1 To 25
            src.Execute(String.Format("INSERT INTO T (Name) VALUES ('car{0}')", i), True)
        Next
        src.Close()
        Dim dst As String = TestDb.NewPath(".db")
        TestDb.Create(dst, "CREATE TABLE Existing (Label TEXT, Num INTEGER)").Close()
        ' The source is connected first so it is the first connection in the tree, and the target
        ' second, which is index 1 in lstConns below.
        ConnectSqlite(ui, main, srcFile)
        ' Taken before the second connect, so the window belongs to the source.
        Dim frm As SqlFrm = LastSqlFrm()
        target = ConnOf(ConnectSqlite(ui, main, dst))
        ' Handlers are queued ahead and run only when the copy opens these dialogs: the first
        ' picks the target connection, the second accepts the new table.
        ui.OnShown(Of SelectConnectionDlg)(Sub(dlg)
                                              UiDriver.Ctl(Of ListBox)(dlg, "lstConns").SelectedIndex = 1
                                              UiDriver.Click(dlg, "btnOK")
                                          End Sub)
        ui.OnShown(Of CreateTableFrm)(Sub(dlg) UiDriver.Click(dlg, "btnOK"))
        Return frm
    End Function

    ''' <summary>
    ''' Runs the query in the source window and copies its result through the wizard, which
    ''' driveStep2 fills in on step 2.
    ''' </summary>
    Private Shared Sub CopyResult(ByVal ui As UiDriver, ByVal frm As SqlFrm, ByVal sql As String, ByVal driveStep2 As Action(Of CopyTableStep2))
        ' The editor text is replaced and Ctrl+E runs it, so the result grid holds this query's
        ' rows before the toolbar button is pressed.
        UiDriver.Ctl(Of Fireball.Windows.Forms.CodeEditorControl)(frm, "CodeEditor").Document.Text = sql
        UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
        ' All columns are moved over, step 2 is left to the caller, and two more Next clicks
        ' finish the wizard.
        ui.OnShown(Of CopyTableWizard.CopyTableWizard)(Sub(w)
                                                           UiDriver.Click(w, "ButtonAllLeftToRight")
                                                           UiDriver.Click(w, "next")
                                                           driveStep2(UiDriver.Find(Of CopyTableStep2)(w))
                                                           UiDriver.Click(w, "next")
                                                           UiDriver.Click(w, "next")
                                                       End Sub)
        ' The wizard handler must already be registered when this button opens it.
        UiDriver.Find(Of ToolStrip)(frm).Items("toolStripButton3").PerformClick()
    End Sub

    ''' <summary>
    ''' Reads the wizard's column list as it stands, in the order it shows.
    ''' </summary>
    Private Shared Function ImportCols(ByVal step2 As CopyTableStep2) As List(Of CopyTableColumnAttributes)
        Return UiDriver.Ctl(Of ListBox)(step2, "listImportCols").Items.Cast(Of CopyTableColumnAttributes)().ToList()
    End Function

    <Fact>
    Public Sub AResultIntoANewTableOfAnotherFileCopies20Rows()
        Dim target As DbConn = Nothing
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ConnectBoth(ui, main, target)
            ' Exist, the start of the name Existing, is still a new table.
            CopyResult(ui, frm, "SELECT Id, Name FROM T", Sub(step2)
                                                                UiDriver.Ctl(Of ComboBox)(step2, "cmbDstTable").Text = "Exist"
                                                                ImportCols(step2)(0).DbType = "INTEGER"
                                                                ImportCols(step2)(1).DbType = "TEXT"
                                                                ' With no column selected, Move Down must leave the
                                                                ' order Id, Name unchanged, which the check of car7
                                                                ' at Id 7 below relies on.
                                                                UiDriver.Ctl(Of ListBox)(step2, "listImportCols").SelectedIndex = -1
                                                                UiDriver.Click(step2, "btnMoveDownCol")
                                                            End Sub)
            Dim dt As DataTable = target.Execute("SELECT Id, Name FROM Exist ORDER BY Id", False)
            ' T holds 25 rows but 20 arrive; ordered by Id, index 6 is Id 7, car7.
            Assert.Equal(20, dt.Rows.Count)
            Assert.Equal("car7", dt.Rows(6)("Name"))
            Assert.Contains(DataMate.My.Resources.English.Strings.COPY_TABLE_SUCCEEDED, ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AResultIntoAnExistingTableFollowsTheColumnMapping()
        Dim target As DbConn = Nothing
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ConnectBoth(ui, main, target)
            ' The columns come in as Name, Id, the reverse of Existing's Label, Num, so only the
            ' mapping can put them right.
            CopyResult(ui, frm, "SELECT Name, Id FROM T WHERE Id = 3", Sub(step2)
                                                                            ' Index 0 picks Existing, the target's only table.
                                                                            UiDriver.Ctl(Of ComboBox)(step2, "cmbDstTable").SelectedIndex = 0
                                                                            For Each col As CopyTableColumnAttributes In ImportCols(step2)
                                                                                ' The new name is set on EditableCopy through its
                                                                                ' property descriptor, the path a property grid
                                                                                ' takes; Id goes to Num, Name to Label.
                                                                                Dim copy As CopyTableColumnAttributes = col.EditableCopy
                                                                                Dim pick As ColumnAttributes = copy.AvailableCols.Single(Function(c) c.Name = If(col.Name = "Id", "Num", "Label"))
                                                                                TypeDescriptor.GetProperties(copy)("Name").SetValue(copy, pick)
                                                                            Next
                                                                        End Sub)
            Dim dt As DataTable = target.Execute("SELECT Label, Num FROM Existing", False)
            Assert.Equal("car3", dt.Rows(0)("Label"))
            ' SQLite reads an integer back as a Long, hence 3L.
            Assert.Equal(3L, dt.Rows(0)("Num"))
        End Using
    End Sub

    <Fact>
    Public Sub ANewTableKeepsTheLengthOfAnNVarCharColumn()
        Dim col As New ColumnAttributes("Title", Nothing) With {.DbType = "NVARCHAR", .Length = 40}
        ' No UI is needed: the CREATE TABLE text must keep the length 40 next to the bracketed
        ' column name.
        Assert.Contains("[Title] NVARCHAR(40)", New SqlServerCeDbConn().GetCreateTableSql("Books", New List(Of ColumnAttributes) From {col}))
    End Sub

    <Fact>
    Public Sub AWholeTableFromTheTreeIntoANewTable()
        Dim target As DbConn = Nothing
        Using ui As New UiDriver(), main As New MainFrm()
            ConnectBoth(ui, main, target)
            ' First connection, its table group, its first table: T in the source file.
            main.DbView.SelectedNode = main.DbView.GetConnectionsNode().Nodes(0).Nodes(0).Nodes(0)
            ui.OnShown(Of CopyTableWizard.CopyTableWizard)(Sub(w)
                                                               UiDriver.Click(w, "ButtonAllLeftToRight")
                                                               UiDriver.Click(w, "next")
                                                               UiDriver.Ctl(Of ComboBox)(UiDriver.Find(Of CopyTableStep2)(w), "cmbDstTable").Text = "TCopy"
                                                               UiDriver.Click(w, "next")
                                                               UiDriver.Click(w, "next")
                                                           End Sub)
            ' The context menu starts the wizard on the selected table, with the wizard handler
            ' already queued.
            main.DbView.ContextMenuStrip.Items("mnuCopyTable").PerformClick()
            Dim dt As DataTable = target.Execute("SELECT Id, Name FROM TCopy ORDER BY Id", False)
            ' Again 20 of the 25 rows arrive; the last, at index 19, is car20.
            Assert.Equal(20, dt.Rows.Count)
            Assert.Equal("car20", dt.Rows(19)("Name"))
        End Using
    End Sub

    <Fact>
    Public Sub AMissingTargetTableNameGetsTheWizardsMessage()
        Dim target As DbConn = Nothing
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ConnectBoth(ui, main, target)
            Dim stayed As Boolean
            UiDriver.Ctl(Of Fireball.Windows.Forms.CodeEditorControl)(frm, "CodeEditor").Document.Text = "SELECT Id FROM T"
            UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
            ' Step 2 is left with no target table name, so the second Next is refused and step 2
            ' is still visible when checked, before Cancel closes the wizard.
            ui.OnShown(Of CopyTableWizard.CopyTableWizard)(Sub(w)
                                                               UiDriver.Click(w, "ButtonAllLeftToRight")
                                                               UiDriver.Click(w, "next")
                                                               UiDriver.Click(w, "next")
                                                               stayed = UiDriver.Find(Of CopyTableStep2)(w).Visible
                                                               UiDriver.Click(w, "cancel")
                                                           End Sub)
            UiDriver.Find(Of ToolStrip)(frm).Items("toolStripButton3").PerformClick()
            Assert.Contains(DataMate.My.Resources.DstTableNameReq, ui.Messages)
            Assert.True(stayed)
        End Using
    End Sub

End Class
