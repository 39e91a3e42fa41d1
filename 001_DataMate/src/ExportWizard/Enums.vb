' Lists the export file layouts and the text encodings an export can use.
Namespace ExportWizard
Public Enum FileTypeEnum
    Delimited
    FixedLength
End Enum

Public Enum EncodingEnum
    UTF8
    UTF16
    UTF16BE
    ASCII
    CodePage
End Enum
End Namespace
