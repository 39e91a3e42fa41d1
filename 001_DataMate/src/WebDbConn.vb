Imports System.Data.Common
Imports SqlWeb

''' <summary>
''' DbConn over a SqlWeb server: the statements run on the server's database through
''' SqlWeb.Connection, which answers at most MaxRows rows at a time; GetMoreRows fetches the next
''' ones. A web connection has no DbConnection of its own.
''' </summary>
Friend Class WebDbConn
    Inherits DbConn

    Private ReadOnly m_conn As Connection
    Private m_sConnStr As String
    Private m_nMaxRows As Integer
    Private m_bMoreRows As Boolean

    Friend Sub New(ByVal conn As Connection)
        m_conn = conn
        _dbType = DbConnectionType.SqlWeb
    End Sub

    Friend Overrides ReadOnly Property ConnectionString() As String
        Get
            Return m_sConnStr
        End Get
    End Property

    Friend Overrides ReadOnly Property DbConnection() As DbConnection
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' True when the server holds more rows of the last result.
    ''' </summary>
    Friend ReadOnly Property HasMoreRows() As Boolean
        Get
            Return m_bMoreRows
        End Get
    End Property

    ''' <summary>
    ''' Connects to the server that the host name, port and service path name (http, or https with
    ''' SSL), with the connection string as the server's DSN.
    ''' </summary>
    Friend Overrides Sub Open(ByVal connInfo As ConnectionInfo, ByVal bMustExist As Boolean)
        MyBase.Open(bMustExist)
        Dim info As WebConnectionInfo = DirectCast(connInfo, WebConnectionInfo)
        m_conn.Port = info.ServerPort
        m_conn.Timeout = info.Timeout
        If info.UseProxy Then
            m_conn.Proxy = New Net.IPAddress(info.ProxyAddress).ToString()
            m_conn.ProxyPort = info.ProxyPort
            m_conn.ProxyUser = info.ProxyUsername
            m_conn.ProxyPassword = info.ProxyPassword
        End If
        CheckReply(m_conn.Connect(info.Hostname, info.ServerPath, info.ConnStr, info.Database, If(info.UseAsp, ServerTypeEnum.ASP, ServerTypeEnum.PHP),
                                  info.Username, info.Password, info.HostUsername, info.HostPassword, info.UseSSL, info.UseProxy))
        m_sConnStr = info.ConnStr
        m_nMaxRows = info.MaxRows
        DatabaseName = info.Database
        Server = info.Hostname
        Username = info.Username
        Password = info.Password
        Timeout = info.Timeout
    End Sub

    ''' <summary>
    ''' A statement without a result set gives a table of one row with the rows it affected.
    ''' </summary>
    Friend Overrides Function Execute(ByVal sSql As String, ByVal bNonQuery As Boolean) As DataTable
        Dim r As Reply = CheckReply(m_conn.Execute(sSql, CmdTypeEnum.Text, m_nMaxRows))
        m_bMoreRows = r.MoreRows
        If bNonQuery Then Return Nothing
        If r.DataTable IsNot Nothing Then Return r.DataTable
        Dim dt As New DataTable()
        dt.Columns.Add(My.Resources.SQLWEB_RowsAffected, GetType(Integer))
        dt.Rows.Add(r.RowsAffected)
        Return dt
    End Function

    Friend Function GetMoreRows() As DataTable
        Dim r As Reply = CheckReply(m_conn.GetMoreRows(m_nMaxRows))
        m_bMoreRows = r.MoreRows
        Return r.DataTable
    End Function

    ''' <summary>
    ''' Web rows can't be written back, so dataAdapter comes back Nothing.
    ''' </summary>
    Friend Overrides Function EditTable(ByVal sTable As String, ByRef dataAdapter As DbDataAdapter) As DataTable
        dataAdapter = Nothing
        Return Execute(String.Format(TextRes.SqlGetCols, sTable), False)
    End Function

    Friend Overrides Function GetTables() As DataTable
        Return CheckReply(m_conn.QuerySchema(SchemaTypeEnum.Tables, Nothing, New String() {Nothing, Nothing, Nothing, TextRes.TABLE})).DataTable
    End Function

    Friend Overrides Function GetViews() As DataTable
        Return CheckReply(m_conn.QuerySchema(SchemaTypeEnum.Views, Nothing, Nothing)).DataTable
    End Function

    ''' <summary>
    ''' The server's COLUMNS rowset for the table, which ColumnAttributes reads.
    ''' </summary>
    Friend Overrides Function GetColumnSchema(ByVal sTable As String) As DataTable
        Return CheckReply(m_conn.QuerySchema(SchemaTypeEnum.Columns, Nothing, New String() {Nothing, Nothing, sTable})).DataTable
    End Function

    ''' <summary>
    ''' The server's errors surface as one exception with their texts.
    ''' </summary>
    Private Shared Function CheckReply(ByVal r As Reply) As Reply
        If r.Errors.Count > 0 Then
            Throw New Exception(String.Join(Environment.NewLine, r.Errors.Select(Function(err) err.Text)))
        End If
        Return r
    End Function
End Class
