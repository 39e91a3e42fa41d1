' Implements a SQL query window: text typed into or loaded into a syntax-highlighting editor is
' split into statements and run against the form's DbConn, and each result DataTable is shown in
' the grid. A leading table keyword loads a whole table through a data adapter, which can make the
' grid editable. Grid rows then carry their DataRow in Tag, and a row being inserted is tracked
' through editRowIndex and NewRow. BeforeCommitEdit, CurRowChanged, Grid_KeyDown and
' ValidateEditNewRow work together to write inserts, updates and deletes back through that
' adapter. Keyboard accelerators, file open and save, clipboard copy, binary-cell saving, add-in
' views and the export and copy wizards all work on the same current DataTable.
Imports Fireball.CodeEditor.SyntaxFiles
Imports TenTec.Windows.iGridLib
Imports System.IO


Public Class SqlFrm

    ''' <summary>
    ''' Actions a keyboard accelerator can trigger; Unspecified is the starting value in
    ''' ProcessCmdKey and does nothing when matched.
    ''' </summary>
    Private Enum AcceleratorAction
        Unspecified
        Execute
        Open
        Save
    End Enum

    ''' <summary>
    ''' Connection every command on this form runs against; it is also used to find this
    ''' connection's node in the main window's tree and to build the window title.
    ''' </summary>
    Friend DbConn As DbConn
    ''' <summary>
    ''' Path of the editor's file; it is empty until Open or a first Save picks one, after which
    ''' Save writes there without showing a dialog.
    ''' </summary>
    Private sCurrentFile As String
    Private point_ As New Point(-1, -1)


    Private SqlView As ISqlView

    ''' <summary>
    ''' Set after each committed insert, update or delete, and cleared when a table is loaded for
    ''' editing.
    ''' </summary>
    Private bChanged As Boolean
    ''' <summary>
    ''' Adapter filled in by EditTable; it is reset to Nothing before every command, so it is
    ''' non-null only while an editable table is shown, and every Update goes through it.
    ''' </summary>
    Private dataAdapter As Common.DbDataAdapter
    ''' <summary>
    ''' Result of the last command; ExecuteCmd maps grid rows onto its rows, and it is also handed
    ''' to the add-in view and to the export and copy wizards.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Pending DataRow for the grid row being inserted; it is added to dt with BeginEdit on the
    ''' first committed cell or on validation, and is cleared once it is saved or discarded.
    ''' </summary>
    Private NewRow As DataRow
    ''' <summary>
    ''' Grid index of the row being edited or inserted, or -1 when there is none; while it is
    ''' non-negative, changing the current row runs ValidateEditNewRow.
    ''' </summary>
    Private editRowIndex As Integer = -1
    ''' <summary>
    ''' True while this code moves the current cell itself, so CurRowChanged skips validation
    ''' instead of reacting to those moves.
    ''' </summary>
    Private bBusy As Boolean
    ''' <summary>
    ''' Maps an AcceleratorKey to an AcceleratorAction; it is filled in the constructor and read
    ''' only by ProcessCmdKey.
    ''' </summary>
    Private Accelerators As Hashtable = New Hashtable
    ''' <summary>
    ''' Seeded from the first four bytes of the current tick count, so forms opened at different
    ''' times draw different row limits.
    ''' </summary>
    Private m_Random As Random = New Random(BitConverter.ToInt32(BitConverter.GetBytes(System.DateTime.Now.Ticks), 0))


    Friend Sub New(ByVal dbConn As DbConn)
        MyBase.New()

        Me.DbConn = dbConn
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' The editor exists only after InitializeComponent, so the syntax is set after it; the
        ' table below binds Ctrl+O, Ctrl+S and Ctrl+E to open, save and execute.
        CodeEditorSyntaxLoader.SetSyntax(CodeEditor, SyntaxLanguage.ANSISQL)

        ' init accelerators

        Accelerators.Add(New AcceleratorKey(Keys.Control Or Keys.O), AcceleratorAction.Open)
        Accelerators.Add(New AcceleratorKey(Keys.Control Or Keys.S), AcceleratorAction.Save)
        Accelerators.Add(New AcceleratorKey(Keys.Control Or Keys.E), AcceleratorAction.Execute)
    End Sub

    Private Sub SqlFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        InitGrid()
    End Sub

    Private Sub TheForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' must inform MainFrm about form being closed
        MainFrm.TheAppWnd.SqlFormClosed(Me)
    End Sub

    Private Sub InitGrid()

        Try

            grid.DefaultRow.Height = grid.GetPreferredRowHeight(True, False)
            ' Fix truncates the scaled height, so a default row height of 17 gives group rows 20
            ' (17 × 1.2 = 20.4).
            grid.DefaultAutoGroupRow.Height = CInt(Fix(grid.DefaultRow.Height * 1.2))
            grid.SilentValidation = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' The base form gets the key first; accelerators are checked only when it returns False, and
    ''' returning True stops further handling of the key.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim done As Boolean = MyBase.ProcessCmdKey(msg, keyData)

        If Not done Then
            Dim key As AcceleratorAction = AcceleratorAction.Unspecified

            ' The lookup uses a newly built AcceleratorKey, so an entry is found only if
            ' AcceleratorKey compares and hashes by its key data.
            Dim sk As New AcceleratorKey(keyData)

            If Accelerators.ContainsKey(sk) Then
                key = CType(Accelerators(sk), AcceleratorAction)

                Select Case key


                    Case AcceleratorAction.Unspecified

                    Case AcceleratorAction.Execute
                        ' Execute selection
                        ExecuteSql()
                        done = True

                    Case AcceleratorAction.Save
                        SaveFile()
                        done = True

                    Case AcceleratorAction.Open
                        OpenFile()
                        done = True

                End Select
            End If
        End If

        Return done

    End Function

    ''' <summary>
    ''' Runs one command and shows its result in the grid: a table command loads an editable table,
    ''' anything else gives a read-only result. When bSetText is True, the trimmed (and possibly
    ''' rewritten) command is also written back into the editor. Errors are shown in a message box
    ''' and not rethrown, so callers can run several commands in a row.
    ''' </summary>
    Friend Sub ExecuteCmd(ByVal sSql As String, ByVal cmdType As CommandType, ByVal bSetText As Boolean)

        Try

            ' Reset the data adapter
            dataAdapter = Nothing


            ' With the adapter reset, a command that fails or is not a table load leaves nothing
            ' for a later Update to use; More rows stays off unless a web result re-enables it.
            btnMoreRows.Enabled = False

            sSql = sSql.Trim()
            If bSetText Then CodeEditor.Document.Text = sSql


            ' Check for leading 'table ' text.

            Dim sTable As String
            ' Only the first five characters are compared, case-insensitively; for "table
            ' [Orders]" the rest, "[Orders]", becomes the table name and the command type switches
            ' to TableDirect.
            If sSql.Length >= 5 Then
                sTable = sSql.Substring(0, 5)
            Else
                sTable = ""
            End If

            If 0 = String.Compare(sTable, S.cTable, True) Then

                ' The command starts with the 'table' keyword, extract the table name

                If sSql.Length > 5 Then
                    sSql = sSql.Substring(5).Trim()
                    cmdType = CommandType.TableDirect
                Else
                    ' The trimmed text is exactly the five keyword characters with no name after
                    ' them; the Catch below shows this message.
                    Throw New Exception(S.MissingTableName)
                End If

            End If

            ' Web connections cannot load a table directly, so the name is wrapped in a text query
            ' from the format strings and the result stays read-only.
            If cmdType = CommandType.TableDirect AndAlso DbConn.ConnectionType = DataMate.DbConnectionType.SqlWeb Then

                ' A name already in brackets uses one format string and a bare name uses the
                ' other.
                If sSql.Chars(0) = "["c Then
                    sSql = String.Format(S.CMD_SELECT_TOP_100_ROWS_FROM, sSql)
                Else
                    sSql = String.Format(S.CMD_SELECT_TOP_100_ROWS_FROM_UB, sSql)
                End If
                cmdType = CommandType.Text
                If bSetText Then CodeEditor.Document.Text = sSql

            End If


            If cmdType = CommandType.TableDirect Then

                bChanged = False
                Dim sTbl As String = sSql

                ' Splitting "[Orders]" on both bracket characters gives "", "Orders", ""; item 1
                ' is the bare name that is used for EditTable and as the table name.
                If sTbl.Chars(0) = "["c Then
                    sTbl = sTbl.Split(New Char() {"["c, "]"c})(1)
                End If

                ' Whether EditTable leaves dataAdapter set decides below between an editable grid
                ' and a read-only one.
                dt = DbConn.EditTable(sTbl, dataAdapter)


                If dt IsNot Nothing Then
                    dt.TableName = sTbl
                    If Not (dataAdapter Is Nothing) Then

                        grid.FillWithData(dt)
                        grid.ReadOnly = False

                        Dim dcCol As DataColumn
                        For Each dcCol In dt.Columns
                            ' Binary columns are locked because their cells cannot be edited as
                            ' text; Grid_CellMouseUp also skips starting an edit in them.
                            If dcCol.DataType Is GetType(Byte()) Then
                                grid.Cols(dcCol.ColumnName).CellStyle.ReadOnly = iGBool.True
                            End If
                        Next

                    Else

                        grid.FillWithData(dt)
                        grid.ReadOnly = True

                    End If
                End If


            Else
                ' When a statement returns no table, the previous grid content is kept, but the
                ' grid is still made read-only.
                dt = DbConn.Execute(sSql, False)

                If dt IsNot Nothing Then

                    grid.FillWithData(dt)

                End If
                grid.ReadOnly = True

            End If


            ' The add-in view receives the same table as the grid, including Nothing when the
            ' command returned none.
            If Not SqlView Is Nothing Then SqlView.SetDataTable(dt)


            Dim N As Integer
            ' Without a license the grid is always read-only, and it keeps a random number of rows
            ' between 19 and 100.
            If Not MainFrm.TheAppWnd.LicenseInfo.IsLicensed Then

                grid.ReadOnly = True

                ' Remove some random rows from the end
                N = m_Random.Next(19, 101)

                ' For example, with 250 rows and N = 40, RemoveRange(40, 210) leaves rows 0 to 39;
                ' with 30 rows and N = 40, nothing is removed.
                Dim c As Integer = grid.Rows.Count

                If c > N Then
                    grid.Rows.RemoveRange(N, c - N)
                End If

            ElseIf Me.DbConn.ConnectionType = DataMate.DbConnectionType.SqlWeb Then
                ' The web connection reports whether the server holds rows beyond this page; More
                ' rows fetches them.
                Dim webConn As WebDbConn = TryCast(Me.DbConn, WebDbConn)
                btnMoreRows.Enabled = webConn.HasMoreRows
            End If

            ' The grid still lines up one to one with dt here, so grid row N gets dt row N in its
            ' Tag; rows without a Tag are later treated as new, uncommitted rows.
            If Not grid.ReadOnly Then
                For N = 0 To grid.Rows.Count - 1
                    grid.Rows(N).Tag = dt.Rows(N)
                Next
            End If

            Dim col As iGCol
            ' Columns are sized to their content after every load, because each result can have
            ' different columns.
            For Each col In grid.Cols
                col.AutoWidth(False)
            Next


        Catch ex As Exception

            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub


    ''' <summary>
    ''' Replaces the grid with the next page from the web connection and shows it read-only; the
    ''' button is disabled during the fetch and re-enabled only if still more rows remain.
    ''' </summary>
    Private Sub MoreRows_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            btnMoreRows.Enabled = False

            Dim webConn As WebDbConn = TryCast(Me.DbConn, WebDbConn)
            dt = webConn.GetMoreRows()

            btnMoreRows.Enabled = webConn.HasMoreRows


            If dt IsNot Nothing Then

                grid.FillWithData(dt)

            End If
            grid.ReadOnly = True


        Catch ex As Exception

            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub

    Private Sub ExecuteMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ExecuteSql()
    End Sub

    ''' <summary>
    ''' An empty selection (start equals end) runs the whole editor text; otherwise only the
    ''' selected text runs. SqlParser splits it into statements, each run in order through
    ''' ExecuteCmd, which shows its own errors. Each statement replaces dt, so the grid ends up
    ''' showing the last result.
    ''' </summary>
    Private Sub ExecuteSql()

        Dim sSql As String

        If CodeEditor.Selection.SelStart = CodeEditor.Selection.SelEnd Then
            sSql = CodeEditor.Document.Text
        Else
            sSql = CodeEditor.Selection.Text
        End If


        If sSql.Length > 0 Then

            Dim sSqlArray As String() = SqlParser.ParseText(sSql)

            Dim s As String
            For Each s In sSqlArray

                Me.ExecuteCmd(s, CommandType.Text, False)

            Next

        End If

    End Sub

    Private Sub OpenFileMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenFile()
    End Sub

    ''' <summary>
    ''' Loads the chosen file into the editor and remembers its path, so a later Save overwrites it
    ''' without asking again.
    ''' </summary>
    Private Sub OpenFile()

        Try

            Dim dlg As New OpenFileDialog

            dlg.Filter = S.FILTER_OPEN_SQL
            dlg.SupportMultiDottedExtensions = True

            If dlg.ShowDialog() = DialogResult.OK Then

                Dim stream As System.IO.Stream = dlg.OpenFile()

                If Not (stream Is Nothing) Then

                    Dim reader As New StreamReader(stream)

                    CodeEditor.Document.Text = reader.ReadToEnd
                    ' The reader is closed before the stream it wraps; the path is recorded only
                    ' after the read succeeds.
                    reader.Close()
                    stream.Close()

                    sCurrentFile = dlg.FileName
                    SetTitle(sCurrentFile)

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try

    End Sub


    Private Sub SaveFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveFile()
    End Sub

    ''' <summary>
    ''' For a web connection the database name goes into the title as it is; for others only the
    ''' file-name part of DatabaseName is used. Nothing changes while DbConn is Nothing.
    ''' </summary>
    Friend Sub SetTitle(ByVal sFilename As String)

        If Not DbConn Is Nothing Then

            Dim sTitle As String
            If TypeOf Me.DbConn Is WebDbConn Then
                sTitle = String.Format(S.TitleSql2, Me.DbConn.DatabaseName, Path.GetFileName(sFilename))
            Else
                sTitle = String.Format(S.TitleSql, Path.GetFileName(Me.DbConn.DatabaseName), Path.GetFileName(sFilename))
            End If
            Me.Text = sTitle

        End If


    End Sub

    Private Sub SaveFile()

        Try

            Dim dlg As SaveFileDialog

            ' A dialog appears only when no file is known yet; cancelling it returns without
            ' writing and without clearing Modified.
            If String.IsNullOrEmpty(sCurrentFile) Then

                dlg = New SaveFileDialog

                dlg.Filter = S.FILTER_SAVE_SQL
                dlg.SupportMultiDottedExtensions = True


                If dlg.ShowDialog() = DialogResult.OK Then

                    sCurrentFile = dlg.FileName
                    SetTitle(sCurrentFile)

                Else

                    Exit Sub

                End If

            End If

            ' FileMode.Create truncates an existing file, so the editor text fully replaces the
            ' old content.
            Dim stream As New FileStream(sCurrentFile, FileMode.Create, FileAccess.Write)
            Dim writer As New StreamWriter(stream)

            writer.Write(CodeEditor.Document.Text)
            writer.Flush()
            writer.Close()
            stream.Close()

            ' Cleared only after a full write; an exception jumps to the Catch and leaves it set,
            ' which the Closing handler relies on.
            CodeEditor.Document.Modified = False

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try

    End Sub




    ''' <summary>
    ''' Asks only when the editor holds unsaved changes: Yes saves first, No closes without saving,
    ''' and Cancel keeps the form open.
    ''' </summary>
    Private Sub SqlFrm_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        If CodeEditor.Document.Modified Then

            Dim ret As DialogResult = MessageBox.Show(Me, String.Format(S.FileChangedSaveQ, Me.Text), Nothing, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)

            If ret = Windows.Forms.DialogResult.Yes Then
                SaveFile()
                ' SaveFile clears Modified only once the file is written, so a cancelled or
                ' failed save keeps the form open.
                e.Cancel = CodeEditor.Document.Modified
            ElseIf ret = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' True only for a new, uncommitted row in an editable grid: loaded rows always carry their
    ''' DataRow in Tag, and a new row gets one only when ValidateEditNewRow commits it.
    ''' </summary>
    Private Function EditAllowed(ByVal nRow As Integer) As Boolean
        ' return whether editing is allowed on given row
        Return Not (grid.ReadOnly) AndAlso (grid.Rows(nRow).Tag Is Nothing)
    End Function

    ''' <summary>
    ''' True when the current row is a row added in the grid and not yet committed; an empty grid or
    ''' no current row gives False.
    ''' </summary>
    Private Function IsWithinEditingNewRow() As Boolean
        If grid.Rows.Count > 0 AndAlso Not (grid.CurRow Is Nothing) AndAlso grid.CurRow.Tag Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The columns are walked in display order through FromOrder, so moving or hiding columns
    ''' changes which index is returned.
    ''' </summary>
    Private Function GetFirstColumn() As Integer
        ' this function returns the index of the left-most visible column
        Dim N As Integer

        For N = 0 To grid.Cols.Count - 1
            With grid.Cols.FromOrder(N)
                If .Visible Then
                    Return .Index
                End If
            End With
        Next
        ' should never be reached
        Return -1
    End Function

    Private Sub Grid_CellDynamicFormatting(ByVal sender As Object, ByVal e As TenTec.Windows.iGridLib.iGCellDynamicFormattingEventArgs)

        If grid.Rows.Count > 0 Then
            If grid.Rows(e.RowIndex).ReadOnly = iGBool.True Then
                ' Rows locked after an insert in ValidateEditNewRow are drawn with this
                ' background, so they can be told apart from editable rows.
                e.BackColor = Color.PapayaWhip
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts an empty row at nBefore, fills it with the column defaults and opens the editor on
    ''' its first cell. bBusy stays True throughout, so the moves of the current cell do not trigger
    ''' validation of the row being left.
    ''' </summary>
    Private Sub InsertRow(ByVal nBefore As Integer)

        bBusy = True
        grid.PerformAction(iGActions.CancelEditing)
        grid.PerformAction(iGActions.ClearSelection)

        Dim row As iGRow

        ' The new row has no Tag, which is what marks it as uncommitted for EditAllowed;
        ' Grid_KeyDown passes Rows.Count, so the row is appended.
        row = grid.Rows.Insert(nBefore)
        editRowIndex = row.Index


        Dim cell As iGCell
        For Each cell In row.Cells
            cell.Value = cell.Col.DefaultCellValue  ' insert the default value
            If cell.ColIndex = nBefore Then
                grid.SetCurCell(row.Index, 0)
            End If
        Next

        grid.SetCurCell(editRowIndex, 0)
        ' NullChar starts editing without typing a character into the cell.
        grid.RequestEditCurCell(ControlChars.NullChar)

        bBusy = False

    End Sub

    ''' <summary>
    ''' Discards the row being inserted; editRowIndex must point at a valid grid row, and it is read
    ''' before being reset to -1.
    ''' </summary>
    Private Sub RemoveRow()
        Dim n As Integer = editRowIndex
        editRowIndex = -1
        ' The discarded row leaves dt as well, so the next Update does not insert it.
        If NewRow IsNot Nothing Then dt.Rows.Remove(NewRow)
        NewRow = Nothing
        grid.Rows.RemoveAt(n)
    End Sub

    ''' <summary>
    ''' Commits the row at editRowIndex if it has changes: the pending DataRow (or the row's
    ''' existing DataRow) is ended, written through the adapter and accepted. It returns True when
    ''' nothing is being edited or the commit succeeded; after an exception editRowIndex stays set
    ''' and False is returned, so CurRowChanged pulls the user back to that row.
    ''' </summary>
    Private Function ValidateEditNewRow(ByVal bMakeVisible As Boolean) As Boolean
        ' this function validates editing the New Row (checks whether all conditions have been met)
        ' it also commits the new row
        If editRowIndex < 0 Then Return True

        Try
            If bMakeVisible Then grid.Rows(editRowIndex).EnsureVisible()

            grid.SortObject.Clear()

            Dim row As iGRow = grid.Rows(editRowIndex)
            Dim drToSave As DataRow = row.Tag
            ' For a new row, the pending DataRow is created here too, in case no cell edit created
            ' it earlier.
            If EditAllowed(editRowIndex) Then
                If NewRow Is Nothing Then
                    NewRow = dt.NewRow
                    dt.Rows.Add(NewRow)
                    NewRow.BeginEdit()
                End If
                drToSave = NewRow
            End If


            ' call EndEdit() for datarow
            Dim bUpd As Boolean = True ' determines if there is something to Update'
            Dim state As DataRowState = DataRowState.Unchanged
            state = drToSave.RowState
            ' An Unchanged row has nothing to write, so EndEdit, Update and AcceptChanges are
            ' skipped, and the row is still treated as committed below.
            bUpd = Not (DataRowState.Unchanged = state)


            'Roep EndEdit pas op dit moment, anders kan Update() errors geven na een AcceptChanges()
            If bUpd Then
                drToSave.EndEdit()
                dataAdapter.Update(dt)
                drToSave.AcceptChanges()

                If state = DataRowState.Added Then

                    ' the new row was added to the database,
                    ' now we need to embed the NewID into the new row

                    ' show readonly row upon refreshing 

                    Dim connectionNode As TreeNode = MainFrm.TheAppWnd.DbView.GetConnectionNode(Me.DbConn)

                    ' Added rows are looked up in the main window's tree: the first Tables node
                    ' under this connection, then the node whose text matches dt.TableName without
                    ' regard to case, whose Tag holds a DataTable describing the columns.
                    If Not (connectionNode Is Nothing) Then

                        For Each tablesNode As TreeNode In connectionNode.Nodes

                            Dim tablesNodeInfo As NodeInfo = TryCast(tablesNode.Tag, NodeInfo)

                            If tablesNodeInfo.NodeType = NodeType.Tables Then

                                Dim tableNode As TreeNode
                                Dim tableNodeInfo As NodeInfo

                                For Each tableNode In tablesNode.Nodes

                                    If String.Compare(tableNode.Text, Me.dt.TableName, True) = 0 Then

                                        ' This is the edited table node

                                        tableNodeInfo = TryCast(tableNode.Tag, NodeInfo)
                                        Dim tableDef As DataTable = TryCast(tableNodeInfo.Tag, DataTable)
                                        If tableDef Is Nothing Then
                                            Exit For
                                        End If

                                        Dim dr As DataRow
                                        For Each dr In tableDef.Rows

                                            Dim isAddedByUser As Boolean = False
                                            ' The isAddedByUser column may be absent; it then
                                            ' counts as False, and no column gets marked.
                                            If tableDef.Columns.Contains("isAddedByUser") Then
                                                isAddedByUser = DirectCast(dr("isAddedByUser"), Boolean)
                                            End If
                                            Dim isAutoIncrement As Boolean = DirectCast(dr("isAutoIncrement"), Boolean)
                                            If isAddedByUser Then
                                                If isAutoIncrement Then
                                                    ' This is the number column
                                                    Dim sColName As String = DirectCast(dr("colName"), String)
                                                    ' The auto-increment cell shows -1 instead of a
                                                    ' value, and the row is locked, so it is drawn with
                                                    ' the Edit glyph and the highlight background.
                                                    row.Cells(sColName).Value = -1
                                                    row.ReadOnly = iGBool.True
                                                    Exit For
                                                End If
                                            End If
                                        Next

                                        Exit For
                                    End If

                                Next

                                ' Only the first Tables node under the connection is searched.
                                Exit For

                            End If

                        Next

                    End If
                End If

            End If


            ' Giving the row its DataRow turns it into an ordinary loaded row, so EditAllowed is
            ' False for it from now on.
            If row.Tag Is Nothing Then row.Tag = drToSave

            NewRow = Nothing
            editRowIndex = -1

            bChanged = True


        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return editRowIndex = -1
    End Function

    ''' <summary>
    ''' For new rows, Escape discards and Enter or Insert commits. For a loaded row being edited,
    ''' Escape rolls back the DataRow and the cells. Insert appends a new row, and Delete removes
    ''' the selected rows from the database. Exceptions are shown and swallowed.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Try

            If Not (grid.CurCell Is Nothing) Then

                If EditAllowed(grid.CurCell.RowIndex) Then

                    If e.KeyCode = Keys.Escape Then

                        If IsWithinEditingNewRow() Then
                            RemoveRow()
                            e.Handled = True
                        End If

                    ElseIf e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Insert Then

                        If IsWithinEditingNewRow() Then
                            ValidateEditNewRow(True)  ' commit current Insert
                        End If

                        ' Enter and Insert are marked handled on any new row, so the grid does not
                        ' act on them itself.
                        e.Handled = True
                    End If

                Else

                    ' Escape on a loaded row undoes its pending edit: CancelEdit ends any open
                    ' edit and RejectChanges restores the values from the last AcceptChanges.
                    If editRowIndex > -1 AndAlso e.KeyCode = Keys.Escape Then

                        Dim row As iGRow = grid.Rows(editRowIndex)

                        Dim editedRow As DataRow = TryCast(row.Tag, DataRow)
                        editedRow.CancelEdit()
                        editedRow.RejectChanges()

                        ' cancel changes to grid
                        For col As Integer = 0 To dt.Columns.Count - 1
                            ' for the iGrid cell that belongs to its column,
                            ' to display the old value.
                            Dim value As Object = editedRow(col)
                            ' The grid columns are assumed to match dt's columns by index; each
                            ' cell gets back the restored value of its column.
                            row.Cells(col).Value = value
                        Next

                        editRowIndex = -1 'a negative value disables further Accept or Cancel Edit actions
                    End If

                End If
            End If

            ' Insert runs after the block above, so on a new row it first commits that row and
            ' then appends another.
            If e.KeyCode = Keys.Insert Then
                If Not grid.ReadOnly Then
                    InsertRow(grid.Rows.Count)
                    If editRowIndex > -1 Then grid.Rows(editRowIndex).EnsureVisible()
                    e.Handled = True
                End If
            End If

            If e.KeyCode = Keys.Delete Then
                If grid.SelectedRows.Count > 0 AndAlso Not grid.ReadOnly Then
                    'check if these rows can be deleted: New rows cannot be deleted this way: remove these rows from selection
                    Dim row As iGRow
                    Dim rowChild As iGRow
                    ' The loop runs backwards because unselecting a row takes it out of
                    ' SelectedRows and shifts later positions.
                    For R As Integer = grid.SelectedRows.Count - 1 To 0 Step -1
                        row = grid.SelectedRows(R)
                        If EditAllowed(row.Index) Then
                            grid.SelectedRows(R).Selected = False ' remove this row from the selection
                        ElseIf row.Type = iGRowType.ManualGroupRow Then
                            ' Rows after a group row belong to it while their Level is deeper; the
                            ' first row at the same or a shallower level ends the group.
                            For N As Integer = row.Index + 1 To grid.Rows.Count - 1
                                rowChild = grid.Rows(N)
                                If rowChild.Level <= row.Level Then Exit For
                                rowChild.Selected = True ' add this row to the selection (note: we enumerate from top to bottom)
                            Next
                        End If
                    Next

                    ' The no-focus selection colors are made equal to the focused ones, so the
                    ' selection stays visible while the confirmation box has focus; they are reset
                    ' after it closes.
                    If grid.RowMode Then
                        ' set selection colors
                        grid.SelCellsBackColorNoFocus = grid.SelCellsBackColor
                        grid.SelCellsForeColorNoFocus = grid.SelCellsForeColor

                    Else
                        grid.SelRowsBackColorNoFocus = grid.SelRowsBackColor
                        grid.SelRowsForeColorNoFocus = grid.SelRowsForeColor
                    End If
                    If MessageBox.Show(Me, S.DeleteRowsQ, Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

                        ' Each DataRow is only marked Deleted here; the single Update after the
                        ' loop sends all deletes at once. The loop runs backwards because removing
                        ' grid rows changes the selection.
                        For R As Integer = grid.SelectedRows.Count - 1 To 0 Step -1
                            Dim oneRow As iGRow = grid.SelectedRows(R)
                            Dim rowData As DataRow
                            rowData = CType(oneRow.Tag, DataRow)

                            rowData.Delete()
                            grid.Rows.RemoveAt(oneRow.Index)
                            bChanged = True
                        Next
                        dataAdapter.Update(dt)
                    End If

                    If grid.RowMode Then
                        ' reset selection colors
                        grid.SelCellsBackColorNoFocus = SystemColors.Control
                        grid.SelCellsForeColorNoFocus = SystemColors.WindowText

                    Else
                        grid.SelRowsBackColorNoFocus = Color.Empty
                        grid.SelRowsForeColorNoFocus = Color.Empty
                    End If
                    grid.Focus()
                    e.Handled = True

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub




    ''' <summary>
    ''' The row being edited gets the Current glyph and locked rows get the Edit glyph; all other
    ''' rows keep the default header drawing.
    ''' </summary>
    Private Sub Grid_CustomDrawRowHdrForeground(ByVal sender As Object, ByVal e As iGCustomDrawRowHdrForegroundEventArgs)
        Dim row As iGRow = grid.Rows(e.RowIndex)
        If editRowIndex = e.RowIndex OrElse row.ReadOnly = iGBool.True Then
            grid.DrawRowHdrGlyph(e.Graphics, If(row.ReadOnly = iGBool.True, iGRowHdrGlyph.Edit, iGRowHdrGlyph.Current), _
                e.GlyphAreaBounds.X, e.GlyphAreaBounds.Y, e.GlyphAreaBounds.Width, e.GlyphAreaBounds.Height)
            e.DoDefault = False
        End If
    End Sub

    Private Sub Grid_RowHdrMouseDown(ByVal sender As Object, ByVal e As iGRowHdrMouseDownEventArgs)
        'Allows to delete multiselected rows by simply select Delete while holding Shift or Ctrl
        Dim keyState As Short = Win32Api.GetKeyState(CType(Keys.ShiftKey, Int32))
        ' The high bit (32768) of GetKeyState is set while a key is held down; a click with
        ' neither Shift nor Ctrl down cancels editing, clears the selection and the current cell,
        ' and so starts a new selection.
        If (keyState And 32768) <> 32768 Then

            keyState = Win32Api.GetKeyState(CType(Keys.ControlKey, Int32))
            If (keyState And 32768) <> 32768 Then
                grid.PerformAction(iGActions.CancelEditing)
                grid.PerformAction(iGActions.ClearSelection)
                grid.SetCurCell(-1, -1)
            End If
        End If

        ' In cell mode, a click on the header of a new, uncommitted row does not select it.
        If Not grid.RowMode Then
            ' rows that are being edited cannot be selected
            If EditAllowed(e.RowIndex) Then
                e.DoDefault = False
            End If
        End If
    End Sub

    Private Sub Grid_RowHdrMouseUp(ByVal sender As Object, ByVal e As iGRowHdrMouseUpEventArgs)
        ' The mouse-up half follows the same rule as the mouse-down handler.
        If Not (grid.RowMode) Then
            ' rows that are being edited cannot be selected
            If EditAllowed(e.RowIndex) Then
                e.DoDefault = False
            End If
        End If
    End Sub

    Private Sub Grid_CellMouseEnter(ByVal sender As Object, ByVal e As iGCellMouseEnterLeaveEventArgs)



    End Sub

    Private Sub Grid_CellMouseLeave(ByVal sender As Object, ByVal e As iGCellMouseEnterLeaveEventArgs)


    End Sub

    Private Sub Grid_CellMouseDown(ByVal sender As Object, ByVal e As iGCellMouseDownEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' A right click is not passed to the grid, so the current cell and selection stay as
            ' they are when the context menu opens.
            e.DoDefault = False
            Return

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then

            grid.PerformAction(iGActions.CancelEditing)
            grid.PerformAction(iGActions.ClearSelection)

        End If

    End Sub


    ''' <summary>
    ''' In an editable grid, releasing a mouse button other than the right one makes the clicked
    ''' cell current and starts editing it, unless the row is locked or the column holds binary
    ''' data; the column type is read from dt by grid column index.
    ''' </summary>
    Private Sub Grid_CellMouseUp(ByVal sender As Object, ByVal e As iGCellMouseUpEventArgs)

        If grid.ReadOnly Then
            Return
        End If

        If e.Button <> Windows.Forms.MouseButtons.Right Then

            grid.SetCurCell(e.RowIndex, e.ColIndex)

            Dim rei As iGRow = grid.Rows(e.RowIndex)
            If rei.ReadOnly <> iGBool.True Then
                ' request begin edit of the cell
                If dt.Columns(e.ColIndex).DataType IsNot GetType(Byte()) Then

                    grid.RequestEditCurCell(ControlChars.NullChar)

                End If
            End If

        End If

    End Sub


    Private Sub Grid_CurCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Leaving a row whose commit fails moves the current cell back to that row; bBusy keeps the
    ''' SetCurCell call from running this check again.
    ''' </summary>
    Private Sub Grid_CurRowChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not bBusy AndAlso Not ValidateEditNewRow(False) Then
            bBusy = True
            grid.SetCurCell(editRowIndex, 0)

            bBusy = False
        End If

    End Sub

    ''' <summary>
    ''' The grid must hold at least one row, since an empty grid would ask for index -1.
    ''' </summary>
    Private Function LastRow() As iGRow
        Return grid.Rows(grid.Rows.Count - 1)
    End Function


    ''' <summary>
    ''' Puts a committed cell value into the row's DataRow. Loaded rows write into their own
    ''' DataRow; a new row gets a pending DataRow in BeginEdit state, which is saved later by
    ''' ValidateEditNewRow. A parse error cancels the edit.
    ''' </summary>
    Private Sub Grid_BeforeCommitEdit(ByVal sender As Object, ByVal e As iGBeforeCommitEditEventArgs)

        If Not e.Exception Is Nothing Then
            MessageBox.Show(e.Exception.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Result = iGEditResult.Cancel
            Return
        End If

        ' Recording the row here is what makes a later change of the current row commit it, and
        ' what lets Escape roll it back.
        Me.editRowIndex = e.RowIndex


        Try

            Dim oldVal As Object
            oldVal = grid.Rows(editRowIndex).Cells(e.ColIndex).Value

            ' Nothing is written when the value is unchanged: DBNull or Nothing with a Nothing new
            ' value, or equal text. For example, old value 5 with NewText "5" is skipped, while
            ' DBNull with NewText "abc" is written.
            If (oldVal IsNot DBNull.Value OrElse e.NewValue IsNot Nothing) AndAlso _
                  (oldVal IsNot Nothing OrElse e.NewValue IsNot Nothing) AndAlso _
                  (oldVal Is Nothing OrElse e.NewText <> oldVal.ToString) Then

                ' The grid column key is used as the DataRow column name, so the two must match.
                Dim sColumnName As String = grid.Cols(e.ColIndex).Key
                Dim drToSave As DataRow = DirectCast(grid.Rows(editRowIndex).Tag, DataRow)
                If drToSave Is Nothing Then
                    ' create new (temp) datarow
                    If NewRow Is Nothing Then
                        Me.NewRow = dt.NewRow
                        dt.Rows.Add(NewRow)
                        Me.NewRow.BeginEdit()
                    End If
                    drToSave = Me.NewRow
                End If
                drToSave.Item(sColumnName) = e.NewValue
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


    ''' <summary>
    ''' Creates the chosen add-in class by name from its assembly and docks it into the second tab.
    ''' It must be a Control that implements ISqlView; it gets the raw database connection now, and
    ''' every later ExecuteCmd passes it the result table.
    ''' </summary>
    Private Sub OpenCustomComponent(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim dlg As New SelectAddInFrm

            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim assembly As System.Reflection.Assembly = dlg.SelectedAddIn.Asm

                Dim ctl As Control = CType(assembly.CreateInstance(dlg.SelectedAddIn.ClassName), Control)

                If Not (ctl Is Nothing) Then
                    BtnLoadCustom.Visible = False
                    sqlTab.TabPages(1).Controls.Add(ctl)

                    ctl.Dock = DockStyle.Fill
                    SqlView = DirectCast(ctl, ISqlView)
                    SqlView.SetConnection(Me.DbConn.DbConnection)

                End If
            End If
        Catch Ex As Exception
            MessageBox.Show(Me, Ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    Private Sub ExportData(ByVal sender As Object, ByVal e As EventArgs)

        ' The wizard works on the current result table, which is Nothing until a command has
        ' returned one.
        Dim ew As ExportWizard.ExportWizard = New ExportWizard.ExportWizard(Me.dt)
        ew.ShowDialog(Me)

    End Sub

    Private Sub LoadExportSettings(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim dlgOpenSettings As New OpenFileDialog

            dlgOpenSettings.Title = ExportWizard.ExportWizard.SettingsDlgTitle
            dlgOpenSettings.Filter = ExportWizard.ExportWizard.SettingsDlgFilter
            dlgOpenSettings.CheckFileExists = True

            If dlgOpenSettings.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Runs a saved export definition directly against the current result, without
                ' going through the wizard pages.
                Dim export4 As New ExportWizard.ExportStep4(Me.dt)
                export4.ExportFileDef(dlgOpenSettings.FileName, False)
            End If
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK)
        End Try

    End Sub


    Private Sub MenuItemCopyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A Nothing destination means the user cancelled the picker, and no wizard is shown.
        Dim connDst As DbConn = SelectConnectionDlg.PickDestination(Me)
        If connDst Is Nothing Then
            Return
        End If

        Dim w1 As New DataMate.CopyTableWizard.CopyTableWizard(Me.DbConn, Nothing, connDst, Nothing, dt)

        w1.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Enables context menu items by their names just before the menu opens: copying a table needs
    ''' selected rows, copying needs any selected rows or cells, and saving to a file needs exactly
    ''' one selected cell holding a byte array.
    ''' </summary>
    Private Sub ContextMenuClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' This event is raised just before the context menu is displayed

        Dim ctxMenu As ContextMenuStrip = TryCast(sender, ContextMenuStrip)

        Dim itm As ToolStripItem
        For Each itm In ctxMenu.Items
            Select Case itm.Name
                Case S.MenuItemCopyTable
                    itm.Enabled = grid.SelectedRows.Count > 0
                Case S.MenuItemCopy
                    itm.Enabled = grid.SelectedRows.Count > 0 OrElse grid.SelectedCells.Count > 0
                Case S.MenuItemSaveToFile
                    Dim n As Integer = grid.SelectedCells.Count
                    ' AndAlso keeps SelectedCells(0) from being read unless exactly one cell is
                    ' selected.
                    itm.Enabled = n = 1 AndAlso GetType(Byte()) Is TryCast(grid.SelectedCells(0).Value, System.Object).GetType
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Selected rows take priority over selected cells; the text is built as tab-separated values
    ''' with a CRLF between grid rows, and replaces the clipboard text.
    ''' </summary>
    Private Sub Menu_Copy(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If grid.SelectedCells.Count > 0 OrElse grid.SelectedRows.Count > 0 Then

                Dim row As Integer = -1
                Dim first As Boolean = True

                Dim sb As New System.Text.StringBuilder
                If grid.SelectedRows.Count > 0 Then
                    Dim oneRow As iGRow
                    For Each oneRow In grid.SelectedRows
                        Dim cell As iGCell
                        For Each cell In oneRow.Cells
                            BuildCellList(cell, sb, row, first)
                        Next
                    Next
                Else
                    Dim cell As iGCell
                    For Each cell In grid.SelectedCells
                        BuildCellList(cell, sb, row, first)
                    Next
                End If
                Clipboard.SetText(sb.ToString, TextDataFormat.UnicodeText)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' row and first are ByRef so they carry state across calls: a change of row index starts a new
    ''' line, and later cells on the same row get a tab before them. For example, cells A and B on
    ''' row 0 and C on row 1 give "A", tab, "B", CRLF, "C".
    ''' </summary>
    Private Sub BuildCellList(ByVal cell As iGCell, ByVal sb As Text.StringBuilder, ByRef row As Integer, ByRef first As Boolean)

        If cell.RowIndex <> row Then

            If row > -1 Then
                sb.Append(ControlChars.Cr & ControlChars.Lf)
            End If
            first = True
            row = cell.RowIndex
        End If

        If Not first Then
            sb.Append(ControlChars.Tab)
        Else
            first = False
        End If

        Dim s As String
        Dim value As Object = cell.Value
        If Not value Is Nothing Then
            ' Byte arrays are copied as empty text, and a Nothing value adds nothing, but a tab
            ' before it is still written.
            If GetType(Byte()) Is value.GetType Then
                s = ""
            Else
                s = value.ToString
            End If
            sb.Append(s.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Writes the raw bytes of the single selected binary cell to a file; any other selection, or a
    ''' non-binary value, does nothing.
    ''' </summary>
    Private Sub Menu_SaveToFile(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim n As Integer = grid.SelectedCells.Count

            If n <> 1 Then Return

            Dim value As Object = grid.SelectedCells(0).Value

            If GetType(Byte()) Is TryCast(value, System.Object).GetType Then

                ' save data to file
                Dim oDialog As New OpenFileDialog
                oDialog.SupportMultiDottedExtensions = True
                ' An open dialog is used as a save picker: with CheckFileExists off, a new name
                ' can be typed, and FileMode.Create overwrites an existing file.
                oDialog.CheckFileExists = False
                If oDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The Using block closes the stream even if the write fails.
                    Using fs As New FileStream(oDialog.FileName, FileMode.Create, FileAccess.Write)
                        Dim w As New BinaryWriter(fs)
                        w.Write(CType(value, Byte()))
                        w.Flush()
                    End Using
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
End Class
