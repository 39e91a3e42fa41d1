Imports Fireball.Windows.Forms
Imports TenTec.Windows.iGridLib

Public Class SqlWindowTests

    ''' <summary>
    ''' A SQLite file with table T of 150 rows (Id, Name, Pic), row 1 holding a BLOB.
    ''' </summary>
    Private Shared Function NewCarsDb() As String
        Dim file As String = TestDb.NewPath(".db")
        Dim conn As SqliteDbConn = TestDb.Create(file, "CREATE TABLE T (Id INTEGER PRIMARY KEY, Name TEXT, Pic BLOB)")
        ' Ids run 1 to 150 and names run car1 to car150. Only row 1 gets the BLOB literal; the
        ' other 149 rows get NULL.
        For i As Integer = 1 To 150
            conn.Execute(String.Format("INSERT INTO T (Name, Pic) VALUES ('car{0}', {1})", i, If(i = 1, "x'00FF10'", "NULL")), True)
        Next
        conn.Close()
        Return file
    End Function

    Private Shared Function Editor(ByVal frm As SqlFrm) As CodeEditorControl
        Return UiDriver.Ctl(Of CodeEditorControl)(frm, "CodeEditor")
    End Function

    Private Shared Function Grid(ByVal frm As SqlFrm) As iGrid
        Return UiDriver.Ctl(Of iGrid)(frm, "grid")
    End Function

    ''' <summary>
    ''' The grid's DataGridView, where a user selects cells.
    ''' </summary>
    Private Shared Function Cells(ByVal frm As SqlFrm) As DataGridView
        ' The grid's first child control is taken to be its DataGridView, and the cast throws if
        ' it is not.
        Return DirectCast(Grid(frm).Controls(0), DataGridView)
    End Function

    Private Shared Sub RunText(ByVal frm As SqlFrm, ByVal sql As String)
        Editor(frm).Document.Text = sql
        UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
    End Sub

    <Fact>
    Public Sub CtrlERunsEachStatementAndShowsTheLast()
        Using ui As New UiDriver(), main As New MainFrm()
            ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            ' The UPDATE runs before the SELECT, so the single row shown carries the new name.
            RunText(frm, "UPDATE T SET Name = 'first' WHERE Id = 1;" & vbCrLf & "SELECT Name FROM T WHERE Id = 1")
            Assert.Equal(1, Grid(frm).Rows.Count)
            Assert.Equal("first", Grid(frm).Rows(0).Cells(0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub TableKeywordAndTreeDoubleClickShowTheTableReadOnly()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            ' table T shows the table read-only. T has 150 rows, and the range check requires the
            ' grid to hold between 19 and 100 of them.
            RunText(frm, "table T")
            Assert.True(Grid(frm).ReadOnly)
            Assert.InRange(Grid(frm).Rows.Count, 19, 100)

            ' The connection node's first child holds the table nodes, and T is the only table.
            Dim tableNode As TreeNode = node.Nodes(0).Nodes(0)
            ' The protected handler is called through reflection to raise the tree's double-click
            ' event for that node, as a left double click at 0,0.
            GetType(TreeView).GetMethod("OnNodeMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.DbView, New Object() {New TreeNodeMouseClickEventArgs(tableNode, MouseButtons.Left, 2, 0, 0)})
            Dim tableFrm As SqlFrm = LastSqlFrm()
            ' The double click opens another SQL window instead of reusing the first one.
            Assert.NotSame(frm, tableFrm)
            Assert.Equal("T", Editor(tableFrm).Document.Text)
            Assert.True(Grid(tableFrm).ReadOnly)
            Assert.Equal("car1", Grid(tableFrm).Rows(0).Cells("Name").Value)
        End Using
    End Sub

    <Fact>
    Public Sub SqlFileSavesAndOpensAgain()
        Dim sqlFile As String = TestDb.NewPath(".sql")
        Using ui As New UiDriver(), main As New MainFrm()
            Dim node As TreeNode = ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            Editor(frm).Document.Text = "SELECT 42"
            ui.OnFileDialog(sqlFile)
            ' Ctrl+S shows the file dialog, which is answered with sqlFile.
            UiDriver.PressKeys(frm, Keys.Control Or Keys.S)
            Assert.Equal("SELECT 42", File.ReadAllText(sqlFile))
            Assert.False(Editor(frm).Document.Modified)

            ' The editor is emptied first, so the text after Ctrl+O can only come from the file.
            Editor(frm).Document.Text = ""
            ui.OnFileDialog(sqlFile)
            UiDriver.PressKeys(frm, Keys.Control Or Keys.O)
            Assert.Equal("SELECT 42", Editor(frm).Document.Text)

            ' A new window closed with an edit, Yes to saving, then a cancelled file dialog stays.
            main.DbView.SelectedNode = node
            main.DbView.ContextMenuStrip.Items("mnuSqlWindow").PerformClick()
            Dim unsaved As SqlFrm = LastSqlFrm()
            ' The edit goes through the editor's inner TextBox, as typing would.
            UiDriver.Find(Of TextBox)(Editor(unsaved)).Text = "SELECT 43"
            ui.OnFileDialog(Nothing)
            ' Closing asks whether to save. The driver answers Yes by default and then cancels the
            ' save dialog, so the window must stay open.
            unsaved.Close()
            Assert.False(unsaved.IsDisposed)
            ' Clears the edit flag so the window no longer counts as unsaved when the main window
            ' is disposed.
            Editor(unsaved).Document.Modified = False
        End Using
    End Sub

    ''' <summary>
    ''' A right click on a cell of the selection, then Copy: first selected cells, then selected rows.
    ''' </summary>
    <Fact>
    Public Sub RightClickCopyPutsTheSelectedCellsOrRowsOnTheClipboardTabSeparated()
        Using ui As New UiDriver(), main As New MainFrm()
            ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            RunText(frm, "SELECT Id, Name FROM T WHERE Id <= 3")
            Dim rightClickCopy As Action = Sub()
                                               ' Column 1, row 1 lies inside both selections below,
                                               ' so the right click lands on a selected cell.
                                               Dim cell As Drawing.Rectangle = Cells(frm).GetCellDisplayRectangle(1, 1, False)
                                               ' OnMouseDown is called through reflection with a
                                               ' right-button press 2 pixels inside that cell.
                                               GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Cells(frm), New Object() {New MouseEventArgs(MouseButtons.Right, 1, cell.X + 2, cell.Y + 2, 0)})
                                               Grid(frm).ContextMenuStrip.Items(S.MenuItemCopy).PerformClick()
                                           End Sub
            Cells(frm).ClearSelection()
            ' The indexer takes the column first and then the row, so these are both columns of
            ' rows 0 and 1.
            For Each c As DataGridViewCell In {Cells(frm)(0, 0), Cells(frm)(1, 0), Cells(frm)(0, 1), Cells(frm)(1, 1)}
                c.Selected = True
            Next
            rightClickCopy()
            ' Columns are joined by tabs and rows by CRLF, with no line break after the last row.
            Assert.Equal("1" & vbTab & "car1" & vbCrLf & "2" & vbTab & "car2", Clipboard.GetText())
            For r As Integer = 0 To 2
                ' Selecting all three whole rows covers the second case.
                Cells(frm).Rows(r).Selected = True
            Next
            rightClickCopy()
            Assert.Equal("1" & vbTab & "car1" & vbCrLf & "2" & vbTab & "car2" & vbCrLf & "3" & vbTab & "car3", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub SaveBlobWritesTheCellsBytes()
        Dim blobFile As String = TestDb.NewPath(".bin")
        Using ui As New UiDriver(), main As New MainFrm()
            ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            RunText(frm, "SELECT Pic FROM T WHERE Id = 1")
            Cells(frm).ClearSelection()
            ' Save to File works on the one selected cell, the Pic value of row 1.
            Cells(frm)(0, 0).Selected = True
            ui.OnFileDialog(blobFile)
            Grid(frm).ContextMenuStrip.Items(S.MenuItemSaveToFile).PerformClick()
            ' These are the same three bytes that the x'00FF10' literal in NewCarsDb wrote.
            Assert.Equal(New Byte() {0, 255, 16}, File.ReadAllBytes(blobFile))
        End Using
    End Sub

    <Fact>
    Public Sub TheExampleAddInReceivesTheResult()
        Using ui As New UiDriver(), main As New MainFrm()
            ConnectSqlite(ui, main, NewCarsDb())
            Dim frm As SqlFrm = LastSqlFrm()
            ui.OnShown(Of SelectAddInFrm)(Sub(dlg)
                                             ' The add-in assembly is expected next to the test
                                             ' binaries.
                                             UiDriver.SetText(dlg, "txtAssembly", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlViewExample.dll"))
                                             UiDriver.Click(dlg, "btnLoad")
                                             UiDriver.Click(dlg, "btnOK")
                                         End Sub)
            UiDriver.Ctl(Of TabControl)(frm, "sqlTab").SelectedIndex = 1
            ' With the second tab selected, its Load Custom button opens the add-in dialog handled
            ' above.
            UiDriver.Click(frm, "BtnLoadCustom")
            RunText(frm, "SELECT Id, Name FROM T WHERE Id <= 3")
            ' The add-in's view is the single ISqlView control on that tab.
            Dim view As Control = UiDriver.Ctl(Of TabControl)(frm, "sqlTab").TabPages(1).Controls.OfType(Of ISqlView)().Cast(Of Control)().Single()
            Assert.Equal("3 rows: Id, Name", view.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ParseTextSplitsAtSemicolonsOutsideQuotesAndBrackets()
        ' The semicolons inside quotes and brackets stay, and the empty statement between the two
        ' semicolons is dropped. Surrounding spaces and line breaks are trimmed, and the trailing
        ' semicolon leaves no empty entry.
        Assert.Equal(New String() {"SELECT 'a;b' FROM [x;y]", "SELECT 2"}, SqlParser.ParseText(" SELECT 'a;b' FROM [x;y] ;; " & vbCrLf & "SELECT 2;"))
    End Sub

End Class
