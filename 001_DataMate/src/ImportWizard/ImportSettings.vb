Namespace ImportWizard
''' <summary>
''' An import definition: what ImportStep4 saves, loads and imports. The strings start empty,
''' since BinaryWriter refuses Nothing.
''' </summary>
Friend Class ImportSettings
    Friend IsNewTable As Boolean
    Friend TableName As String = ""
    Friend CreateTableSql As String = ""
    Friend SetIdentityInsertOn As Boolean
    Friend FileType As FileTypeEnum
    Friend SkipLines As Integer
    Friend ImportFileName As String = ""
    Friend DelimChar As String = ""
    Friend QuoteChar As String = ""
    Friend UseColNamesFrom1stLine As Boolean
    Friend ImportCols As List(Of ColumnAttributes)
End Class
End Namespace
