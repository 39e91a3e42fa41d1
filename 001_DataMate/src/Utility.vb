Namespace Utility
''' <summary>
''' The export wizard's step keys and the labels of its summary step.
''' </summary>
Friend Module ExportTexts
    ''' <summary>
    ''' The first step key is taken from the wizard's own step ID constant, so it follows any change
    ''' there. The key below is a plain literal that nothing here ties to the wizard.
    ''' </summary>
    Friend Const EXPORT_SELECTTABLE_STEP_ID As String = ExportWizard.ExportWzStepIDs.ExportStep1
    Friend Const EXPORT_SETCOLDEF_STEP_ID As String = "ExportStep2"
    Friend Const [PROPERTY] As String = "Export file"
    Friend Const FILETYPE As String = "File type"
    Friend Const QUOTE As String = "Quote"
    Friend Const DELIMETER As String = "Delimiter"
    Friend Const BLANK As String = "(none)"
    Friend Const TAB As String = "<Tab>"
    Friend Const SOURCE_COLUMN As String = "Source column"
    Friend Const EXPORT_NAME As String = "Export name"
    Friend Const EXPORT_TYPE As String = "Type"
End Module
End Namespace
