''' <summary>
''' Texts of the SQL window.
''' </summary>
Friend NotInheritable Class S
    ''' <summary>
    ''' The keyword that opens a table: "table Orders".
    ''' </summary>
    Friend Const cTable As String = "table"
    Friend Const MissingTableName As String = "Type the name of the table after ""table""."
    ''' <summary>
    ''' A table of a web connection: the name as typed in brackets, or bare and then bracketed.
    ''' </summary>
    Friend Const CMD_SELECT_TOP_100_ROWS_FROM As String = "SELECT TOP 100 * FROM {0}"
    Friend Const CMD_SELECT_TOP_100_ROWS_FROM_UB As String = "SELECT TOP 100 * FROM [{0}]"
    Friend Const FILTER_OPEN_SQL As String = "SQL files (*.sql)|*.sql|All files (*.*)|*.*"
    Friend Const FILTER_SAVE_SQL As String = FILTER_OPEN_SQL
    ''' <summary>
    ''' {0} the database, {1} the SQL file.
    ''' </summary>
    Friend Const TitleSql As String = "{0} - {1}"
    Friend Const TitleSql2 As String = "{0} (web) - {1}"
    Friend Const FileChangedSaveQ As String = "The text of {0} has changed. Save it?"
    Friend Const DeleteRowsQ As String = "Delete the selected rows?"
    ''' <summary>
    ''' The names of the grid's context menu items.
    ''' </summary>
    Friend Const MenuItemCopyTable As String = "MenuItemCopyTable"
    Friend Const MenuItemCopy As String = "MenuItemCopy"
    Friend Const MenuItemSaveToFile As String = "MenuItemSaveToFile"
End Class
