' Final page of an import wizard: it summarizes the choices made in steps 1 and 2, packs them into
' an ImportSettings object and loads the file into the target table. Each time the page is shown
' it reads both earlier steps again and fills two list views. Serialize and ImportFileDef use one
' fixed binary field order, so a saved definition can be replayed without the wizard. DoImport can
' drop and recreate the table, wraps the row loop in SET IDENTITY_INSERT when asked, and hands off
' to the delimited or the fixed-length loader. Each loader builds one parameterized INSERT and
' runs it once per row.
Imports Utils
Imports System.Data.Common

Namespace ImportWizard
Friend Class ImportStep4
   ''' <summary>
   ''' Connection wrapper supplied by the constructor; table drops and creates, identity switching
   ''' and every insert go through it.
   ''' </summary>
   Private m_dbUtil As DbConn
   ''' <summary>
   ''' Both step references are set only when the page is shown, and FillSettings reads them, so
   ''' Serialize and OnFinish need the page to have been shown at least once.
   ''' </summary>
   Private m_step1 As ImportStep1
   Private m_step2 As ImportStep2

   Friend Sub New(ByVal conn As DbConn)
       InitializeComponent()
       m_dbUtil = conn
   End Sub

   ''' <summary>
   ''' Rebuilds both summary lists from the current state of steps 1 and 2 on every visit, so a
   ''' choice changed after going back shows up here.
   ''' </summary>
   Private Sub ImportStep4_ShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs)
       ' Get access to 1st step
       m_step1 = CType(Wizard.GetStep(ImportStep1.STEP_KEY), ImportStep1)

       ' Get access to 2nd step where user provides a table name for the import
       ' (new or existing) and a table def (if needed)
       m_step2 = CType(Wizard.GetStep(ImportStep2.STEP_KEY), ImportStep2)

       lvImportColumns.Items.Clear()

       Dim item As ListViewItem = lvImportColumns.Items.Add(STR_TargetDatabase)
       item.SubItems.Add(m_step1.FileName)

       item = lvImportColumns.Items.Add(STR_TargetTable)
       item.SubItems.Add(String.Format(STR_BuildTargetTable, m_step2.TableName, _
                                       If(m_step2.IsNewTable, STR_CreateNew, STR_UseExisting)))

       ' Adding this for curiousity sake
       item = lvImportColumns.Items.Add(STR_ImportFileType)
       Dim ft As FileTypeEnum = m_step1.FileType
       item.SubItems.Add(ft.ToString)

       item = lvImportColumns.Items.Add(STR_DelimQuote)
       ' An empty quote character appears as STR_None instead of a blank cell.
       item.SubItems.Add(If(m_step1.QuoteChar.Length > 0, m_step1.QuoteChar, STR_None))

       item = lvImportColumns.Items.Add(STR_FileDelim)
       Dim cDelim As String = m_step1.DelimChar
       ' Only the first character is tested, so a tab delimiter appears as STR_Tab and an empty
       ' one as STR_None; any other delimiter appears as typed.
       If cDelim.Length > 0 AndAlso cDelim(0) = ControlChars.Tab Then
           cDelim = STR_Tab
       ElseIf 0 = cDelim.Length Then
           cDelim = STR_None
       End If
       item.SubItems.Add(cDelim)

       item = lvImportColumns.Items.Add(STR_SkipLines)
       Dim i As Integer = m_step1.SkipLines
       item.SubItems.Add(i.ToString())

       Dim lvc As ListView.ColumnHeaderCollection = lstImportSettings.Columns
       ' Headers are added only on the first visit; later visits keep them and replace only the
       ' rows.
       If (0 = lvc.Count) Then
           lvc.Add(STR_ColumnName)
           lvc.Add(STR_ColumnDataType)
           lvc.Add(STR_ColumnPrimaryKey)
           lvc.Add(STR_ColumnNulls)
           lvc.Add(STR_ColumnIdentity)
           lvc.Add(STR_ColumnAutoIncrement)
           lvc.Add(STR_ColumnDefaultValue)
           lvc.Add(STR_ColumnImport)
       End If

       lstImportSettings.Items.Clear()
       ' Adds one row per column definition, including columns whose Import flag is off, so
       ' skipped columns appear too.
       For Each gci As ImportColumnAttributes In m_step2.ImportCols
           item = lstImportSettings.Items.Add(gci.Name)
           item.SubItems.Add(gci.DbType)
           item.SubItems.Add(gci.PrimaryKey.ToString)
           item.SubItems.Add(gci.AllowNulls.ToString)
           item.SubItems.Add(gci.Identity.ToString)
           item.SubItems.Add(gci.AutoIncrement.ToString)
           item.SubItems.Add(gci.DefaultValue)
           item.SubItems.Add(gci.Import.ToString)
       Next gci

       ' Widths fit the header text, not the cell contents.
       For Each ch As ColumnHeader In lvc
           ch.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
       Next ch

   End Sub

   ''' <summary>
   ''' Writes the settings in the same order ImportFileDef reads them: table options, file options,
   ''' the column count, then each column's own serialized form. ImportFileDef expects an Int16
   ''' version ahead of these values. nVersion is not used here.
   ''' </summary>
   Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter, ByVal nVersion As Integer)
       Dim settings As New ImportSettings()
       FillSettings(settings)

       writer.Write(settings.IsNewTable)
       writer.Write(settings.TableName)
       writer.Write(settings.CreateTableSql)
       writer.Write(settings.SetIdentityInsertOn)
       ' The enum is written as a 32-bit integer to match ReadInt32 when loading.
       writer.Write(CInt(settings.FileType))
       writer.Write(settings.SkipLines)
       writer.Write(settings.ImportFileName)
       writer.Write(settings.DelimChar)
       writer.Write(settings.QuoteChar)
       writer.Write(settings.UseColNamesFrom1stLine)
       writer.Write(settings.ImportCols.Count)

       For Each ca As ColumnAttributes In settings.ImportCols
           ca.Serialize(writer)
       Next ca
   End Sub

   ''' <summary>
   ''' The create script is copied only for a new table. For an existing table it keeps its
   ''' ImportSettings default.
   ''' </summary>
   Private Sub FillSettings(ByVal settings As ImportSettings)
       settings.IsNewTable = m_step2.IsNewTable
       settings.TableName = m_step2.TableName
       If (m_step2.IsNewTable) Then
           settings.CreateTableSql = m_step2.CreateTableSql
       End If
       settings.SetIdentityInsertOn = m_step2.SetIdentityInsertOn
       settings.FileType = m_step1.FileType
       settings.SkipLines = m_step1.SkipLines
       settings.ImportFileName = m_step1.FileName
       settings.DelimChar = m_step1.DelimChar
       settings.QuoteChar = m_step1.QuoteChar
       settings.UseColNamesFrom1stLine = m_step2.UseColNamesFrom1stLine
       settings.ImportCols = m_step2.ImportCols
   End Sub

   ''' <summary>
   ''' On success the wizard closes with DialogResult.OK. On any failure the message is shown and
   ''' the wizard stays open.
   ''' </summary>
   Protected Overrides Sub OnFinish()
       Try
           Dim settings As New ImportSettings()
           FillSettings(settings)

           DoImport(settings)

           ' Tell calling form we're done
           Wizard.DialogResult = DialogResult.OK
           Wizard.Close()
       Catch exp As Exception
           MessageBox.Show(Wizard, exp.Message, Nothing, MessageBoxButtons.OK)
       End Try
   End Sub

   ''' <summary>
   ''' Replays a saved import definition. It reads and discards the Int16 version, reads the fields
   ''' in Serialize's order, rebuilds each column by deserializing into a blank
   ''' ImportColumnAttributes, then imports with or without the success message. Disposing the
   ''' BinaryReader at the end of the Using block also closes the underlying file stream.
   ''' </summary>
   Friend Sub ImportFileDef(ByVal sImportFileDef As String, ByVal bSilent As Boolean)
       Dim s As New IO.StreamReader(sImportFileDef, False)
       Using bw As New IO.BinaryReader(s.BaseStream)
           bw.ReadInt16() 'version
           Dim settings As New ImportSettings
           settings.IsNewTable = bw.ReadBoolean
           settings.TableName = bw.ReadString
           settings.CreateTableSql = bw.ReadString
           settings.SetIdentityInsertOn = bw.ReadBoolean
           settings.FileType = CType(bw.ReadInt32(), FileTypeEnum)
           settings.SkipLines = bw.ReadInt32
           settings.ImportFileName = bw.ReadString
           settings.DelimChar = bw.ReadString
           settings.QuoteChar = bw.ReadString
           settings.UseColNamesFrom1stLine = bw.ReadBoolean
           Dim nCount As Integer = bw.ReadInt32
           ' The list is sized to the stored count, and the loop adds exactly that many columns.
           settings.ImportCols = New List(Of ColumnAttributes)(nCount)
           For i As Integer = 0 To nCount - 1
               Dim ca As New ImportColumnAttributes("", Nothing, Nothing, Nothing)
               ca.Deserialize(bw)
               settings.ImportCols.Add(ca)
           Next i
           DoImport(settings, bSilent)
       End Using
   End Sub

   ''' <summary>
   ''' The success message appears only after DoImport returns; a failure propagates before it is
   ''' reached.
   ''' </summary>
   Protected Sub DoImport(ByVal settings As ImportSettings, ByVal bSilent As Boolean)
       DoImport(settings)
       If Not bSilent Then
           MessageBox.Show(Wizard, "Import Successful!")
       End If
   End Sub

   ''' <summary>
   ''' Runs in two phases with separate error wrapping. Table-creation failures are rethrown as
   ''' "Error creating import table", and failures while loading rows as "Error importing data". If
   ''' loading fails for a new table, the table just created is dropped again. Only the message text
   ''' is kept in the new exception.
   ''' </summary>
   Protected Sub DoImport(ByVal settings As ImportSettings)
       ' Build a create table sql script
       Try
           If settings.IsNewTable Then
               ' Drop table first, if exists
               Try
                   ' Any error from the drop is swallowed, which covers a table that does not
                   ' exist yet.
                   m_dbUtil.Execute(String.Format("DROP TABLE [{0}]", EscapeName(settings.TableName)), True)
               Catch
               End Try

               ' Now create it.
               m_dbUtil.Execute(settings.CreateTableSql, True)
           End If
       Catch exp As Exception
           Dim err As String = String.Format("Error creating import table:" & vbLf & vbLf & "{0}", exp.Message)
           Throw New Exception(err)
       End Try

       Try
           ' Deal with identity columns, if needed
           Dim command As DbCommand = Nothing
           ' command stays Nothing unless identity insert is requested; the same command object
           ' switches it off again after the rows are loaded.
           If settings.SetIdentityInsertOn Then
               command = m_dbUtil.DbConnection.CreateCommand()
               command.CommandText = String.Format("SET IDENTITY_INSERT [{0}] ON", EscapeName(settings.TableName))
               command.ExecuteNonQuery()
           End If

           ' Any FileType other than Delimited is treated as fixed-length.
           If settings.FileType = FileTypeEnum.Delimited Then
               DelimitedFileImport(settings, m_dbUtil)
           Else
               FixedFileImport(settings, m_dbUtil)
           End If

           If settings.SetIdentityInsertOn Then
               ' turn it back off. Just being tidy.
               command.CommandText = String.Format("SET IDENTITY_INSERT [{0}] OFF", EscapeName(settings.TableName))
               command.ExecuteNonQuery()
           End If

       Catch exp As Exception
           ' Cleanup if needed
           Dim err As String
           err = String.Format("Error importing data:" & vbLf & vbLf & "{0}", exp.Message)
           ' Only a table created by this run is dropped; an existing target table is left in
           ' place.
           If settings.IsNewTable Then
               m_dbUtil.Execute(String.Format("DROP TABLE [{0}]", EscapeName(settings.TableName)), True)
           End If

           Throw New Exception(err)
       End Try
   End Sub

   ' Escapes a name for use inside square brackets
   Private Shared Function EscapeName(ByVal name As String) As String
       ' For example, a]b becomes a]]b and Nothing becomes an empty string, so a closing bracket
       ' inside the name cannot end the bracketed identifier early.
       Return If(name, "").Replace("]", "]]")
   End Function

   Private Shared Function BuildInsertSql(ByVal arryColumns As List(Of ColumnAttributes), ByVal tableName As String) As String
       Dim fields As New Text.StringBuilder
       Dim values As New Text.StringBuilder
       For Each col As ImportColumnAttributes In arryColumns
           If col.Import Then
               If fields.Length > 0 Then fields.Append(STR_Sql_03)
               fields.Append("["c)
               fields.Append(EscapeName(col.Name))
               fields.Append("]"c)

               If values.Length > 0 Then values.Append(STR_Sql_04)
               values.Append("@"c)
               ' Spaces become underscores; the loaders apply the same replacement when they name
               ' each parameter, so placeholders and parameters correspond.
               values.Append(col.Name.Replace(" "c, "_"c))
           End If
       Next col

       Return String.Format(STR_Sql_05, EscapeName(tableName), fields.ToString, values.ToString)
   End Function

   ''' <summary>
   ''' Reads the delimited file line by line and runs one INSERT per line. Parameters are created on
   ''' the first line and reused afterwards.
   ''' </summary>
   Private Shared Sub DelimitedFileImport(ByVal settings As ImportSettings,
                                          ByVal m_dbUtil As DbConn)
       Dim arryColumns As List(Of ColumnAttributes) = settings.ImportCols
       Dim delimImporter As New DelimitedFileImporter(settings.ImportFileName,
                                                         arryColumns, settings.DelimChar, settings.QuoteChar)

       ' If 1st line has column names then skip over it.
       Dim nRowIndex As Integer = settings.SkipLines
       If (settings.UseColNamesFrom1stLine) Then
           nRowIndex += 1
       End If

       ' Skip over these guys
       delimImporter.SkipLines(nRowIndex)

       Dim command As DbCommand = m_dbUtil.DbConnection.CreateCommand()
       command.CommandText = BuildInsertSql(arryColumns, settings.TableName)

       Dim arryData() As String
       Dim bFirstRow As Boolean = True
       Dim nMaxRows As Integer = Integer.MaxValue
       ' Without a license, the loop stops after 20 data rows. Otherwise it runs until ReadLine
       ' returns Nothing.
       nMaxRows = If(MainFrm.TheAppWnd.LicenseInfo.IsLicensed, nMaxRows, Math.Min(nMaxRows, 20))
       For nLines As Integer = 0 To nMaxRows - 1

           arryData = delimImporter.ReadLine()
           If arryData Is Nothing Then Exit For
           ' A short line gets Nothing for its missing fields, so they take the default or NULL
           ' rather than the previous row's values.
           If arryData.Length < arryColumns.Count Then ReDim Preserve arryData(arryColumns.Count - 1)

           Dim nColIndex As Integer = 0
           Dim nColData As Integer = 0
           For Each sData As String In arryData

               ' Fields beyond the defined columns are ignored.
               If nColIndex >= arryColumns.Count Then
                   Exit For
               End If

               ' nColIndex walks every defined column, while nColData counts only imported ones,
               ' because only those get parameters. Example: columns A (import), B (skip), C
               ' (import) put A at parameter 0 and C at parameter 1.
               Dim ca As ImportColumnAttributes = CType(arryColumns(nColIndex), ImportColumnAttributes)

               If ca.Import Then
                   Dim param As DbParameter
                   ' On the first row, SetupDbParameter creates and types each parameter; later
                   ' rows fetch them by position. The order of the parameter collection therefore
                   ' follows the order of imported columns, the same order BuildInsertSql uses.
                   If bFirstRow Then
                       param = command.CreateParameter
                       param.ParameterName = String.Format(STR_ParameterSql, ca.Name.Replace(" "c, "_"c))
                       m_dbUtil.SetupDbParameter(param, ca)
                   Else
                       param = command.Parameters(nColData)
                   End If

                   Select Case param.DbType
                       Case DbType.String
                           Dim strData As String = sData
                           ' An empty or missing field takes the column's default text, except
                           ' when the default equals STR_ColumnDefaultString in any case, which
                           ' means NULL. With no default, an empty string is stored as is, and a
                           ' missing field (Nothing) becomes NULL.
                           If String.IsNullOrEmpty(strData) AndAlso Not String.IsNullOrEmpty(ca.DefaultValue) Then
                               If String.Compare(ca.DefaultValue, STR_ColumnDefaultString, True) = 0 Then
                                   strData = Nothing
                               Else
                                   strData = ca.DefaultValue
                               End If
                           End If

                           param.Value = If((strData IsNot Nothing), strData, DBNull.Value)
                       Case Else
                           Dim strData As String = sData
                           ' The same default rule applies, with STR_ColumnDefaultNumeric as the
                           ' NULL marker. Whatever text remains goes through ConvertToDbType for
                           ' the parameter's type.
                           If String.IsNullOrEmpty(strData) AndAlso Not String.IsNullOrEmpty(ca.DefaultValue) Then
                               If String.Compare(ca.DefaultValue, STR_ColumnDefaultNumeric, True) = 0 Then
                                   strData = Nothing
                               Else
                                   strData = ca.DefaultValue
                               End If
                           End If

                           If (strData Is Nothing) Then
                               param.Value = DBNull.Value
                           Else
                               Try
                                   param.Value = m_dbUtil.ConvertToDbType(strData, param.DbType)
                               Catch exp As Exception
                                   ' We're going to throw but here is a good place 
                                   ' to decide if clear the data, replace it with
                                   ' some token, or whatever. We'll throw instead.

                                   ' Trunccate data if necessary
                                   Dim data As String = sData
                                   ' The offending value is cut to 300 characters plus " ... ", so
                                   ' a huge field does not swamp the error message.
                                   If data IsNot Nothing AndAlso data.Length > 300 Then
                                       data = data.Substring(0, 300) + " ... "
                                   End If

                                   Dim err As String = String.Format(STR_ErrImportAtColumn,
                                                                     exp.Message, ca.Name, data)
                                   Throw New Exception(err)
                               End Try
                           End If
                   End Select

                   If bFirstRow Then
                       command.Parameters.Add(param)
                   End If

                   nColData += 1
               End If
               nColIndex += 1
           Next sData

           ' Runs one INSERT per line. bFirstRow is cleared only after the first line's parameters
           ' have been added and executed.
           command.ExecuteNonQuery()
           bFirstRow = False
       Next nLines
       delimImporter.Close()
   End Sub

   ''' <summary>
   ''' Mirrors DelimitedFileImport for fixed-width files, with three differences. Each parameter's
   ''' type comes from GetDbTypeFromFieldType and its nullability from AllowNulls, instead of
   ''' SetupDbParameter. Short rows are not padded. Non-string columns get no default or NULL
   ''' handling, so their raw text goes straight to ConvertToDbType.
   ''' </summary>
   Private Shared Sub FixedFileImport(
           ByVal settings As ImportSettings,
           ByVal m_dbUtil As DbConn)

       Dim arryColumns As List(Of ColumnAttributes) = settings.ImportCols

       Dim fixedImporter As New FixedLengthFileImporter(settings.ImportFileName, arryColumns)

       ' If 1st line has column names then skip over it.
       Dim nRowIndex As Integer = settings.SkipLines
       If settings.UseColNamesFrom1stLine Then
           nRowIndex += 1
       End If

       ' Skip over these guys and initialize reader at 1st row of data
       fixedImporter.SkipLines(nRowIndex)

       Dim command As DbCommand = m_dbUtil.DbConnection.CreateCommand
       command.CommandText = BuildInsertSql(arryColumns, settings.TableName)

       Dim arryData() As String
       Dim bFirstRow As Boolean = True
       Dim nMaxRows As Integer = Integer.MaxValue
       nMaxRows = If(MainFrm.TheAppWnd.LicenseInfo.IsLicensed, nMaxRows, Math.Min(nMaxRows, 20))
       For nLines As Integer = 0 To nMaxRows - 1

           arryData = fixedImporter.ReadLine()
           If (arryData Is Nothing) Then Exit For

           Dim nColIndex As Integer = 0
           Dim nColData As Integer = 0
           For Each data As String In arryData

               ' Sanity check
               If (nColIndex >= arryColumns.Count) Then
                   Exit For
               End If


               Dim ca As ImportColumnAttributes = CType(arryColumns(nColIndex), ImportColumnAttributes)

               If ca.Import Then
                   Dim param As DbParameter
                   Dim paramDbType As DbType

                   If bFirstRow Then
                       param = command.CreateParameter
                       param.ParameterName = String.Format(STR_ParameterSql, ca.Name.Replace(" "c, "_"c))

                       paramDbType = m_dbUtil.GetDbTypeFromFieldType(ca.DbType)
                       param.IsNullable = ca.AllowNulls
                       param.DbType = paramDbType
                   Else
                       param = command.Parameters(nColData)
                       ' Later rows reuse the type fixed on the first row.
                       paramDbType = param.DbType
                   End If

                   Select Case paramDbType
                       Case DbType.String
                           ' Indexing by nColIndex reads the same element as the loop variable.
                           Dim strData As String = arryData(nColIndex)

                           If String.IsNullOrEmpty(strData) AndAlso Not String.IsNullOrEmpty(ca.DefaultValue) Then
                               If String.Compare(ca.DefaultValue, STR_ColumnDefaultString, True) = 0 Then
                                   strData = Nothing
                               Else
                                   strData = ca.DefaultValue
                               End If
                           End If
                           param.Value = If((strData IsNot Nothing), strData, DBNull.Value)
                       Case Else
                           Try
                               Dim value As Object =
                               m_dbUtil.ConvertToDbType(arryData(nColIndex), param.DbType)

                               param.Value = value

                           Catch exp As Exception
                               ' We're going to throw but here is a good place 
                               ' to decide if clear the data, replace it with
                               ' some token, or whatever. We'll throw instead.

                               ' Trunccate data if necessary
                               Dim szStr As String = arryData(nColIndex)
                               If szStr IsNot Nothing AndAlso szStr.Length > 300 Then
                                   szStr = szStr.Substring(0, 300) + " ... "
                               End If

                               Dim strErr As String = String.Format(STR_ErrImportAtColumn,
                                                                 exp.Message, ca.Name, szStr)
                               Throw New Exception(strErr)
                           End Try
                   End Select

                   If bFirstRow Then command.Parameters.Add(param)
                   nColData += 1
               End If
               nColIndex += 1
           Next data
           ' Each row is inserted before the next line is read.
           command.ExecuteNonQuery()
           bFirstRow = False
       Next nLines
       fixedImporter.Close()

   End Sub

   ''' <summary>
   ''' Returns True unconditionally.
   ''' </summary>
   Public Overrides ReadOnly Property CanSaveSettings As Boolean
       Get
           Return True
       End Get
   End Property

End Class
End Namespace
