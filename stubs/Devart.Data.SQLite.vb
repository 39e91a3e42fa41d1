' Stand-in for Devart's SQLite provider (Devart.Data.SQLite). Every class hands its work on to
' Mono's Mono.Data.Sqlite, which runs on the system's libsqlite3. Only the members that RegDb and
' SqliteDbConn use are here.
Imports System.Data.Common
Imports MonoSqlite = Mono.Data.Sqlite

Namespace Devart.Data.SQLite

    ''' <summary>
    ''' The values equal the DbType numbers of the same names, since SqliteDbConn reads a DbType as a
    ''' SQLiteType. Text and NVarChar are strings, Blob is binary.
    ''' </summary>
    Public Enum SQLiteType
        Binary = DbType.Binary
        Blob = DbType.Binary
        DateTime = DbType.DateTime
        [Double] = DbType.Double
        Int16 = DbType.Int16
        Int32 = DbType.Int32
        Int64 = DbType.Int64
        Text = DbType.String
        NVarChar = DbType.String
    End Enum

    ''' <summary>
    ''' Writes Mono's keywords: Data Source, UseUTF16Encoding and FailIfMissing.
    ''' </summary>
    Public Class SQLiteConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        ''' <summary>
        ''' Reading DataSource, UTF16 or FailIfMissing before its key is set throws
        ''' ArgumentException in this stub, because the base builder's indexer rejects a keyword it
        ''' does not hold. A typed builder such as Devart's returns a default value instead.
        ''' </summary>
        Public Property DataSource() As String
            Get
                Return CStr(Me("Data Source"))
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property

        ''' <summary>
        ''' A file that SQLite creates while this is True is a UTF-16 database.
        ''' </summary>
        Public Property UTF16() As Boolean
            Get
                Return CBool(Me("UseUTF16Encoding"))
            End Get
            Set(ByVal value As Boolean)
                Me("UseUTF16Encoding") = value
            End Set
        End Property

        Public Property FailIfMissing() As Boolean
            Get
                Return CBool(Me("FailIfMissing"))
            End Get
            Set(ByVal value As Boolean)
                Me("FailIfMissing") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' This stub has only a constructor that takes the connection string, so New SQLiteConnection()
    ''' does not compile against it. Devart's connection, like other ADO.NET connections, also has a
    ''' parameterless constructor.
    ''' </summary>
    Public Class SQLiteConnection
        Inherits DbConnection

        Friend ReadOnly Inner As MonoSqlite.SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Inner = New MonoSqlite.SqliteConnection(connectionString)
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(ByVal value As String)
                Inner.ConnectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SQLiteCommand(Nothing, Me)
        End Function
    End Class

    Public Class SQLiteCommand
        Inherits DbCommand

        Friend ReadOnly Inner As New MonoSqlite.SqliteCommand()
        Private ReadOnly m_params As New SQLiteParameterCollection()
        Private m_conn As SQLiteConnection
        Private m_sText As String
        Private m_eType As CommandType = CommandType.Text

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SQLiteConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' Mono's command takes only text, so a TableDirect command becomes a SELECT of the whole
        ''' table it names.
        ''' </summary>
        Private Sub SetInnerText()
            Inner.CommandText = If(m_eType = CommandType.TableDirect, "SELECT * FROM [" & m_sText & "]", m_sText)
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return m_sText
            End Get
            Set(ByVal value As String)
                m_sText = value
                SetInnerText()
            End Set
        End Property

        Public Overrides Property CommandType() As CommandType
            Get
                Return m_eType
            End Get
            Set(ByVal value As CommandType)
                m_eType = value
                SetInnerText()
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(ByVal value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return Inner.DesignTimeVisible
            End Get
            Set(ByVal value As Boolean)
                Inner.DesignTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        Public Shadows Property Connection() As SQLiteConnection
            Get
                Return m_conn
            End Get
            Set(ByVal value As SQLiteConnection)
                m_conn = value
                Inner.Connection = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return m_conn
            End Get
            Set(ByVal value As DbConnection)
                Connection = DirectCast(value, SQLiteConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return Inner.Transaction
            End Get
            Set(ByVal value As DbTransaction)
                Inner.Transaction = DirectCast(value, MonoSqlite.SqliteTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return m_params
            End Get
        End Property

        Public Shadows ReadOnly Property Parameters() As SQLiteParameterCollection
            Get
                Return m_params
            End Get
        End Property

        ''' <summary>
        ''' Hands the parameters, with their types and current values, on to Mono's command.
        ''' </summary>
        Private Function Bound() As MonoSqlite.SqliteCommand
            Inner.Parameters.Clear()
            For Each p As DbParameter In m_params
                Inner.Parameters.Add(New MonoSqlite.SqliteParameter(p.ParameterName, p.DbType) With {.Value = p.Value})
            Next
            Return Inner
        End Function

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
            Inner.Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Bound().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Bound().ExecuteScalar()
        End Function

        Public Shadows Function ExecuteReader() As SQLiteDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As SQLiteDataReader
            Return New SQLiteDataReader(Bound().ExecuteReader(behavior))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SQLiteParameter()
        End Function
    End Class

    ''' <summary>
    ''' Holds a command's parameters; the command binds them to Mono's statement when it runs.
    ''' </summary>
    Public Class SQLiteParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly m_list As New List(Of DbParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal dbType As SQLiteType, ByVal size As Integer) As SQLiteParameter
            Dim p As New SQLiteParameter()
            p.ParameterName = parameterName
            p.DbType = CType(dbType, DbType)
            p.Size = size
            m_list.Add(p)
            Return p
        End Function

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return m_list
            End Get
        End Property

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            m_list.Add(DirectCast(value, DbParameter))
            Return m_list.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each value As Object In values
                Add(value)
            Next
        End Sub

        Public Overrides Sub Clear()
            m_list.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return m_list.Contains(TryCast(value, DbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(m_list, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return m_list.GetEnumerator()
        End Function

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return m_list.IndexOf(TryCast(value, DbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return m_list.FindIndex(Function(p) p.ParameterName = parameterName)
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            m_list.Insert(index, DirectCast(value, DbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            m_list.Remove(TryCast(value, DbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            m_list.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            m_list.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return m_list(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return m_list(IndexOf(parameterName))
        End Function

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            m_list(index) = value
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            m_list(IndexOf(parameterName)) = value
        End Sub
    End Class

    Public Class SQLiteParameter
        Inherits DbParameter

        ''' <summary>
        ''' The type does not follow Value here. A parameter that is given only a value keeps
        ''' DbType.String, and Bound passes that type to Mono. ResetDbType also always returns it to
        ''' String. Devart's parameter, like the common ADO.NET parameters, infers the type from the
        ''' value until a type is set.
        ''' </summary>
        Public Overrides Property DbType() As DbType = DbType.String
        Public Overrides Property Direction() As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable() As Boolean
        Public Overrides Property ParameterName() As String
        Public Overrides Property SourceColumn() As String
        Public Overrides Property SourceColumnNullMapping() As Boolean
        Public Overrides Property SourceVersion() As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Size() As Integer
        Public Overrides Property Value() As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub
    End Class

    Public Class SQLiteDataAdapter
        Inherits DbDataAdapter

        ''' <summary>
        ''' Only this constructor exists in the stub. Devart's adapter, like other DbDataAdapters,
        ''' also has a parameterless constructor and one that takes the SQL text and a connection.
        ''' </summary>
        Public Sub New(ByVal selectCommand As SQLiteCommand)
            Me.SelectCommand = selectCommand
        End Sub
    End Class

    ''' <summary>
    ''' Mono's builder works on its own adapter over the same inner command. The commands it
    ''' returns run on the inner connection.
    ''' </summary>
    Public Class SQLiteCommandBuilder
        Private ReadOnly m_builder As MonoSqlite.SqliteCommandBuilder

        Public Sub New(ByVal adapter As SQLiteDataAdapter)
            ' The caller's adapter is never linked to this builder. Its Update gets no generated
            ' commands unless they are fetched from here and assigned to it, and without them
            ' DbDataAdapter throws on a changed row. Devart's builder derives from
            ' DbCommandBuilder, so it hooks the adapter and Update builds the commands itself.
            m_builder = New MonoSqlite.SqliteCommandBuilder(New MonoSqlite.SqliteDataAdapter(DirectCast(adapter.SelectCommand, SQLiteCommand).Inner))
        End Sub

        Public Function GetUpdateCommand() As DbCommand
            ' This and the two methods below return Mono's SqliteCommand, not this file's
            ' SQLiteCommand, so a cast to SQLiteCommand fails. Devart's builder returns its own
            ' SQLiteCommand.
            Return m_builder.GetUpdateCommand()
        End Function

        Public Function GetInsertCommand() As DbCommand
            Return m_builder.GetInsertCommand()
        End Function

        Public Function GetDeleteCommand() As DbCommand
            Return m_builder.GetDeleteCommand()
        End Function
    End Class

    Public Class SQLiteDataReader
        Inherits DbDataReader

        Private ReadOnly m_rdr As DbDataReader

        Friend Sub New(ByVal reader As DbDataReader)
            m_rdr = reader
        End Sub

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return m_rdr.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                Return m_rdr.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                Return m_rdr.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return m_rdr.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return m_rdr.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return m_rdr(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return m_rdr(name)
            End Get
        End Property

        Public Overrides Sub Close()
            m_rdr.Close()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            Return m_rdr.GetSchemaTable()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return m_rdr.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return m_rdr.Read()
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return m_rdr.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return m_rdr.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_rdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return m_rdr.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_rdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return m_rdr.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return m_rdr.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return m_rdr.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return m_rdr.GetDouble(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return m_rdr.GetEnumerator()
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return m_rdr.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return m_rdr.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return m_rdr.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return m_rdr.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return m_rdr.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return m_rdr.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return m_rdr.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return m_rdr.GetOrdinal(name)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return m_rdr.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return m_rdr.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return m_rdr.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return m_rdr.IsDBNull(ordinal)
        End Function
    End Class

End Namespace
