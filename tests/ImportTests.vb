Imports DataMate.ImportWizard

Public Class ImportTests

    ''' <summary>
    ''' Connects a SQLite file holding tables Existing (Code, Qty) and PeopleOld (Name) and selects
    ''' its connection node.
    ''' </summary>
    Private Shared Function Connect(ByVal ui As UiDriver, ByVal main As MainFrm) As DbConn
        Dim file As String = TestDb.NewPath(".db")
        ' Existing receives rows in the fixed-length test. PeopleOld begins with People, so typing
        ' People must still make a new table rather than pick it.
        TestDb.Create(file, "CREATE TABLE Existing (Code TEXT, Qty INTEGER)", "CREATE TABLE PeopleOld (Name TEXT)").Close()
        Dim node As TreeNode = ConnectSqlite(ui, main, file)
        ' The import menu acts on the selected node, so the connection node is selected now.
        main.DbView.SelectedNode = node
        ' Any Create Table window that opens later is answered OK, such as one opened while
        ' importing into a new table.
        ui.OnShown(Of CreateTableFrm)(Sub(dlg) UiDriver.Click(dlg, "btnOK"))
        ' The program's own connection is returned, and the tests use it to query what the import
        ' wrote.
        Return ConnOf(node)
    End Function

    ''' <summary>
    ''' Opens the import wizard on the selected connection and hands it to drive.
    ''' </summary>
    Private Shared Sub Import(ByVal ui As UiDriver, ByVal main As MainFrm, ByVal drive As Action(Of ImportWizard.ImportWizard))
        ui.OnShown(Of ImportWizard.ImportWizard)(drive)
        ' The wizard is handed to drive by the driver's timer once it is shown, so the handler is
        ' registered before this click.
        main.DbView.ContextMenuStrip.Items("mnuImport").PerformClick()
    End Sub

    Private Shared Function ImportCols(ByVal w As Form) As List(Of ImportColumnAttributes)
        ' The list holds the column objects, so changes made to them reach the wizard directly.
        Return UiDriver.Ctl(Of ListBox)(w, "LstImportCols").Items.Cast(Of ImportColumnAttributes)().ToList()
    End Function

    ''' <summary>
    ''' Steps 1 and 2 for a comma file with double quotes and a header line into the new table
    ''' People, whose name begins PeopleOld; more runs on step 4 before Finish.
    ''' </summary>
    Private Shared Sub ImportCsvIntoNewTable(ByVal ui As UiDriver, ByVal main As MainFrm, ByVal csv As String, ByVal more As Action(Of Form))
        Import(ui, main, Sub(w)
                             UiDriver.SetText(w, "txtFileName", csv)
                             UiDriver.Check(w, "rdoDelimComma")
                             UiDriver.Check(w, "rdoQuoteDouble")
                             UiDriver.Click(w, "next")
                             ' With the header line on, step 2 has the three columns Name, Age and
                             ' Height, typed here TEXT, INTEGER and REAL in that order.
                             UiDriver.Ctl(Of CheckBox)(w, "ChkColNamesFrom1stLine").Checked = True
                             UiDriver.Ctl(Of ComboBox)(w, "CmbTableName").Text = "People"
                             ImportCols(w)(0).DbType = "TEXT"
                             ImportCols(w)(1).DbType = "INTEGER"
                             ImportCols(w)(2).DbType = "REAL"
                             ' Two clicks go from step 2 through step 3 to step 4, where more
                             ' runs.
                             UiDriver.Click(w, "next")
                             UiDriver.Click(w, "next")
                             more(w)
                             UiDriver.Click(w, "next")
                             ' The last click finishes. A wizard still showing is closed so that
                             ' the test goes on.
                             If w.Visible Then w.Close()
                         End Sub)
    End Sub

    ''' <summary>
    ''' Only the names are quoted, and Cy's line has no height.
    ''' </summary>
    Private Shared Function NewCsv() As String
        Dim csv As String = TestDb.NewPath(".csv")
        ' Lines end in a bare line feed. Cy's line has only two fields, which the first test
        ' expects to become a NULL height.
        File.WriteAllText(csv, """Name"",""Age"",""Height""" & vbLf & """Ann"",31,1.68" & vbLf & """Bob"",42,1.80" & vbLf & """Cy"",25" & vbLf)
        Return csv
    End Function

    <Fact>
    Public Sub ACommaFileWithHeaderGoesIntoANewTable()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim conn As DbConn = Connect(ui, main)
            ImportCsvIntoNewTable(ui, main, NewCsv(), Sub(w)
                                                      End Sub)
            ' Rows come back ordered Ann, Bob, Cy. typeof shows how SQLite stored Age, and CAST
            ' shows Height's stored value as text.
            Dim dt As DataTable = conn.Execute("SELECT Name, Age, typeof(Age), CAST(Height AS TEXT) FROM People ORDER BY Name", False)
            Assert.Equal(3, dt.Rows.Count)
            Assert.Equal("Bob", dt.Rows(1)(0))
            ' A SQLite integer comes back as a Long.
            Assert.Equal(42L, dt.Rows(1)(1))
            Assert.Equal("integer", dt.Rows(1)(2))
            Assert.Equal("1.68", dt.Rows(0)(3))
            ' The file's 1.80 was stored as the number 1.8, so it reads back without its trailing
            ' zero.
            Assert.Equal("1.8", dt.Rows(1)(3))
            ' Cy's missing third field became NULL.
            Assert.Equal(DBNull.Value, dt.Rows(2)(3))
        End Using
    End Sub

    <Fact>
    Public Sub AFixedLengthFileGoesIntoAnExistingTable()
        Dim txt As String = TestDb.NewPath(".txt")
        ' Each line is six characters long: a Code field of 4 characters, followed by a Qty field
        ' with only two characters left.
        File.WriteAllText(txt, "AB  12" & vbLf & "CD   7" & vbLf)
        Using ui As New UiDriver(), main As New MainFrm()
            Dim conn As DbConn = Connect(ui, main)
            Import(ui, main, Sub(w)
                                 UiDriver.SetText(w, "txtFileName", txt)
                                 UiDriver.Check(w, "rdoFixedLength")
                                 UiDriver.Click(w, "next")
                                 ' The first table in the list; the query below expects it to be
                                 ' Existing.
                                 UiDriver.Ctl(Of ComboBox)(w, "CmbTableName").SelectedIndex = 0
                                 ' BtnAll takes every column of the chosen table, Code then Qty.
                                 UiDriver.Click(w, "BtnAll")
                                 ' Trace for the second line: the first 4 characters give CD plus
                                 ' two spaces, stored as CD. The remaining space and 7 are stored
                                 ' as 7, even though they are shorter than the length of 3.
                                 ImportCols(w)(0).FixedLength = 4UI
                                 ImportCols(w)(1).FixedLength = 3UI
                                 ' Step 2 to 3, step 3 to 4, then Finish.
                                 UiDriver.Click(w, "next")
                                 UiDriver.Click(w, "next")
                                 UiDriver.Click(w, "next")
                             End Sub)
            Dim dt As DataTable = conn.Execute("SELECT Code, Qty FROM Existing ORDER BY Code", False)
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal("CD", dt.Rows(1)(0))
            Assert.Equal(7L, dt.Rows(1)(1))
        End Using
    End Sub

    <Fact>
    Public Sub ASavedDefinitionImportsTheSameRowsAgain()
        Dim definition As String = TestDb.NewPath(".imd")
        Using ui As New UiDriver(), main As New MainFrm()
            Dim conn As DbConn = Connect(ui, main)
            ImportCsvIntoNewTable(ui, main, NewCsv(), Sub(w)
                                                          ' The definition is saved on step 4, before Finish.
                                                          ui.OnFileDialog(definition)
                                                          UiDriver.Click(w, "BtnSaveSettings")
                                                      End Sub)
            ' Two rows are left after this delete, so the three counted below show that the table
            ' ends with the file's rows, not with five.
            conn.Execute("DELETE FROM People WHERE Name = 'Ann'", True)
            Import(ui, main, Sub(w)
                                 ui.OnFileDialog(definition)
                                 ' Loading the definition runs the import, and the driver records
                                 ' its success message; the wizard is then only cancelled.
                                 UiDriver.Click(w, "BtnLoadSettings")
                                 UiDriver.Click(w, "cancel")
                             End Sub)
            Assert.Contains("Import Successful!", ui.Messages)
            Dim dt As DataTable = conn.Execute("SELECT Name, Age FROM People ORDER BY Name", False)
            Assert.Equal(3, dt.Rows.Count)
            ' Ann is back, with her age from the file.
            Assert.Equal(31L, dt.Rows(0)(1))
        End Using
    End Sub

    ''' <summary>
    ''' On step 2: the header of a file that went away gets a message, and Reload then does
    ''' nothing; the header read once the file is back survives a failed check and Reload.
    ''' </summary>
    <Fact>
    Public Sub StepTwoKeepsItsHeaderColumnsThroughErrors()
        Dim csv As String = NewCsv()
        Dim counts As New List(Of Integer)
        Using ui As New UiDriver(), main As New MainFrm()
            Connect(ui, main)
            Import(ui, main, Sub(w)
                                 UiDriver.SetText(w, "txtFileName", csv)
                                 UiDriver.Check(w, "rdoDelimComma")
                                 UiDriver.Check(w, "rdoQuoteDouble")
                                 UiDriver.Click(w, "next")
                                 Dim header As CheckBox = UiDriver.Ctl(Of CheckBox)(w, "ChkColNamesFrom1stLine")
                                 ' With the file moved away, checking the header option cannot
                                 ' read the file, and the message names the path. Reload then
                                 ' changes nothing.
                                 File.Move(csv, csv & ".away")
                                 header.Checked = True
                                 UiDriver.Click(w, "BtnReloadCols")
                                 File.Move(csv & ".away", csv)
                                 ' Unchecking and checking again once the file is back reads the
                                 ' header, giving three columns.
                                 header.Checked = False
                                 header.Checked = True
                                 counts.Add(ImportCols(w).Count)
                                 ' No data types were set, so Next stops on step 2 with a message
                                 ' about the first column, Name.
                                 UiDriver.Ctl(Of ComboBox)(w, "CmbTableName").Text = "People"
                                 UiDriver.Click(w, "next")
                                 ' Reload after the failed check still leaves the three header
                                 ' columns.
                                 UiDriver.Click(w, "BtnReloadCols")
                                 counts.Add(ImportCols(w).Count)
                                 UiDriver.Click(w, "cancel")
                             End Sub)
            Assert.Contains(ui.Messages, Function(m) m.Contains(csv))
            Assert.Contains("No datatype specified for column Name.", ui.Messages)
        End Using
        Assert.Equal(New Integer() {3, 3}, counts)
    End Sub

    <Fact>
    Public Sub AMissingFileGetsStepOnesMessage()
        Using ui As New UiDriver(), main As New MainFrm()
            Connect(ui, main)
            Dim stayed As Boolean
            Import(ui, main, Sub(w)
                                 ' This is a new temporary path that was never created.
                                 UiDriver.SetText(w, "txtFileName", TestDb.NewPath(".csv"))
                                 UiDriver.Click(w, "next")
                                 stayed = UiDriver.Find(Of ImportStep1)(w).Visible
                                 UiDriver.Click(w, "cancel")
                             End Sub)
            Assert.Contains(ImportText.ImportStep1_Error_FileNotFound, ui.Messages)
            Assert.True(stayed)
        End Using
    End Sub

End Class
