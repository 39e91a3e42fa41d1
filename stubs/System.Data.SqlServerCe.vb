' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which can't be had here. A database
' file is a SQLite file, reached through the SQLite stand-in and so through Mono.Data.Sqlite; the
' INFORMATION_SCHEMA.TABLES view that SQL Server Compact's catalog queries name is answered from
' SQLite's own catalog. Only the members that SqlServerCeDbConn uses are here.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Devart.Data.SQLite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits SQLiteConnection

        Public Sub New(ByVal connectionString As String)
            MyBase.New(ToSqlite(connectionString, True))
        End Sub

        ''' <summary>
        ''' SQL Server Compact's Data Source names the file. Its Password encrypts the file, which
        ''' the system's SQLite can't do, so only the file is handed on. As in SQL Server Compact, a
        ''' missing file fails to open unless the engine creates it.
        ''' </summary>
        Friend Shared Function ToSqlite(ByVal connectionString As String, ByVal bFailIfMissing As Boolean) As String
            Dim ce As New DbConnectionStringBuilder()
            ce.ConnectionString = connectionString
            Dim bld As New SQLiteConnectionStringBuilder()
            bld.DataSource = CStr(ce("Data Source"))
            bld.FailIfMissing = bFailIfMissing
            Return bld.ToString()
        End Function
    End Class

    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly m_sConnStr As String

        Public Sub New(ByVal connectionString As String)
            m_sConnStr = connectionString
        End Sub

        ''' <summary>
        ''' Creates the empty database file.
        ''' </summary>
        Public Sub CreateDatabase()
            Dim conn As New SQLiteConnection(SqlCeConnection.ToSqlite(m_sConnStr, False))
            conn.Open()
            conn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits SQLiteCommand

        ''' <summary>
        ''' INFORMATION_SCHEMA.TABLES as SQLite's catalog gives it: user tables as TABLE, views as
        ''' VIEW.
        ''' </summary>
        Private Const CatalogTables As String = "(SELECT name AS TABLE_NAME, upper(type) AS TABLE_TYPE FROM sqlite_master " &
            "WHERE type IN ('table', 'view') AND substr(name, 1, 7) <> 'sqlite_')"

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            MyBase.New(commandText, connection)
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return MyBase.CommandText
            End Get
            Set(ByVal value As String)
                MyBase.CommandText = If(value Is Nothing, Nothing, Regex.Replace(value, "INFORMATION_SCHEMA\.TABLES", CatalogTables, RegexOptions.IgnoreCase))
            End Set
        End Property

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SqlCeDataReader
            Return New SqlCeDataReader(MyBase.ExecuteReader(behavior))
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqlCeParameter()
        End Function
    End Class

    Public Class SqlCeParameter
        Inherits SQLiteParameter

        Private m_eSqlType As SqlDbType = SqlDbType.NVarChar

        ''' <summary>
        ''' An Image parameter binds its bytes as a BLOB.
        ''' </summary>
        Public Property SqlDbType() As SqlDbType
            Get
                Return m_eSqlType
            End Get
            Set(ByVal value As SqlDbType)
                m_eSqlType = value
                If value = SqlDbType.Image Then
                    DbType = DbType.Binary
                End If
            End Set
        End Property
    End Class

    Public Class SqlCeDataReader
        Inherits SQLiteDataReader

        Friend Sub New(ByVal reader As DbDataReader)
            MyBase.New(reader)
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Inherits SQLiteDataAdapter

        Public Sub New(ByVal selectCommand As SqlCeCommand)
            MyBase.New(selectCommand)
        End Sub
    End Class

    Public Class SqlCeCommandBuilder
        Inherits SQLiteCommandBuilder

        Public Sub New(ByVal adapter As SqlCeDataAdapter)
            MyBase.New(adapter)
        End Sub
    End Class

End Namespace
