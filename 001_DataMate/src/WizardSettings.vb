Imports System.IO

''' <summary>
''' The settings file of the export and import wizards: the version that ExportFileDef and
''' ImportFileDef read first, then what each step saves, in step order.
''' </summary>
Friend NotInheritable Class WizardSettings
    Private Const SETTINGS_VERSION As Short = 1

    Friend Shared Sub Save(ByVal sSettingsFile As String, ByVal steps() As TSWizards.BaseInteriorStep)
        Using writer As New BinaryWriter(File.Create(sSettingsFile))
            writer.Write(SETTINGS_VERSION)
            For Each oStep As TSWizards.BaseInteriorStep In steps
                oStep.Serialize(writer, SETTINGS_VERSION)
            Next
        End Using
    End Sub
End Class
