Namespace Global.Utils
''' <summary>
''' Texts of the import wizard's last step and the pieces of its INSERT statement.
''' </summary>
Friend Module ImportStrings
    Friend Const STR_TargetDatabase As String = "Import file"
    Friend Const STR_TargetTable As String = "Target table"
    ''' <summary>
    ''' {0} the table, {1} new or existing.
    ''' </summary>
    Friend Const STR_BuildTargetTable As String = "{0} ({1})"
    Friend Const STR_CreateNew As String = "new"
    Friend Const STR_UseExisting As String = "existing"
    Friend Const STR_ImportFileType As String = "File type"
    Friend Const STR_DelimQuote As String = "Quote"
    Friend Const STR_FileDelim As String = "Delimiter"
    Friend Const STR_SkipLines As String = "Lines to skip"
    Friend Const STR_None As String = "(none)"
    Friend Const STR_Tab As String = "<Tab>"
    Friend Const STR_ColumnName As String = "Column"
    Friend Const STR_ColumnDataType As String = "Type"
    Friend Const STR_ColumnPrimaryKey As String = "Primary key"
    Friend Const STR_ColumnNulls As String = "Allow nulls"
    Friend Const STR_ColumnIdentity As String = "Identity"
    Friend Const STR_ColumnAutoIncrement As String = "Auto increment"
    Friend Const STR_ColumnDefaultValue As String = "Default"
    Friend Const STR_ColumnImport As String = "Import"
    ''' <summary>
    ''' A column default that stands for NULL.
    ''' </summary>
    Friend Const STR_ColumnDefaultString As String = "null"
    Friend Const STR_ColumnDefaultNumeric As String = "null"
    Friend Const STR_Sql_03 As String = ", "
    Friend Const STR_Sql_04 As String = ", "
    ''' <summary>
    ''' {0} table, {1} column list, {2} parameter list.
    ''' </summary>
    Friend Const STR_Sql_05 As String = "INSERT INTO [{0}] ({1}) VALUES ({2})"
    ''' <summary>
    ''' The parameter of column {0}, as BuildInsertSql writes it.
    ''' </summary>
    Friend Const STR_ParameterSql As String = "@{0}"
    ''' <summary>
    ''' {0} the error, {1} the column, {2} the value.
    ''' </summary>
    Friend Const STR_ErrImportAtColumn As String = "{0}" & ControlChars.CrLf & "Column: {1}" & ControlChars.CrLf & "Value: {2}"
End Module
End Namespace
