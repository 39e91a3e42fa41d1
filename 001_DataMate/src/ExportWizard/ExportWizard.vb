Namespace ExportWizard
''' <summary>
''' Step keys of the export wizard.
''' </summary>
Friend NotInheritable Class ExportWzStepIDs
    Friend Const ExportStep1 As String = "ExportStep1"
End Class

''' <summary>
''' Exports a result table to a text file: file and format, columns, preview, summary. The steps
''' name their neighbours by several keys, some of them hidden ones, so each step is registered
''' under every key that the steps use for it.
''' </summary>
Friend Class ExportWizard
    Inherits TSWizards.BaseWizard

    Friend Const SettingsDlgTitle As String = "Export settings"
    Friend Const SettingsDlgFilter As String = "Export settings (*.exs)|*.exs|All files (*.*)|*.*"
    Private ReadOnly m_dt As DataTable
    Private m_steps() As TSWizards.BaseInteriorStep

    Friend Sub New(ByVal dt As DataTable)
        m_dt = dt
        FirstStepName = ExportWzStepIDs.ExportStep1
        Text = My.Resources.ExportWizardTitle
        ClientSize = New Size(776, 460)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub ExportWizard_LoadSteps(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LoadSteps
        m_steps = New TSWizards.BaseInteriorStep() {New ExportStep1(m_dt), New ExportStep2(m_dt), New ExportStep3(m_dt), New ExportStep4(m_dt)}
        AddStep(ExportWzStepIDs.ExportStep1, m_steps(0))
        AddStep(ChrW(13713), m_steps(0))
        AddStep(Utility.EXPORT_SETCOLDEF_STEP_ID, m_steps(1))
        AddStep(ChrW(13716), m_steps(1))
        AddStep(ChrW(13707), m_steps(1))
        AddStep(My.Resources.DataSources.ExportStep2_NextStep, m_steps(2))
        AddStep(ChrW(13705), m_steps(3))
    End Sub

    Protected Overrides Sub SaveSettingsClicked(ByVal sSettingsFile As String)
        WizardSettings.Save(sSettingsFile, m_steps)
    End Sub

    ''' <summary>
    ''' Exports at once what the settings file describes.
    ''' </summary>
    Protected Overrides Sub LoadSettingsClicked(ByVal sSettingsFile As String)
        Try
            DirectCast(m_steps(3), ExportStep4).ExportFileDef(sSettingsFile, False)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
End Namespace
