' Holds the choices gathered for a file export (target file, delimiter and quote characters,
' encoding, file type, header and BOM options, columns to write) as plain fields.
Imports System.Collections.Generic

Namespace ExportWizard
Class ExportSettings
    Friend ExportFileName As String
    Friend DelimChar As String
    Friend QuoteChar As String
    Friend Encoding As EncodingEnum
    Friend FileType As FileTypeEnum
    Friend WriteBOM As Boolean
    Friend WriteColNamesOn1stLine As Boolean
    Friend ColumnQuoted As Boolean
    Friend CodePage As Integer
    Friend ExportCols As List(Of ExportColumnAttributes)
End Class
End Namespace
