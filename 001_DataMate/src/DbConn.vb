' Serves as the shared base for database connections: it holds the connection settings, and
' derived classes supply the live DbConnection, the connection string and the query and schema
' operations. The base class turns column descriptions into CREATE TABLE text. It maps type names
' to DbType and CLR types, and converts strings into typed values for parameters. The protected
' Open overload always closes any current connection before it checks that a file database exists.
' Close and Open both reach the provider only through the abstract DbConnection property.
Imports System.Data.Common
Imports System.IO
Imports System.Text

Friend MustInherit Class DbConn

    ''' <summary>
    ''' Plain settings fields shared with derived classes. DatabaseName is read back as a file path
    ''' when checking file-based databases.
    ''' </summary>
    Protected _sConnName As String
    Protected _sDatabase As String
    Protected _sServer As String
    Protected _sUsername As String
    Protected _sPassword As String
    Protected _nTimeout As Integer
    ''' <summary>
    ''' Chooses whether the protected Open performs the file-existence check; derived classes are
    ''' expected to set it, as nothing here assigns it.
    ''' </summary>
    Protected _dbType As DbConnectionType


    #Region "** Methods: Public/Internal"

    ''' <summary>
    ''' Returns only the database name, so lists or combo boxes holding these objects show that
    ''' name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DatabaseName
    End Function

    Friend MustOverride Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
    Friend MustOverride Function Execute(ByVal sSql As String, ByVal bNonQuery As Boolean) As DataTable
    Friend MustOverride Function EditTable(ByVal sSql As String, ByRef dataAdapter As DbDataAdapter) As DataTable
    Friend MustOverride Function GetTables() As DataTable
    Friend MustOverride Function GetViews() As DataTable
    Friend MustOverride Function GetColumnSchema(ByVal sTable As String) As DataTable

    ''' <summary>
    ''' Calls Close first, so reopening never leaves an earlier connection open. The existence check
    ''' applies only to Sqlite and SqlServerCe, where DatabaseName is treated as a file path. For
    ''' server types, or when bMustExist is False, nothing is checked and no error is raised here.
    ''' </summary>
    Protected Overridable Sub Open(ByVal bMustExist As Boolean)
        Close()

        If (bMustExist) Then
            If (_dbType = DbConnectionType.Sqlite OrElse _dbType = DbConnectionType.SqlServerCe) Then
                ' if connecting to a file-based database that doesn't exist, throw an exception 
                If Not File.Exists(DatabaseName) Then
                    Throw New Exception(My.Resources.Msg_DbNoExist)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swallows every exception, so it can be called on a half-built or broken connection. It
    ''' closes only a connection whose state is Open, and a Nothing DbConnection is ignored.
    ''' </summary>
    Friend Overridable Sub Close()
        Try
            If (Not DbConnection Is Nothing) Then
                If (DbConnection.State = ConnectionState.Open) Then
                    DbConnection.Close()
                End If
            End If
        Catch
        End Try
    End Sub

    Friend Overridable Function GetDbTypes() As String()
        ' These are the names offered for new columns. CHAR, NCHAR, VARCHAR, NVARCHAR, BINARY and
        ' VARBINARY get a length suffix in GetCreateTableSql.
        Return New String() {"CHAR", "NCHAR", _
                             "VARCHAR", "NVARCHAR", _
                             "BINARY", "VARBINARY", _
                             "TINYINT", "SMALLINT", _
                             "INTEGER", "BIGINT", _
                             "REAL", "FLOAT", _
                             "DOUBLE PRECISION", "NUMERIC", _
                             "SMALLMONEY", "MONEY", _
                             "DECIMAL", _
                             "DATE", "DATETIME", _
                             "SMALLDATETIME", "TIMESTAMP", _
                             "GUID", "UNIQUEIDENTIFIER", _
                             "CHARACTER", "VARYING CHARACTER", _
                             "NATIONAL CHARACTER", _
                             "NATIONAL VARYING CHARACTER"}
    End Function

    ''' <summary>
    ''' Builds the statement by plain concatenation. The table name goes in as given, while each
    ''' column name is wrapped in brackets. For example, Id INTEGER primary key identity not-null
    ''' and Name varchar length 50 nullable give CREATE TABLE T ([Id] INTEGER PRIMARY KEY
    ''' AUTOINCREMENT NOT NULL, [Name] VARCHAR(50)). An empty list yields CREATE TABLE T ().
    ''' </summary>
    Friend Overridable Function GetCreateTableSql(ByVal sTableName As String, ByVal lstColAttribs As List(Of ColumnAttributes)) As String
        Dim sbSql As New StringBuilder()

        sbSql.Append("CREATE TABLE ")
        sbSql.Append(sTableName)
        sbSql.Append(" (")

        ' Counts columns emitted so far; the separator logic depends on it.
        Dim i As Integer = 0
        For Each ca As ColumnAttributes In lstColAttribs
            ' Equivalent to i > 0, so a comma goes before every column except the first.
            If (i + 1 > 1) Then
                sbSql.Append(", ")
            End If

            sbSql.Append("[")
            sbSql.Append(ca.Name)
            sbSql.Append("]")
            sbSql.Append(" ")
            ' The type name is upper-cased in the output, whatever case the caller used.
            sbSql.Append(ca.DbType.ToUpper())

            ' The comparisons ignore case, so varchar and VARCHAR both get a length suffix.
            ' VARCHARN is included even though GetDbTypes does not offer it.
            If (((String.Compare(ca.DbType, "CHAR", True) = 0) OrElse _
                (String.Compare(ca.DbType, "NCHAR", True) = 0) OrElse _
                (String.Compare(ca.DbType, "VARCHAR", True) = 0) OrElse _
                (String.Compare(ca.DbType, "NVARCHAR", True) = 0) OrElse _
                (String.Compare(ca.DbType, "VARCHARN", True) = 0)) OrElse _
                (String.Compare(ca.DbType, "BINARY", True) = 0) OrElse _
                (String.Compare(ca.DbType, "VARBINARY", True) = 0)) Then
                sbSql.Append("(")
                sbSql.Append(ca.Length.ToString())
                sbSql.Append(")")
            End If

            If (ca.PrimaryKey) Then
                sbSql.Append(" PRIMARY KEY")
            End If
            ' Either flag produces the same AUTOINCREMENT keyword; setting both still emits it
            ' once.
            If (ca.Identity OrElse ca.AutoIncrement) Then
                sbSql.Append(" AUTOINCREMENT")
            End If
            ' Nullable columns get no NULL keyword, leaving nullability to the database default.
            If (Not ca.AllowNulls) Then
                sbSql.Append(" NOT NULL")
            End If

            i += 1
        Next

        sbSql.Append(")")

        Return sbSql.ToString()
    End Function

    ''' <summary>
    ''' Upper-cases the name first, so matching ignores case. A Nothing argument throws
    ''' NullReferenceException at ToUpper. Several spellings such as NVARCHARMAX, NVARCHAR() and
    ''' CHARN all map to String.
    ''' </summary>
    Friend Overridable Function GetDbTypeFromFieldType(ByVal sDbType As String) As DbType
        Select Case sDbType.ToUpper()
            Case "BIGINT" : Return DbType.Int64
            Case "BINARY" : Return DbType.Binary
            Case "BLOB" : Return DbType.Binary
            Case "CHAR" : Return DbType.String
            Case "CHARACTER" : Return DbType.String
            Case "CLOB" : Return DbType.String
            Case "DATE" : Return DbType.DateTime
            Case "DATETIME" : Return DbType.DateTime
            Case "DATETIME_INTERVAL_CODE" : Return DbType.Int16
            Case "DECIMAL" : Return DbType.Decimal
            Case "DOUBLE PRECISION" : Return DbType.Double
            Case "FLOAT" : Return DbType.Double
            Case "GUID" : Return DbType.Guid
            Case "INTEGER" : Return DbType.Int32
            Case "MONEY" : Return DbType.Decimal
            Case "NCHAR" : Return DbType.String
            Case "NTEXT" : Return DbType.String
            Case "NUMERIC" : Return DbType.Decimal
            Case "NVARCHAR" : Return DbType.String
            Case "NVARCHARMAX" : Return DbType.String
            Case "NVARCHARN" : Return DbType.String
            Case "NVARCHAR()" : Return DbType.String
            Case "NUMBER" : Return DbType.Decimal
            Case "REAL" : Return DbType.Single
            Case "SMALLDATETIME" : Return DbType.DateTime
            Case "SMALLINT" : Return DbType.Int16
            Case "SMALLMONEY" : Return DbType.Decimal
            Case "TEXT" : Return DbType.String
            Case "TIME" : Return DbType.DateTime
            Case "TIMESTAMP" : Return DbType.DateTime
            Case "TINYINT" : Return DbType.Byte
            Case "UNIQUEIDENTIFIER" : Return DbType.Guid
            Case "VARCHAR" : Return DbType.String
            Case "VARCHARMAX" : Return DbType.String
            Case "VARCHARN" : Return DbType.String
            Case "VARCHAR()" : Return DbType.String
            Case "NCHARN" : Return DbType.String
            Case "NCHAR()" : Return DbType.String
            Case "CHARN" : Return DbType.String
            Case "CHAR()" : Return DbType.String
            Case "SHORT" : Return DbType.Int16
            Case "INT64" : Return DbType.Int64
            Case "CURRENCY" : Return DbType.Decimal
            Case "LOGICAL" : Return DbType.Boolean
            Case "LOGICAL1" : Return DbType.Boolean

            ' Any unrecognised name falls back to String rather than failing, so parameters for
            ' unknown types are sent as text.
            Case Else
                Return DbType.String
        End Select
    End Function

    ''' <summary>
    ''' Mirrors GetDbTypeFromFieldType entry for entry but returns CLR types, for example TINYINT
    ''' gives Byte and REAL gives Single. When adding a type name, update both tables so the two
    ''' stay consistent.
    ''' </summary>
    Friend Overridable Function GetTypeFromFieldType(ByVal sDbType As String) As System.Type
        Select Case sDbType.ToUpper()
            Case "BIGINT" : Return GetType(Int64)
            Case "BINARY" : Return GetType(Byte())
            Case "BLOB" : Return GetType(Byte())
            Case "CHAR" : Return GetType(String)
            Case "CHARACTER" : Return GetType(String)
            Case "CLOB" : Return GetType(String)
            Case "DATE" : Return GetType(Date)
            Case "DATETIME" : Return GetType(Date)
            Case "DATETIME_INTERVAL_CODE" : Return GetType(Int16)
            Case "DECIMAL" : Return GetType(Decimal)
            Case "DOUBLE PRECISION" : Return GetType(Double)
            Case "FLOAT" : Return GetType(Double)
            Case "GUID" : Return GetType(Guid)
            Case "INTEGER" : Return GetType(Int32)
            Case "MONEY" : Return GetType(Decimal)
            Case "NCHAR" : Return GetType(String)
            Case "NTEXT" : Return GetType(String)
            Case "NUMERIC" : Return GetType(Decimal)
            Case "NVARCHAR" : Return GetType(String)
            Case "NVARCHARMAX" : Return GetType(String)
            Case "NVARCHARN" : Return GetType(String)
            Case "NVARCHAR()" : Return GetType(String)
            Case "NUMBER" : Return GetType(Decimal)
            Case "REAL" : Return GetType(Single)
            Case "SMALLDATETIME" : Return GetType(Date)
            Case "SMALLINT" : Return GetType(Int16)
            Case "SMALLMONEY" : Return GetType(Decimal)
            Case "TEXT" : Return GetType(String)
            Case "TIME" : Return GetType(Date)
            Case "TIMESTAMP" : Return GetType(Date)
            Case "TINYINT" : Return GetType(Byte)
            Case "UNIQUEIDENTIFIER" : Return GetType(Guid)
            Case "VARCHAR" : Return GetType(String)
            Case "VARCHARMAX" : Return GetType(String)
            Case "VARCHARN" : Return GetType(String)
            Case "VARCHAR()" : Return GetType(String)
            Case "NCHARN" : Return GetType(String)
            Case "NCHAR()" : Return GetType(String)
            Case "CHARN" : Return GetType(String)
            Case "CHAR()" : Return GetType(String)
            Case "SHORT" : Return GetType(Int16)
            Case "INT64" : Return GetType(Int64)
            Case "CURRENCY" : Return GetType(Decimal)
            Case "LOGICAL" : Return GetType(Boolean)
            Case "LOGICAL1" : Return GetType(Boolean)

            ' Unknown names become String here too, matching the DbType fallback.
            Case Else
                Return GetType(String)
        End Select
    End Function

    ''' <summary>
    ''' Returns DBNull.Value for a Nothing string, and also for any DbType not listed below, such as
    ''' Currency or SByte. Parsing failures from Convert or Guid propagate to the caller. For
    ''' example, "42" with DbType.Int32 returns the boxed Integer 42.
    ''' </summary>
    Friend Overridable Function ConvertToDbType(ByVal sVal As String, ByVal targetDbType As DbType) As Object
        Dim result As Object = DBNull.Value

        If Not sVal Is Nothing Then
            Select Case targetDbType
                Case DbType.String : result = Convert.ToString(sVal)
                ' Binary values must arrive as Base64 text; any other string throws
                ' FormatException.
                Case DbType.Binary : result = Convert.FromBase64String(sVal)
                Case DbType.Boolean : result = Convert.ToBoolean(sVal)
                Case DbType.Byte : result = Convert.ToByte(sVal)
                ' Date, DateTime and Time all become a DateTime; Time keeps the date part that the
                ' parser supplies.
                Case DbType.Date : result = Convert.ToDateTime(sVal)
                Case DbType.DateTime : result = Convert.ToDateTime(sVal)
                Case DbType.Decimal : result = Convert.ToDecimal(sVal)
                Case DbType.Double : result = Convert.ToDouble(sVal)
                Case DbType.Guid : result = New Guid(sVal)
                Case DbType.Int16 : result = Convert.ToInt16(sVal)
                Case DbType.Int32 : result = Convert.ToInt32(sVal)
                Case DbType.Int64 : result = Convert.ToInt64(sVal)
                Case DbType.Single : result = Convert.ToSingle(sVal)
                Case DbType.Time : result = Convert.ToDateTime(sVal)
                Case DbType.UInt16 : result = Convert.ToUInt16(sVal)
                Case DbType.UInt32 : result = Convert.ToUInt32(sVal)
                Case DbType.UInt64 : result = Convert.ToUInt64(sVal)
            End Select
        End If

        Return result
    End Function

    ''' <summary>
    ''' Derives the parameter type from the column's type name through the same mapping, so an
    ''' unknown type name gives a String parameter. Only DbType and IsNullable are set; the value is
    ''' left to the caller.
    ''' </summary>
    Friend Overridable Sub SetupDbParameter(ByVal dbParam As DbParameter, ByVal colAttribs As ColumnAttributes)
        dbParam.DbType = GetDbTypeFromFieldType(colAttribs.DbType)
        dbParam.IsNullable = colAttribs.AllowNulls
    End Sub

    #End Region


    #Region "** Properties"

    ''' <summary>
    ''' Read-only here; the value comes from _dbType, which derived classes set.
    ''' </summary>
    Friend ReadOnly Property ConnectionType() As DbConnectionType
        Get
            Return _dbType
        End Get
    End Property

    ''' <summary>
    ''' Supplied by each provider-specific subclass; Close relies on it and tolerates Nothing.
    ''' </summary>
    Friend MustOverride ReadOnly Property DbConnection() As DbConnection
    Friend MustOverride ReadOnly Property ConnectionString() As String

    Friend Property ConnectionName() As String
        Get
            Return _sConnName
        End Get

        Set(ByVal Value As String)
            _sConnName = Value
        End Set
    End Property

    ''' <summary>
    ''' Also used by ToString and, for Sqlite and SqlServerCe, checked as a file path on Open.
    ''' </summary>
    Friend Property DatabaseName() As String
        Get
            Return _sDatabase
        End Get

        Set(ByVal Value As String)
            _sDatabase = Value
        End Set
    End Property

    Friend Property Server() As String
        Get
            Return _sServer
        End Get

        Set(ByVal Value As String)
            _sServer = Value
        End Set
    End Property

    Friend Property Username() As String
        Get
            Return _sUsername
        End Get

        Set(ByVal Value As String)
            _sUsername = Value
        End Set
    End Property

    Friend Property Password() As String
        Get
            Return _sPassword
        End Get

        Set(ByVal Value As String)
            _sPassword = Value
        End Set
    End Property

    Friend Property Timeout() As Integer
        Get
            Return _nTimeout
        End Get

        Set(ByVal Value As Integer)
            _nTimeout = Value
        End Set
    End Property

    #End Region
End Class
