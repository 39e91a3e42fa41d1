' Wraps one SqlClient connection behind DbConn, so the tree and SQL windows can list, query and
' edit a SQL Server database. Open builds the SqlConnection from the ConnectionInfo string, and
' every other member runs its commands on that connection, so Open must come first. The catalog
' queries go through Execute, and DbView reads their names from the result. GetColumnSchema's
' schema table becomes the table node's Tag, which the table copy reuses.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Forms

''' <summary>
''' DbConn over a SQL Server database (System.Data.SqlClient).
''' </summary>
Class SqlServerDbConn
    Inherits DbConn

    Private m_cnSql As SqlConnection

    Friend Sub New()
        _dbType = DbConnectionType.SqlServer
    End Sub

    Friend Overrides ReadOnly Property ConnectionString() As String
        Get
            Return GetSqlConnStr()
        End Get
    End Property

    ''' <summary>
    ''' A negative timeout (an empty box) leaves the builder's default.
    ''' </summary>
    Private Function GetSqlConnStr() As String
        Dim builder As SqlConnectionStringBuilder = New SqlConnectionStringBuilder()
        builder.DataSource = Server
        builder.InitialCatalog = DatabaseName
        builder.UserID = Username
        builder.Password = Password
        ' Timeout -1 leaves Connect Timeout out of the string, so SqlClient's default of 15
        ' seconds applies. Timeout 30 gives Connect Timeout=30, and 0 means no limit.
        If Timeout >= 0 Then
            builder.ConnectTimeout = Timeout
        End If
        Return builder.ToString()
    End Function

    Friend Overrides ReadOnly Property DbConnection() As DbConnection
        Get
            Return m_cnSql
        End Get
    End Property

    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        MyBase.Open(bMustExist)
        ' The string comes from connInfo, not from the ConnectionString property built above, so
        ' the two may differ.
        m_cnSql = New SqlConnection(connInfo.ConnStr)

        ' A new SqlConnection starts Closed, so this opens it. A failed login throws out of Open
        ' and leaves m_cnSql closed.
        If m_cnSql.State = ConnectionState.Closed Then
            m_cnSql.Open()
        End If
    End Sub

    Friend Overrides Sub Close()
        MyBase.Close()
        ' Commands built after this get no connection until Open runs again.
        m_cnSql = Nothing
    End Sub

    ''' <summary>
    ''' Loads the whole table. SqlCommand has no TableDirect, so the table is selected by name. If
    ''' update commands cannot be built, a warning is shown and dataAdapter comes back Nothing,
    ''' marking the data as read-only.
    ''' </summary>
    Friend Overrides Function EditTable(ByVal sTable As String, ByRef dataAdapter As DbDataAdapter) As DataTable
        Dim dbCmd As SqlCommand = New SqlCommand(String.Format(TextRes.SqlGetCols, sTable), m_cnSql)
        dataAdapter = New SqlDataAdapter(dbCmd)
        Dim bUnsupported As Boolean = False
        Try
            ' The builder derives its commands from the select's key information. A table without
            ' a primary key makes it throw.
            Dim dbCmdBuilder As SqlCommandBuilder = New SqlCommandBuilder(CType(dataAdapter, SqlDataAdapter))

            dataAdapter.UpdateCommand = dbCmdBuilder.GetUpdateCommand
            dataAdapter.InsertCommand = dbCmdBuilder.GetInsertCommand
            dataAdapter.DeleteCommand = dbCmdBuilder.GetDeleteCommand
        Catch ex As Exception
            bUnsupported = True
            MessageBox.Show(String.Format(TextRes.ErrSqlUpdatableTableUnsupported, sTable, ex.Message), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Dim dt As New DataTable(sTable)
        dt.Locale = CultureInfo.InvariantCulture
        ' Fill runs even when the table is read-only, so the data still shows. The adapter is
        ' dropped only afterwards, because Fill needs it.
        dataAdapter.Fill(dt)
        If bUnsupported Then
            dataAdapter = Nothing
        End If
        Return dt
    End Function

    Friend Overrides Function Execute(ByVal sSql As String, ByVal bNonQuery As Boolean) As DataTable
        Dim dt As DataTable = Nothing

        ' Every CRLF becomes one space, so "SELECT *" CRLF "FROM T" runs as "SELECT * FROM T".
        sSql = sSql.Replace(TextRes.NewLine, " ")
        Dim dbCmd As SqlCommand = New SqlCommand(sSql, m_cnSql)
        dbCmd.CommandType = CommandType.Text
        If bNonQuery Then
            ' A non-query returns Nothing, not an empty table.
            dbCmd.ExecuteNonQuery()
        Else
            Dim dataReader As SqlDataReader = dbCmd.ExecuteReader()
            dt = New DataTable
            dt.Load(dataReader)
        End If

        Return dt
    End Function

    Friend Overrides Function GetTables() As DataTable
        Return Execute(TextRes.SqlGetTables, False)
    End Function

    Friend Overrides Function GetViews() As DataTable
        Return Execute(TextRes.SqlGetViews, False)
    End Function

    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        Dim dt As DataTable = Nothing

        Try
            Dim sSql As String = String.Format(TextRes.SqlGetCols, sTable)
            Dim dbCmd As SqlCommand = New SqlCommand(sSql, Me.m_cnSql)
            ' KeyInfo adds key and base-table details to the schema table. The reader is closed
            ' straight away because a connection without MARS allows only one open reader.
            Dim rdr As SqlDataReader = dbCmd.ExecuteReader(CommandBehavior.KeyInfo)

            dt = rdr.GetSchemaTable
            rdr.Close()
        Catch ex As Exception
            ' On failure Nothing is returned, and DbView stores it as the table node's Tag.
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return dt
    End Function
End Class
