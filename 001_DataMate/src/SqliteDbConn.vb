' Implements the program's DbConn connection for SQLite through the imported SQLite provider. Open
' must run before the query, edit and schema methods, because they all use the SQLiteConnection it
' creates; Close then clears it. GetTables and GetViews both run their resource queries through
' Execute. Type handling works in steps: GetDbTypeFromFieldType folds the base types into the ones
' SQLite stores, and ConvertToDbType turns text into a value of that type. GetCreateTableSql
' builds a CREATE TABLE statement from a list of column attributes.
Imports Devart.Data.SQLite

Friend Class SqliteDbConn
    Inherits DbConn

    ''' <summary>
    ''' Open creates this and Close sets it to Nothing; DbConnection exposes it, and every command
    ''' in this class runs on it.
    ''' </summary>
    Private _dbConn As SQLiteConnection
    ''' <summary>
    ''' UtfVer is read only when building _ConnectionString: Utf16 turns on the builder's UTF16
    ''' flag, and any other value leaves the flag false.
    ''' </summary>
    Friend UtfVer As SqliteEncodingEnum

    '---------------------------------------------------------------
    Friend Overrides ReadOnly Property ConnectionString() As String
        '---------------------------------------------------------------
		Get
			' The string is rebuilt on every read, so a change to DatabaseName or UtfVer shows up
			' the next time it is read.
			Return _ConnectionString
		End Get
    End Property


    '---------------------------------------------------------------
    Private ReadOnly Property _ConnectionString() As String
        '---------------------------------------------------------------
        Get
            Dim bld As New SQLiteConnectionStringBuilder
            ' With no DatabaseName, DataSource keeps the builder's default.
            If DatabaseName IsNot Nothing Then
                bld.DataSource = DatabaseName
            End If
            bld.UTF16 = (UtfVer = SqliteEncodingEnum.Utf16)
            Return bld.ToString
        End Get
    End Property


    '---------------------------------------------------------------
    Friend Overrides ReadOnly Property DbConnection() As System.Data.Common.DbConnection
        '---------------------------------------------------------------
		Get
			Return _dbConn
		End Get
    End Property


    '---------------------------------------------------------------
    Public Overrides Function ToString() As String
        '---------------------------------------------------------------
        Return IO.Path.GetFileName(DatabaseName)
    End Function


    '---------------------------------------------------------------
    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        '---------------------------------------------------------------
        MyBase.Open(bMustExist)

        ' The connection is built from connInfo.ConnStr rather than from ConnectionString, so
        ' DatabaseName and UtfVer count here only if they are already part of ConnStr.
        _dbConn = New SQLiteConnection(connInfo.ConnStr)
        If _dbConn.State = ConnectionState.Closed Then
            _dbConn.Open()
        End If
    End Sub


    '---------------------------------------------------------------
    Friend Overrides Sub Close()
        '---------------------------------------------------------------
        MyBase.Close()
        _dbConn = Nothing
    End Sub


    '---------------------------------------------------------------
    Friend Overrides Function EditTable(ByVal sTable As String, _
						ByRef dataAdapter As System.Data.Common.DbDataAdapter) As DataTable
        '---------------------------------------------------------------
		Dim dt As DataTable = Nothing
        Dim dbCmd As SQLiteCommand
        Dim dbCommandBuilder As SQLiteCommandBuilder

        ' With TableDirect the command text is just the table name, so the adapter reads every row
        ' and column of sTable.
        dbCmd = New SQLiteCommand(sTable, _dbConn)
        dbCmd.CommandType = CommandType.TableDirect

        dataAdapter = New SQLiteDataAdapter(dbCmd)

        Dim bBuilderFailed As Boolean = False
        Try
            ' The command builder makes the update, insert and delete commands from the select. If
            ' it throws, the table is still filled, but the caller gets no adapter back.
            dbCommandBuilder = New SQLiteCommandBuilder(DirectCast(dataAdapter, SQLiteDataAdapter))
            dataAdapter.UpdateCommand = dbCommandBuilder.GetUpdateCommand
            dataAdapter.InsertCommand = dbCommandBuilder.GetInsertCommand
            dataAdapter.DeleteCommand = dbCommandBuilder.GetDeleteCommand
        Catch ex As Exception
            bBuilderFailed = True
            MessageBox.Show(String.Format(My.Resources.COULD_NOT_CREATE_CMD_BUILDER, sTable, _
                    ex.Message), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        dt = New DataTable(sTable)
        ' The invariant culture keeps sorting and formatting in the table the same whatever the
        ' user's locale.
        dt.Locale = Globalization.CultureInfo.InvariantCulture

        dataAdapter.Fill(dt)

        ' Setting the ByRef adapter to Nothing hands the caller no adapter at all rather than one
        ' without commands; the rows filled above are still returned.
        If bBuilderFailed Then dataAdapter = Nothing

        Return dt
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function Execute(ByVal sSql As String, ByVal bNonQuery As Boolean) As DataTable
        '---------------------------------------------------------------
		Dim dt As DataTable = Nothing

        ' Look for special characters
        sSql = sSql.Replace(My.Resources.SQLITE_NEWLINE, " ")

        Dim dbCmd As SQLiteCommand
        Dim dbDataAdapter As SQLiteDataAdapter

        dbCmd = New SQLiteCommand(sSql, _dbConn)
        dbCmd.CommandType = CommandType.Text

        ' A non-query throws away its result and the method returns Nothing. Otherwise every
        ' result row is loaded into a new DataTable.
        If bNonQuery Then
            dbCmd.ExecuteNonQuery()
        Else
            dbDataAdapter = New SQLiteDataAdapter(dbCmd)
            dt = New DataTable
            dbDataAdapter.Fill(dt)
        End If

        Return dt
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetTables() As DataTable
        '---------------------------------------------------------------
        Return Execute(My.Resources.SQLITE_GET_TABLE_NAMES, False)
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetViews() As DataTable
        '---------------------------------------------------------------
        Return Execute(My.Resources.SQLITE_GET_VIEW_NAMES, False)
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        '---------------------------------------------------------------
        Dim schemaTable As DataTable = Nothing
        Try
            ' sTable goes into the resource query text exactly as given, so the name must be
            ' usable as written at that point in the query.
            Dim sQuery As String = String.Format(My.Resources.SQLITE_GET_COLUMN_SCHEMA, sTable)
            Dim cmd As New SQLiteCommand(sQuery, _dbConn)

            ' KeyInfo makes the reader add key and base-table details to the schema; only the
            ' schema is read, never the rows.
            Dim reader As SQLiteDataReader = cmd.ExecuteReader(CommandBehavior.KeyInfo)

            schemaTable = reader.GetSchemaTable()

            reader.Close()
        Catch ex As Exception
            ' On any error the message is shown and Nothing is returned, so the caller can get no
            ' schema at all.
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return schemaTable
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetTypeFromFieldType(ByVal sDbType As String) As Type
        '---------------------------------------------------------------
        Select Case sDbType.ToUpper
            ' The type name is upper-cased before matching. Both resource names map to Int64,
            ' since SQLite integers can take up to 64 bits, and any other name goes to the base
            ' mapping.
            Case My.Resources.SQLITE_INTEGER_TYPE
                Return GetType(Int64)

            Case My.Resources.SQLITE_INTEGER
                Return GetType(Int64)

            Case Else
                Return MyBase.GetTypeFromFieldType(sDbType)
        End Select
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetDbTypeFromFieldType(ByVal sDbType As String) As DbType
        '---------------------------------------------------------------
        ' SQLite stores REAL, INTEGER and TEXT values, and ConvertToDbType converts only the types
        ' that it lists, so the other types are stored as the nearest of these.
        Dim eType As DbType = MyBase.GetDbTypeFromFieldType(sDbType)
        ' For example, a base result of Decimal becomes Double, Byte becomes Int16 and Guid
        ' becomes String; any other type passes through unchanged.
        Select Case eType
            Case DbType.Single, DbType.Decimal
                Return DbType.Double

            Case DbType.Byte
                Return DbType.Int16

            Case DbType.Guid
                Return DbType.String
        End Select
		Return eType
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function ConvertToDbType(ByVal sVal As String, ByVal dbType As System.Data.DbType) As Object
        '---------------------------------------------------------------
        Dim obj As Object = DBNull.Value
        ' A Nothing value stays DBNull, and so does any type that matches none of the cases below,
        ' even when sVal holds text.
        If sVal IsNot Nothing Then
            ' The cast keeps the DbType's number and reads it as an SQLiteType, so a case matches
            ' only when the provider's member has that same number. Text that doesn't parse makes
            ' the Convert call throw, and nothing here catches it.
            Select Case CType(dbType, SQLiteType)
                Case SQLiteType.NVarChar
                    obj = Convert.ToString(sVal)

                Case SQLiteType.Binary
                    ' Binary values arrive as Base64 text; for example, "AQI=" gives the two bytes
                    ' 1 and 2.
                    obj = Convert.FromBase64String(sVal)

                Case SQLiteType.DateTime
                    ' DateTime and Double are parsed with the current culture, so text such as
                    ' "1,5" is read differently in different locales.
                    obj = Convert.ToDateTime(sVal)

                Case SQLiteType.Double
                    obj = Convert.ToDouble(sVal)

                Case SQLiteType.Int16
                    obj = Convert.ToInt16(sVal)

                Case SQLiteType.Int32
                    obj = Convert.ToInt32(sVal)

                Case SQLiteType.Int64
                    obj = Convert.ToInt64(sVal)
            End Select
        End If

        Return obj
    End Function


    '---------------------------------------------------------------
    Friend Overrides Function GetCreateTableSql(ByVal sTableName As String, ByVal lstColAttribs As List(Of ColumnAttributes)) As String
        '---------------------------------------------------------------
        Dim sb As New Text.StringBuilder
        sb.Append(My.Resources.SQLITE_CREATE_TABLE)
        sb.Append(sTableName)
        sb.Append(My.Resources.SQLITE_PAREN)
        ' k counts the columns already written, so the comma resource goes before every column
        ' except the first.
        Dim k As Integer = 0
        For Each colAttrib As ColumnAttributes In lstColAttribs
            If k > 0 Then
                sb.Append(My.Resources.SQLITE_COMMA)
            End If
            k += 1
            ' Brackets quote the column name so that spaces or keywords in it work; the table name
            ' above is added unquoted.
            sb.Append("["c)
            sb.Append(colAttrib.Name)
            sb.Append("]"c)
            sb.Append(" "c)
            sb.Append(colAttrib.DbType.ToUpper)

            ' After the upper-cased type come the primary key, autoincrement and not-null clauses,
            ' in that order, each only when its flag calls for it. For example, Id set as primary
            ' key, autoincrement and no nulls gives "[Id] INTEGER", then those three resources,
            ' then the CRLF resource.
            If colAttrib.PrimaryKey Then
                sb.Append(My.Resources.SQLITE_PRIMARY_KEY)
            End If

            If colAttrib.AutoIncrement Then
                sb.Append(My.Resources.SQLITE_AUTOINCREMENT)
            End If

            If colAttrib.AllowNulls = False Then
                sb.Append(My.Resources.SQLITE_NOT_NULL)
            End If
            sb.Append(My.Resources.SQLITE_CRLF)
        Next colAttrib
        ' An empty list gives only the header, the table name, the paren resource and this closing
        ' parenthesis.
        sb.Append(")"c)

        Return sb.ToString
    End Function
End Class
