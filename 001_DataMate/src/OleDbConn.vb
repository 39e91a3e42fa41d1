' Implements the DbConn operations over an OLE DB connection whose provider comes from
' TextRes.Jet. It follows the ODBC class: Open builds and opens m_cnOleDb from the caller's
' connection string, Close drops it, EditTable loads a whole table with generated update commands,
' Execute runs SQL text, and the schema methods list tables, views and columns. Every member
' except ConnectionString needs Open to have run first.
Imports System.CodeDom.Compiler
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Windows.Forms

#If UseLocalizedResAssembly Then
Imports ResAssembly
#End If

Class OleDbConn
    Inherits DbConn

    Private m_cnOleDb As OleDbConnection

    Friend Overrides ReadOnly Property ConnectionString() As String
        Get
            Return GetOleDbConnStr2()
        End Get
    End Property

    ''' <summary>
    ''' The builder renders only the Provider pair; TextRes.ConnStr7 receives it as argument 0,
    ''' followed by Server, DatabaseName, Username and Password.
    ''' </summary>
    Private Function GetOleDbConnStr2() As String
        Dim builder As OleDbConnectionStringBuilder = New OleDbConnectionStringBuilder()
        builder.Provider = TextRes.Jet

        Dim connStr As String = String.Format(TextRes.ConnStr7, builder.ToString(), Server, DatabaseName, Username, Password)
        Return connStr
    End Function

    Friend Overrides ReadOnly Property DbConnection() As DbConnection
        Get
            Return m_cnOleDb
        End Get
    End Property

    ''' <summary>
    ''' Opens with connInfo.ConnStr rather than the ConnectionString property.
    ''' </summary>
    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        MyBase.Open(bMustExist)
        m_cnOleDb = New OleDbConnection(connInfo.ConnStr)

        If m_cnOleDb.State = ConnectionState.Closed Then
            m_cnOleDb.Open()
        End If
    End Sub

    Friend Overrides Sub Close()
        MyBase.Close()
        m_cnOleDb = Nothing
    End Sub

    Friend Overrides Function EditTable(ByVal sTable As String, ByRef dataAdapter As DbDataAdapter) As DataTable
        ' TableDirect lets the bare table name serve as the whole command, so every row and column
        ' of the table is read.
        Dim dbCmd As OleDbCommand = New OleDbCommand(sTable, m_cnOleDb)
        dbCmd.CommandType = CommandType.TableDirect
        dataAdapter = New OleDbDataAdapter(dbCmd)
        ' If the command builder throws, the table is still filled, but dataAdapter is returned as
        ' Nothing so no changes can be written back through it.
        Dim bUnsupported As Boolean = False
        Try
            Dim dbCmdBuilder As OleDbCommandBuilder = New OleDbCommandBuilder(CType(dataAdapter, OleDbDataAdapter))

            dataAdapter.UpdateCommand = dbCmdBuilder.GetUpdateCommand
            dataAdapter.InsertCommand = dbCmdBuilder.GetInsertCommand
            dataAdapter.DeleteCommand = dbCmdBuilder.GetDeleteCommand
        Catch ex As Exception
            bUnsupported = True
            MessageBox.Show(String.Format(TextRes.ErrOleDbUpdatableTableUnsupported, sTable, ex.Message), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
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

        ' Line breaks are flattened to spaces; a non-query returns Nothing, a query returns all
        ' rows read.
        sSql = sSql.Replace(TextRes.NewLine, " ")
        Dim dbCmd As OleDbCommand = New OleDbCommand(sSql, m_cnOleDb)
        dbCmd.CommandType = CommandType.Text
        If bNonQuery Then
            dbCmd.ExecuteNonQuery()
        Else
            Dim dataReader As OleDbDataReader = dbCmd.ExecuteReader()
            dt = New DataTable
            dt.Load(dataReader)
        End If

        Return dt
    End Function

    Friend Overrides Function GetTables() As DataTable
        ' The fourth restriction is the table type, so GetTables and GetViews read the same OLE DB
        ' Tables rowset, filtered by TextRes.TABLE or TextRes.VIEW.
        Return m_cnOleDb.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, TextRes.TABLE})
    End Function

    Friend Overrides Function GetViews() As DataTable
        Return m_cnOleDb.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, TextRes.VIEW})
    End Function

    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        Dim dt As DataTable = Nothing

        Try
            Dim sSql As String = String.Format(TextRes.SqlGetCols, sTable)
            Dim dbCmd As OleDbCommand = New OleDbCommand(sSql, Me.m_cnOleDb)
            ' KeyInfo adds key and base-table details to the schema table; on failure the message
            ' is shown and Nothing is returned.
            Dim rdr As OleDbDataReader = dbCmd.ExecuteReader(CommandBehavior.KeyInfo)

            dt = rdr.GetSchemaTable
            rdr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return dt
    End Function
End Class
