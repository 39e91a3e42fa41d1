Namespace ImportWizard
''' <summary>
''' Texts of the import wizard's first step.
''' </summary>
Friend NotInheritable Class ImportText
    ''' <summary>
    ''' Each text is a Const, so its value is copied into the code that uses it when that code is
    ''' compiled.
    ''' </summary>
    Friend Const ImportStep1_Title As String = "Import File"
    Friend Const ImportStep1_Warning As String = "The text file and its format"
    Friend Const ImportStep1_Description As String = "Pick the text file to import and tell how its columns are laid out."
    Friend Const ImportStep1_FileDialogTitle As String = "File to import"
    ''' <summary>
    ''' The four error texts each name one thing the step needs: a file name, a file that exists, a
    ''' quote character and a delimiter character.
    ''' </summary>
    Friend Const ImportStep1_Error_EmptyFile As String = "Pick the file to import."
    Friend Const ImportStep1_Error_FileNotFound As String = "The file to import does not exist."
    Friend Const ImportStep1_Error_NoQuoteChar As String = "Type the quote character."
    Friend Const ImportStep1_Error_NoDelimChar As String = "Type the delimiter character."
End Class
End Namespace
