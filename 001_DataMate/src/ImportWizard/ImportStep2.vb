' Lets the user pick a target table and decide which columns to import, in what order and with
' what settings. Columns come either from an existing table's schema, loaded into the available
' list, or from one header line of the file chosen in ImportStep1, split on its delimiter and
' quote characters. Click handlers move column objects between the available and import lists, and
' the property grid edits the selected one in place. On validation the import list, table name,
' options and, for a new table, an editable CREATE script are copied into Friend fields. The
' Updating flag stops the table combo and the header check box from re-entering each other's
' handlers.
Namespace ImportWizard
Partial Friend Class ImportStep2
    Inherits TSWizards.BaseInteriorStep

    Friend Const STEP_KEY As String = "ImportStep2"

    ''' <summary>
    ''' Supplies the table list, column schemas, data type list and generated CREATE script.
    ''' </summary>
    Private Conn As DbConn
    ''' <summary>
    ''' Set on every showing and handed to each column object; validation reads its FileType.
    ''' </summary>
    Private Step1 As ImportStep1
    ''' <summary>
    ''' Holds the header columns read from the file, where Nothing means the file must be read
    ''' again; after a successful validation it holds the import list instead.
    ''' </summary>
    Friend ImportCols As List(Of ColumnAttributes)
    Friend TableName As String
    ''' <summary>
    ''' Nothing when the target table already exists.
    ''' </summary>
    Friend CreateTableSql As String
    Friend UseColNamesFrom1stLine As Boolean

    Friend SetIdentityInsertOn As Boolean
    ''' <summary>
    ''' True while one handler changes a control whose own handler must then do nothing.
    ''' </summary>
    Private Updating As Boolean

    Friend Sub New(ByVal conn As DbConn)
        InitializeComponent()
        Me.Conn = conn
    End Sub

    Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter, ByVal nVersion As Integer)
    End Sub

    ''' <summary>
    ''' Runs each time the step is shown: it rebuilds the table combo and drops the cached header
    ''' columns, so the file is read again after ImportStep1 changes.
    ''' </summary>
    Private Sub ImportStep2_ShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs)
        Step1 = DirectCast(Wizard.GetStep("ImportStep1"), ImportStep1)
        ImportCols = Nothing
        If CmbTableName.Items.Count > 0 Then CmbTableName.Items.Clear()

        Dim tables As DataTable = Conn.GetTables()
        ' The table name is read from the first column, whatever that column is called.
        Dim nameCol As DataColumn = tables.Columns(0)
        For Each row As DataRow In tables.Rows
            CmbTableName.Items.Add(New CmbDataTableHolder(DirectCast(row(nameCol), String)))
        Next
    End Sub


    ''' <summary>
    ''' Any exception thrown here sets e.Cancel, keeps the wizard on this step and shows the
    ''' message.
    ''' </summary>
    Private Sub ImportStep2_ValidateStep(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            TableName = CmbTableName.Text.Trim
            If TableName.Length = 0 Then Throw New Exception("Table name cannot be blank.")
            If LstImportCols.Items.Count = 0 Then Throw New Exception("No columns selected for importing! Please select at least 1 column.")
            UseColNamesFrom1stLine = ChkColNamesFrom1stLine.Checked
            CmbTableName.FindString(CmbTableName.Text)
            ' Filled apart and kept only when every column passes, so a failed check leaves the
            ' header columns in ImportCols.
            Dim cols As New List(Of ColumnAttributes)(LstImportCols.Items.Count)
            For i As Integer = 0 To LstImportCols.Items.Count - 1
                Dim col As ImportColumnAttributes = DirectCast(LstImportCols.Items(i), ImportColumnAttributes)
                ' Only the last column is excused, and only when its Import is False. With lengths
                ' 5, 0, 0 the second column fails because it is not last; the third fails if
                ' imported and passes if not.
                If Step1.FileType = FileTypeEnum.FixedLength AndAlso col.FixedLength = 0 AndAlso (col.Import OrElse (Not col.Import AndAlso i < LstImportCols.Items.Count - 1)) Then _
                    Throw New Exception("All columns in a fixed-length file, except the last one, need to have their fixed length specified.")

                If String.IsNullOrEmpty(col.DbType) Then Throw New Exception(String.Format("No datatype specified for column {0}.", col.Name))
                ' The list is typed to the base class, so each column is cast up.
                cols.Add(DirectCast(col, ColumnAttributes))
            Next
            ImportCols = cols

            ' Only typed text that names an existing table, in any case, counts as an existing table
            ' and gets no CREATE script.
            If IsNewTable Then
                ' Any dialog result except Cancel takes the edited text; Cancel keeps the
                ' generated script and does not stop the step.
                CreateTableSql = Conn.GetCreateTableSql(TableName, ImportCols)
                Dim frm As New CreateTableFrm(CreateTableSql)
                If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then CreateTableSql = frm.SqlText
            Else
                CreateTableSql = Nothing
            End If

            SetIdentityInsertOn = ChkIncludeIdentity.Checked


         Catch ex As Exception
            ' Cancelling keeps the user on this step.
            e.Cancel = True
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ImportStep2_ResetStep(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Picking a table leaves header mode. The check box is cleared with Updating set so its
    ''' handler does nothing, and ImportCols is kept for a later check.
    ''' </summary>
    Private Sub CmbTableName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Updating Then Return
        Updating = True
        ChkColNamesFrom1stLine.Checked = False
        Updating = False
        LstImportCols.Items.Clear()
        LstAvailableCols.Enabled = Not ChkColNamesFrom1stLine.Checked
        PropGridCol.SelectedObject = Nothing
        LoadTableColumns()
    End Sub
    Private Sub LoadTableColumns()
        Try
            ' The index is -1 while header mode is on, because the check box handler clears the
            ' selection.
            If CmbTableName.SelectedIndex < 0 Then Return
            Dim holder As CmbDataTableHolder = DirectCast(CmbTableName.Items(CmbTableName.SelectedIndex), CmbDataTableHolder)
            LstAvailableCols.Items.Clear()
            ' The schema is cached on the combo item and fetched once per item, so a new fetch
            ' happens only after ShowStep rebuilds the items.
            Dim schema As DataTable = holder.TblColSchema
            If schema Is Nothing Then
                schema = Conn.GetColumnSchema(holder.TableName)
                holder.TblColSchema = schema
            End If

            Dim col As ImportColumnAttributes
            For Each row As DataRow In schema.Rows
                col = New ImportColumnAttributes(Nothing, Conn.GetDbTypes(), Step1, Me)
                ColumnAttributes.SetFromDataRow(col, row, schema.Columns, Conn.ConnectionType)
                ' Auto-increment columns start with Import off; all others start with it on.
                col.Import = Not col.AutoIncrement
                LstAvailableCols.Items.Add(col)
            Next
        Catch ex As Exception
            ' Columns added before the error stay in the list.
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box switches to header columns and enables the add, remove and reload buttons.
    ''' Unchecking reloads the selected table's columns.
    ''' </summary>
    Private Sub ChkColNamesFrom1stLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Updating Then Return
        Updating = True
        LstAvailableCols.Items.Clear()

        Dim useHeader As Boolean = ChkColNamesFrom1stLine.Checked
        LstAvailableCols.Enabled = Not useHeader
        BtnAddCol.Enabled = useHeader
        BtnRemoveCol.Enabled = useHeader
        BtnReloadCols.Enabled = useHeader

        If useHeader Then
            ' This fires the combo's handler, which returns at once because Updating is set.
            CmbTableName.SelectedIndex = -1
            PropGridCol.SelectedObject = Nothing

            If ImportCols Is Nothing Then
                ImportCols = New List(Of ColumnAttributes)
                Dim fileStep As ImportStep1 = TryCast(TryCast(Wizard, ImportWizard).GetStep("ImportStep1"), ImportStep1)
                Try
                    Using reader As New IO.StreamReader(fileStep.FileName, True)
                        ' The first line is read, then SkipLines more lines overwrite it. With
                        ' SkipLines = 2 the third line becomes the header.
                        Dim line As String = reader.ReadLine()
                        For skip As Integer = 0 To fileStep.SkipLines - 1
                            line = reader.ReadLine
                            ' ImportCols is left as an empty list here, so a later check shows no
                            ' columns without reading the file again.
                            If line Is Nothing Then
                                MessageBox.Show("The file does not have enough lines to skip!", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Updating = False
                                Return
                            End If
                        Next

                        ' Each character of DelimChar is a separator. For example, "a,b" gives "a"
                        ' and "b".
                        Dim fields() As String = line.Split(fileStep.DelimChar.ToCharArray())
                        For Each field As String In fields
                            If fileStep.ColumnQuoted Then
                                Dim parts() As String = field.Split(fileStep.QuoteChar.ToCharArray())
                                ' The field "\"Name\"" with quote character " splits into "",
                                ' "Name" and "", which gives Name. A field with no quote keeps its
                                ' whole text.
                                Dim colName As String = If(parts.Length > 1, parts(1), parts(0))
                                ImportCols.Add(New ImportColumnAttributes(colName, Conn.GetDbTypes(), Step1, Me))
                            Else
                                ImportCols.Add(New ImportColumnAttributes(field, Conn.GetDbTypes(), Step1, Me))
                            End If
                        Next

                    End Using
                Catch ex As Exception
                    ' An empty or unreadable file: nothing is kept, and the next check reads again.
                    ImportCols = Nothing
                    MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Updating = False
                    Return
                End Try
            End If
            ' The same cached objects are listed again, so property edits made earlier survive.
            LstImportCols.Items.Clear()
            For Each col As ImportColumnAttributes In ImportCols
                LstImportCols.Items.Add(col)
            Next
        Else
            LstImportCols.Items.Clear()
            If CmbTableName.SelectedIndex > -1 Then LoadTableColumns()
            PropGridCol.SelectedObject = Nothing
        End If

        Updating = False
    End Sub

    ''' <summary>
    ''' The grid edits the selected column object itself.
    ''' </summary>
    Private Sub LstImportCols_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PropGridCol.SelectedObject = LstImportCols.SelectedItem
    End Sub

    Private Sub BtnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each pass takes the first selected index again, because a removal shifts the indices
        ' that follow. The selection order is kept.
        Do While LstAvailableCols.SelectedIndices.Count > 0
            Dim idx As Integer = LstAvailableCols.SelectedIndices(0)
            Dim item As Object = LstAvailableCols.Items(idx)
            LstAvailableCols.Items.RemoveAt(idx)
            LstImportCols.Items.Add(item)
        Loop
        LstAvailableCols.ClearSelected()
    End Sub

    Private Sub BtnAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Do While LstAvailableCols.Items.Count > 0
            Dim item As Object = LstAvailableCols.Items(0)
            LstAvailableCols.Items.RemoveAt(0)
            LstImportCols.Items.Add(item)
        Loop

    End Sub

    Private Sub BtnDontImport_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Walking backwards means a removal never shifts an index that is still to be visited.
        For i As Integer = LstImportCols.SelectedIndices.Count - 1 To 0 Step -1
            Dim idx As Integer = LstImportCols.SelectedIndices(i)
            Dim item As Object = LstImportCols.Items(idx)
            LstImportCols.Items.RemoveAt(idx)
            LstAvailableCols.Items.Add(item)
        Next
        LstImportCols.ClearSelected()
    End Sub

    Private Sub BtnNone_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' For a new table, columns moved out are discarded, since the available list only holds
        ' schema columns of an existing table. The test runs once, before the loop.
        Dim newTable As Boolean = IsNewTable
        Do While LstImportCols.Items.Count > 0
            Dim item As Object = LstImportCols.Items(0)
            LstImportCols.Items.RemoveAt(0)
            If Not newTable Then LstAvailableCols.Items.Add(item)
        Loop
    End Sub

    Private Sub LstAvailableCols_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reuses the button handler, which ignores its arguments.
        BtnImport_Click(Nothing, Nothing)
    End Sub

    Private Sub LstImportCols_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnDontImport_Click(Nothing, Nothing)
    End Sub

    Private Sub BtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim idx As Integer = LstImportCols.SelectedIndex
        If idx > 0 Then
            Dim item As Object = LstImportCols.Items(idx)
            LstImportCols.Items.RemoveAt(idx)
            LstImportCols.Items.Insert(idx - 1, item)
            ' Reselecting the moved item lets repeated clicks keep moving it.
            LstImportCols.SelectedIndex = idx - 1
        End If
    End Sub

    Private Sub BtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim idx As Integer = LstImportCols.SelectedIndex
        If idx > -1 AndAlso idx < LstImportCols.Items.Count - 1 Then
            Dim item As Object = LstImportCols.Items(idx)
            LstImportCols.Items.RemoveAt(idx)
            LstImportCols.Items.Insert(idx + 1, item)
            LstImportCols.SelectedIndex = idx + 1
        End If
    End Sub

    Private Sub BtnAddCol_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dlg As New InputDlg("Enter in new column name", "New Column")
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The typed name is used as it stands.
            LstImportCols.Items.Add(New ImportColumnAttributes(dlg.TxtInput.Text, Conn.GetDbTypes(), Step1, Me))
        End If
    End Sub

    Private Sub BtnRemoveCol_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim idx As Integer = LstImportCols.SelectedIndex
        If idx > -1 Then
            ' The column is discarded and not returned to the available list.
            LstImportCols.Items.RemoveAt(idx)
        End If
    End Sub

    Private Sub CmbTableName_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' No selection plus text that names no item means a new table. Only then can columns be
        ' added, removed or reloaded.
        Dim newTable As Boolean = (CmbTableName.SelectedIndex < 0)
        Dim text As String = CmbTableName.Text
        If newTable AndAlso text.Length > 0 Then
            ' FindStringExact ignores case. Selecting the match fires SelectedIndexChanged, which
            ' loads that table's columns.
            Dim found As Integer = CmbTableName.FindStringExact(text)
            If found > -1 Then
                CmbTableName.SelectedIndex = found
                newTable = False
            Else
                LstAvailableCols.Items.Clear()
            End If
        End If

        BtnAddCol.Enabled = newTable
        BtnRemoveCol.Enabled = newTable
        BtnReloadCols.Enabled = newTable
    End Sub

    ''' <summary>
    ''' Applies the same test as CmbTableName_Leave, without its side effects. With an item "Orders"
    ''' and no selection, "orders" gives False and "Orders2" gives True, as does empty text.
    ''' </summary>
    Friend ReadOnly Property IsNewTable() As Boolean
        Get
            Dim newTable As Boolean = (CmbTableName.SelectedIndex < 0)
            Dim text As String = CmbTableName.Text
            If newTable AndAlso text.Length > 0 Then
                Dim found As Integer = CmbTableName.FindStringExact(text)
                If found > -1 Then newTable = False
            End If
            Return newTable
        End Get
    End Property

    Private Sub BtnReloadCols_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With no header read yet there is nothing to reload.
        If ImportCols Is Nothing Then Return
        ' Restores the header list as read, undoing any adds, removes and reorders. Property edits
        ' stay, because the objects are the same.
        LstImportCols.Items.Clear()
        For Each col As ImportColumnAttributes In ImportCols
            LstImportCols.Items.Add(col)
        Next
        LstImportCols.SelectedIndex = 0
    End Sub

End Class
End Namespace
