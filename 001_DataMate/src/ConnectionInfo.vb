''' <summary>
''' Holds one saved database connection: its name, server, database, credentials, timeout, database
''' type and SQLite encoding. Clear resets the fields to defaults. Assign copies every field,
''' including ID, from another entry. Equals and GetHashCode give value equality that ignores ID and
''' ignores case in the string fields.
''' </summary>
Class ConnectionInfo

   Friend ConnName As String
   Friend Database As String

   Friend Server As String
   Friend ConnStr As String
   Friend Username As String
   Friend Password As String

   Friend ID As Integer
   Friend Timeout As Integer
   Friend DbType As DbConnectionType
   Friend SqliteEncoding As SqliteEncodingEnum

   Friend Const DEF_TIMEOUT As Integer = 15

   ''' <summary>
   ''' A new entry starts cleared, with ID -1. A Nothing name becomes an empty string.
   ''' </summary>
   Friend Sub New(Optional ByVal sConnName As String = Nothing)
       Me.Clear(False)
       Me.ConnName = If(sConnName, "")
   End Sub

   ''' <summary>
   ''' Resets every field to its default. Passing True leaves ID untouched, so an entry can be
   ''' blanked without losing its identity. The method is Overridable and the constructor calls it,
   ''' so a subclass override runs while the base part is still being constructed.
   ''' </summary>
   Friend Overridable Sub Clear(ByVal bKeepId As Boolean)
       Me.ConnName = ""
       Me.Server = ""
       Me.ConnStr = ""
       Me.Database = ""
       Me.Username = ""
       Me.Password = ""

       If Not bKeepId Then
           Me.ID = -1
       End If
       Me.Timeout = ConnectionInfo.DEF_TIMEOUT
       Me.DbType = DbConnectionType.SqlServerCe
       Me.SqliteEncoding = SqliteEncodingEnum.Utf8
   End Sub

   Friend Sub Assign(ByVal conn As ConnectionInfo)
       Me.ID = conn.ID
       Me.ConnName = conn.ConnName
       Me.Server = conn.Server
       Me.ConnStr = conn.ConnStr
       Me.Database = conn.Database
       Me.Username = conn.Username
       Me.Password = conn.Password
       Me.Timeout = conn.Timeout
       Me.DbType = conn.DbType
       Me.SqliteEncoding = conn.SqliteEncoding
   End Sub

   ''' <summary>
   ''' Two entries are equal when every field except ID matches, with strings compared
   ''' case-insensitively, so a copy carrying a different ID still counts as equal.
   ''' </summary>
   Public Overrides Function Equals(ByVal obj As Object) As Boolean
       If obj Is Nothing Then
           Return False
       End If
       If Object.ReferenceEquals(Me, obj) Then
           Return True
       End If
       ' The runtime types must match exactly, so a ConnectionInfo never equals a
       ' WebConnectionInfo, even when all shared fields agree.
       If Me.GetType IsNot obj.GetType Then
           Return False
       End If

       Dim o As ConnectionInfo = TryCast(obj, ConnectionInfo)

       Return String.Compare(Me.ConnName, o.ConnName, True) = 0 AndAlso
              String.Compare(Me.Server, o.Server, True) = 0 AndAlso
              String.Compare(Me.ConnStr, o.ConnStr, True) = 0 AndAlso
              String.Compare(Me.Database, o.Database, True) = 0 AndAlso
              String.Compare(Me.Username, o.Username, True) = 0 AndAlso
              String.Compare(Me.Password, o.Password, True) = 0 AndAlso
              Me.Timeout = o.Timeout AndAlso
              Me.DbType = o.DbType AndAlso
              Me.SqliteEncoding = o.SqliteEncoding
   End Function

   ''' <summary>
   ''' Built from the name under the same case rule as Equals, so equal entries hash alike.
   ''' </summary>
   Public Overrides Function GetHashCode() As Integer
       Return StringComparer.CurrentCultureIgnoreCase.GetHashCode(If(Me.ConnName, ""))
   End Function

End Class
