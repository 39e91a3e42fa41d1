''' <summary>
''' Lists the database connection kinds and the dialogs that can open at startup.
''' </summary>
Friend Enum DbConnectionType
    Sqlite = 0
    SqlServerCe
    SqlServer
    OLEDB
    ODBC
    SqlWeb
End Enum

Friend Enum StartupDialog
    None
    Connection
    WebConnection
End Enum
