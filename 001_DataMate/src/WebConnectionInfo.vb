''' <summary>
''' Extends a connection entry with host, port, proxy and protocol settings for a web connection.
''' Clear, Assign and Equals each call the base version first and then handle the extra fields.
''' GetHashCode reuses the base hash of the name alone, which stays consistent because equal entries
''' have names that match ignoring case.
''' </summary>
Class WebConnectionInfo
    Inherits ConnectionInfo

    Friend Sub New(ByVal sConnName As String)
        MyBase.New()
        ' Clear resets everything, including ConnName, so the name is assigned after it; Nothing
        ' becomes an empty string.
        Me.Clear(False)
        Me.ConnName = If(sConnName Is Nothing, "", sConnName)
    End Sub

    ''' <summary>
    ''' Defaults are port 80, no proxy, proxy port and address 0, ASP on, SSL off and MaxRows 1000.
    ''' </summary>
    Friend Overrides Sub Clear(ByVal bKeepId As Boolean)
        MyBase.Clear(bKeepId)
        Me.Hostname = ""
        Me.ServerPath = ""
        Me.HostUsername = ""
        Me.HostPassword = ""

        Me.UseProxy = False
        Me.ServerPort = WebConnectionInfo.DEF_PORT
        Me.ProxyPort = 0
        Me.Timeout = ConnectionInfo.DEF_TIMEOUT
        Me.MaxRows = WebConnectionInfo.DEF_MAXROWS
        Me.ProxyAddress = 0
        Me.ProxyUsername = ""
        Me.ProxyPassword = ""

        Me.UseAsp = True
        Me.UseSSL = False
    End Sub

    ''' <summary>
    ''' It overloads rather than overrides, so it runs only when the argument is typed
    ''' WebConnectionInfo. A ConnectionInfo argument reaches the base Assign and copies only the
    ''' shared fields.
    ''' </summary>
    Friend Overloads Sub Assign(ByVal conn As WebConnectionInfo)
        MyBase.Assign(conn)
        Me.Hostname = conn.Hostname
        Me.ServerPath = conn.ServerPath
        Me.HostUsername = conn.HostUsername
        Me.HostPassword = conn.HostPassword

        Me.UseProxy = conn.UseProxy
        Me.UseAsp = conn.UseAsp
        Me.UseSSL = conn.UseSSL

        Me.ServerPort = conn.ServerPort
        Me.ProxyPort = conn.ProxyPort
        Me.MaxRows = conn.MaxRows
        Me.ProxyAddress = conn.ProxyAddress
        Me.ProxyUsername = conn.ProxyUsername
        Me.ProxyPassword = conn.ProxyPassword
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If
        If Object.ReferenceEquals(Me, obj) Then
            Return True
        End If
        If Me.GetType IsNot obj.GetType Then
            Return False
        End If

        Dim o As WebConnectionInfo = TryCast(obj, WebConnectionInfo)

        ' The base comparison covers the shared fields; the extra strings also compare
        ' case-insensitively.
        Return MyBase.Equals(obj) AndAlso
               String.Compare(Me.Hostname, o.Hostname, True) = 0 AndAlso
               String.Compare(Me.ServerPath, o.ServerPath, True) = 0 AndAlso
               String.Compare(Me.HostUsername, o.HostUsername, True) = 0 AndAlso
               String.Compare(Me.HostPassword, o.HostPassword, True) = 0 AndAlso
               String.Compare(Me.ProxyUsername, o.ProxyUsername, True) = 0 AndAlso
               String.Compare(Me.ProxyPassword, o.ProxyPassword, True) = 0 AndAlso
               Me.UseProxy = o.UseProxy AndAlso
               Me.ServerPort = o.ServerPort AndAlso
               Me.ProxyPort = o.ProxyPort AndAlso
               Me.MaxRows = o.MaxRows AndAlso
               Me.ProxyAddress = o.ProxyAddress AndAlso
               Me.UseAsp = o.UseAsp AndAlso
               Me.UseSSL = o.UseSSL
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function

    Friend Hostname, ServerPath, HostUsername, HostPassword As String
    Friend ProxyUsername, ProxyPassword As String

    ''' <summary>
    ''' Clear sets the address to 0.
    ''' </summary>
    Friend ProxyAddress As UInt32   ' 4 bytes IP address

    Friend ServerPort, ProxyPort As Integer
    Friend MaxRows As Integer
    Friend UseProxy, UseAsp, UseSSL As Boolean

    Private Const DEF_PORT As Integer = 80
    Private Const DEF_MAXROWS As Integer = 1000
End Class
