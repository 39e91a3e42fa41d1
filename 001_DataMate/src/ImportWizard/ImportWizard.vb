Namespace ImportWizard
''' <summary>
''' Imports a text file into a table of the connection: file and format, table and columns,
''' preview, summary.
''' </summary>
Friend Class ImportWizard
    Inherits TSWizards.BaseWizard

    Friend ReadOnly Conn As DbConn
    Private m_steps() As TSWizards.BaseInteriorStep

    Friend Sub New(ByVal conn As DbConn)
        Me.Conn = conn
        FirstStepName = ImportStep1.STEP_KEY
        Text = My.Resources.ImportWizardTitle
        ClientSize = New Size(776, 460)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub ImportWizard_LoadSteps(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LoadSteps
        m_steps = New TSWizards.BaseInteriorStep() {New ImportStep1(Conn), New ImportStep2(Conn), New ImportStep3(Conn), New ImportStep4(Conn)}
        AddStep(ImportStep1.STEP_KEY, m_steps(0))
        AddStep(ImportStep2.STEP_KEY, m_steps(1))
        AddStep("ImportStep3", m_steps(2))
        AddStep("ImportStep4", m_steps(3))
    End Sub

    Protected Overrides Sub SaveSettingsClicked(ByVal sSettingsFile As String)
        WizardSettings.Save(sSettingsFile, m_steps)
    End Sub

    ''' <summary>
    ''' Imports at once what the definition file describes.
    ''' </summary>
    Protected Overrides Sub LoadSettingsClicked(ByVal sSettingsFile As String)
        Try
            DirectCast(m_steps(3), ImportStep4).ImportFileDef(sSettingsFile, False)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
End Namespace
