' Lists the file layouts an import can read: delimited or fixed-length.
Namespace ImportWizard
Public Enum FileTypeEnum
    Delimited
    FixedLength
End Enum
End Namespace
