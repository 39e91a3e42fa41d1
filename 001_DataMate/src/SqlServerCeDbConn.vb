' Implements the DbConn operations for a SQL Server Compact database file. Open can first create
' the file when it is missing and the caller does not require it to exist; the other calls then
' use m_cnCeg until Close releases it. Unlike the ODBC and OLE DB classes, tables and views are
' listed by running SQL through Execute, queries are filled through a data adapter, and
' SetupDbParameter also maps image columns to SqlDbType.Image.
Imports System.CodeDom.Compiler
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlServerCe
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms

#If UseLocalizedResAssembly Then
Imports ResAssembly
#End If

Class SqlServerCeDbConn
    Inherits DbConn

    Private m_cnCeg As SqlCeConnection

    Friend Overrides ReadOnly Property ConnectionString() As String
        Get
            Return GetCegConnStr1()
        End Get
    End Property

    ''' <summary>
    ''' Only DatabaseName and Password go into TextRes.ConnStr5, as arguments 0 and 1; Server and
    ''' Username are not part of this string.
    ''' </summary>
    Private Function GetCegConnStr1() As String
        Return String.Format(TextRes.ConnStr5, DatabaseName, Password)
    End Function

    Friend Overrides ReadOnly Property DbConnection() As DbConnection
        Get
            Return m_cnCeg
        End Get
    End Property

    ''' <summary>
    ''' Shows only the file name of DatabaseName, keeping its extension and dropping the folder, so
    ''' folder\sales.sdf displays as sales.sdf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return System.IO.Path.GetFileName(Me.DatabaseName)
    End Function

    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        MyBase.Open(bMustExist)

        ' With bMustExist False and no file at DatabaseName, SqlCeEngine creates an empty database
        ' from the same connection string before the connection opens; with bMustExist True a
        ' missing file is not created here.
        If Not bMustExist AndAlso Not File.Exists(DatabaseName) Then
            Dim engine As SqlCeEngine = New SqlCeEngine(connInfo.ConnStr)
            engine.CreateDatabase()
            engine.Dispose()
        End If

        m_cnCeg = New SqlCeConnection(connInfo.ConnStr)

        If m_cnCeg.State = ConnectionState.Closed Then
            m_cnCeg.Open()
        End If
    End Sub

    Friend Overrides Sub Close()
        MyBase.Close()

        m_cnCeg = Nothing
    End Sub


    Friend Overrides Function EditTable(ByVal sTable As String, ByRef dataAdapter As DbDataAdapter) As DataTable
        ' TableDirect reads the named table whole; if the command builder then throws, the table
        ' is still filled but dataAdapter comes back as Nothing.
        Dim dbCmd As SqlCeCommand = New SqlCeCommand(sTable, m_cnCeg)
        dbCmd.CommandType = CommandType.TableDirect
        dataAdapter = New SqlCeDataAdapter(dbCmd)
        Dim bUnsupported As Boolean = False
        Try
            Dim dbCmdBuilder As SqlCeCommandBuilder = New SqlCeCommandBuilder(CType(dataAdapter, SqlCeDataAdapter))

            dataAdapter.UpdateCommand = dbCmdBuilder.GetUpdateCommand
            dataAdapter.InsertCommand = dbCmdBuilder.GetInsertCommand
            dataAdapter.DeleteCommand = dbCmdBuilder.GetDeleteCommand
        Catch ex As Exception
            bUnsupported = True
            MessageBox.Show(String.Format(TextRes.ErrCegUpdatableTableUnsupported, sTable, ex.Message), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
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

        ' Line breaks become spaces; queries are filled through a SqlCeDataAdapter rather than a
        ' reader, and a non-query returns Nothing.
        sSql = sSql.Replace(TextRes.NewLine, " ")
        Dim dbCmd As SqlCeCommand = New SqlCeCommand(sSql, m_cnCeg)
        dbCmd.CommandType = CommandType.Text
        If bNonQuery Then
            dbCmd.ExecuteNonQuery()
        Else
            Dim dataAdapter As DbDataAdapter = New SqlCeDataAdapter(dbCmd)
            dt = New DataTable()
            dataAdapter.Fill(dt)
        End If

        Return dt
    End Function

    Friend Overrides Function GetTables() As DataTable
        ' Tables and views come from SQL held in TextRes, run as queries through Execute, so the
        ' returned columns follow that SQL rather than a provider schema collection.
        Return Execute(TextRes.SqlCegGetTables, False)
    End Function

    Friend Overrides Function GetViews() As DataTable
        Return Execute(TextRes.SqlCegGetViews, False)
    End Function

    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        Dim dt As DataTable = Nothing

        Try
            Dim sSql As String = String.Format(TextRes.SqlGetCols, sTable)
            Dim dbCmd As SqlCeCommand = New SqlCeCommand(sSql, Me.m_cnCeg)
            Dim rdr As SqlCeDataReader = dbCmd.ExecuteReader(CommandBehavior.KeyInfo)

            dt = rdr.GetSchemaTable
            rdr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' The generic DbType comes from GetDbTypeFromFieldType; for a SqlCeParameter, a column whose
    ''' upper-cased type equals TextRes.TypeImage is also given SqlDbType.Image, while other types
    ''' keep only the generic mapping.
    ''' </summary>
    Friend Overrides Sub SetupDbParameter(ByVal dbParam As DbParameter, ByVal colAttribs As ColumnAttributes)
        dbParam.DbType = GetDbTypeFromFieldType(colAttribs.DbType)

        Dim p As SqlCeParameter = TryCast(dbParam, SqlCeParameter)
        If p IsNot Nothing Then
            Select Case colAttribs.DbType.ToUpper()
                Case TextRes.TypeImage
                    p.SqlDbType = SqlDbType.Image
            End Select
        End If
    End Sub

End Class
