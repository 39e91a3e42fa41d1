''' <summary>
''' Shared texts of the connection classes: connection string formats, catalog queries, schema
''' names and messages.
''' </summary>
Friend NotInheritable Class TextRes
    ''' <summary>
    ''' SQL Server Compact: {0} database file, {1} password.
    ''' </summary>
    Friend Const ConnStr5 As String = "Data Source={0};Password={1}"
    ''' <summary>
    ''' ODBC: {0} the Driver key, {1} server, {2} database, {3} user, {4} password.
    ''' </summary>
    Friend Const ConnStr6 As String = "{0};Server={1};Database={2};Uid={3};Pwd={4}"
    ''' <summary>
    ''' OLE DB: {0} the Provider key, then the database file, user and password. The Jet provider
    ''' reads a file, so the server ({1}) is not part of it.
    ''' </summary>
    Friend Const ConnStr7 As String = "{0};Data Source={2};User ID={3};Password={4}"
    Friend Const Jet As String = "Microsoft.Jet.OLEDB.4.0"
    Friend Const DsnODBCfh As String = "SQL Server"
    Friend Const NewLine As String = ControlChars.CrLf

    Friend Const SqlCegGetTables As String = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'TABLE' ORDER BY TABLE_NAME"
    Friend Const SqlCegGetViews As String = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'VIEW' ORDER BY TABLE_NAME"
    Friend Const SqlGetTables As String = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_NAME"
    Friend Const SqlGetViews As String = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.VIEWS ORDER BY TABLE_NAME"
    ''' <summary>
    ''' Selects the whole table {0}; with CommandBehavior.KeyInfo its reader gives the column schema.
    ''' </summary>
    Friend Const SqlGetCols As String = "SELECT * FROM [{0}]"
    Friend Const TypeImage As String = "IMAGE"

    ''' <summary>
    ''' OLE DB table types.
    ''' </summary>
    Friend Const TABLE As String = "TABLE"
    Friend Const VIEW As String = "VIEW"

    ''' <summary>
    ''' ODBC schema collections. Nothing as a catalog or schema restriction takes them all.
    ''' </summary>
    Friend Const OdbcSchemaTables As String = "Tables"
    Friend Const OdbcSchemaViews As String = "Views"
    Friend Const OdbcTableCatalog As String = Nothing
    Friend Const OdbcTableSchema As String = Nothing
    Friend Const OdbcViewCatalog As String = Nothing
    Friend Const OdbcViewSchema As String = Nothing

    ''' <summary>
    ''' {0} table, {1} the reason. The table is still shown, read-only.
    ''' </summary>
    Friend Const ErrCegUpdatableTableUnsupported As String = "The table {0} can be shown but not edited: {1}"
    Friend Const ErrOleDbUpdatableTableUnsupported As String = ErrCegUpdatableTableUnsupported
    Friend Const ErrExcelUpdatableTableUnsupported As String = ErrCegUpdatableTableUnsupported
    Friend Const ErrSqlUpdatableTableUnsupported As String = ErrCegUpdatableTableUnsupported

    ''' <summary>
    ''' Property names of the column attributes that the property grids compare with.
    ''' </summary>
    Friend Const Name As String = "Name"
    Friend Const Format As String = "FixedLength"
    Friend Const NewColName As String = "Name"
    Friend Const NewColType As String = "DbType"
End Class
