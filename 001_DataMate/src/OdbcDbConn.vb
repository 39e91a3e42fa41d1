' Implements the DbConn operations over an ODBC connection: building a connection string, opening
' and closing, loading a table for editing, running SQL and reading table, view and column schema.
' Open must run before any call that uses m_cnOdbc, and Close sets it back to Nothing. Failures
' while building update commands or reading column schema are reported in a message box instead of
' being thrown, while Execute lets exceptions reach the caller.
Imports System.CodeDom.Compiler
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Globalization
Imports System.Windows.Forms

#If UseLocalizedResAssembly Then
Imports ResAssembly
#End If

Class OdbcDbConn
    Inherits DbConn

    Private m_cnOdbc As OdbcConnection

    ''' <summary>
    ''' Sets _dbType to ODBC; no connection exists until Open.
    ''' </summary>
    Friend Sub New()
        _dbType = DbConnectionType.ODBC
    End Sub

    Friend Overrides ReadOnly Property ConnectionString() As String
        Get
            Return GetOdbcConnStr2()
        End Get
    End Property

    ''' <summary>
    ''' The builder renders only the Driver pair, which TextRes.ConnStr6 receives as argument 0,
    ''' followed by Server, DatabaseName, Username and Password as arguments 1 to 4.
    ''' </summary>
    Private Function GetOdbcConnStr2() As String
        Dim builder As OdbcConnectionStringBuilder = New OdbcConnectionStringBuilder()
        builder.Driver = TextRes.DsnODBCfh

        Dim connStr As String = String.Format(TextRes.ConnStr6, builder.ToString(), Server, DatabaseName, Username, Password)
        Return connStr
    End Function

    Friend Overrides ReadOnly Property DbConnection() As DbConnection
        Get
            Return m_cnOdbc
        End Get
    End Property

    ''' <summary>
    ''' The connection string comes from connInfo, not from the ConnectionString property, and the
    ''' base Open receives only bMustExist. A newly created OdbcConnection is Closed, so the State
    ''' test leads straight to Open.
    ''' </summary>
    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        MyBase.Open(bMustExist)
        m_cnOdbc = New OdbcConnection(connInfo.ConnStr)

        If m_cnOdbc.State = ConnectionState.Closed Then
            m_cnOdbc.Open()
        End If
    End Sub

    Friend Overrides Sub Close()
        MyBase.Close()
        m_cnOdbc = Nothing
    End Sub

    Friend Overrides Function EditTable(ByVal sTable As String, ByRef dataAdapter As DbDataAdapter) As DataTable
        ' OdbcCommand refuses TableDirect, so the whole table is selected by name.
        Dim dbCmd As OdbcCommand = New OdbcCommand(String.Format(TextRes.SqlGetCols, sTable), m_cnOdbc)
        dataAdapter = New OdbcDataAdapter(dbCmd)
        ' When the command builder throws, the table is still filled and returned, but the ByRef
        ' dataAdapter is set to Nothing, which tells the caller no update commands exist.
        Dim bUnsupported As Boolean = False
        Try
            Dim dbCmdBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(CType(dataAdapter, OdbcDataAdapter))

            dataAdapter.UpdateCommand = dbCmdBuilder.GetUpdateCommand
            dataAdapter.InsertCommand = dbCmdBuilder.GetInsertCommand
            dataAdapter.DeleteCommand = dbCmdBuilder.GetDeleteCommand
        Catch ex As Exception
            bUnsupported = True
            MessageBox.Show(String.Format(TextRes.ErrExcelUpdatableTableUnsupported, sTable, ex.Message), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Dim dt As New DataTable(sTable)
        dt.Locale = CultureInfo.InvariantCulture
        dataAdapter.Fill(dt)
        If bUnsupported Then
            dataAdapter = Nothing
        End If
        Return dt
    End Function

    Friend Overrides Function Execute(ByVal sSql As String, ByVal bNonQuery As Boolean) As DataTable
        Dim dt As DataTable = Nothing

        ' Line breaks become spaces before the text is sent. A non-query returns Nothing; a query
        ' loads every row of the reader into a new DataTable.
        sSql = sSql.Replace(TextRes.NewLine, " ")
        Dim dbCmd As OdbcCommand = New OdbcCommand(sSql, m_cnOdbc)
        dbCmd.CommandType = CommandType.Text
        If bNonQuery Then
            dbCmd.ExecuteNonQuery()
        Else
            Dim dataReader As OdbcDataReader = dbCmd.ExecuteReader()
            dt = New DataTable
            dt.Load(dataReader)
        End If

        Return dt
    End Function

    Friend Overrides Function GetTables() As DataTable
        ' Catalog and schema restrictions come from TextRes and the table name is left Nothing, so
        ' every table matching that catalog and schema is listed.
        Return m_cnOdbc.GetSchema(TextRes.OdbcSchemaTables, New String() {TextRes.OdbcTableCatalog, TextRes.OdbcTableSchema, Nothing})
    End Function

    Friend Overrides Function GetViews() As DataTable
        Return m_cnOdbc.GetSchema(TextRes.OdbcSchemaViews, New String() {TextRes.OdbcViewCatalog, TextRes.OdbcViewSchema, Nothing})
    End Function


    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        Dim dt As DataTable = Nothing

        Try
            Dim sSql As String = String.Format(TextRes.SqlGetCols, sTable)
            Dim dbCmd As OdbcCommand = New OdbcCommand(sSql, Me.m_cnOdbc)
            ' KeyInfo asks the provider to include key and base-table details in the schema table.
            ' On failure the message is shown and Nothing is returned.
            Dim rdr As OdbcDataReader = dbCmd.ExecuteReader(CommandBehavior.KeyInfo)

            dt = rdr.GetSchemaTable
            rdr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return dt
    End Function

End Class
