' Stand-in for the TSWizards wizard framework: a wizard form that holds steps registered by key and
' walks them with Back, Next and Finish, and a base class for the steps. Only the members that
' DataMate's three wizards use are here.
Imports System.ComponentModel
Imports System.IO

Namespace TSWizards

    Public Enum AllowClose
        AllowCloseAlways
        AllowCloseOnLastStep
        NeverAllowClose
    End Enum

    Public Class ShowStepEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub ShowStepEventHandler(ByVal sender As Object, ByVal e As ShowStepEventArgs)

    ''' <summary>
    ''' A wizard step. NextStep and PreviousStep hold the keys of its neighbours; IsFinished or an
    ''' empty NextStep makes it the last step, whose Next button finishes.
    ''' </summary>
    Public Class BaseInteriorStep
        Inherits UserControl

        Protected Friend Description As New Label With {.Location = New Point(8, 8), .AutoSize = False}

        Public Event ShowStep As ShowStepEventHandler
        Public Event ResetStep As EventHandler
        Public Event ValidateStep As CancelEventHandler

        Public Sub New()
            Controls.Add(Description)
        End Sub

        Public Property NextStep() As String
        Public Property PreviousStep() As String
        ''' <summary>
        ''' Marks the last step, like an empty NextStep.
        ''' </summary>
        Public Property IsFinished() As Boolean
        Public Property StepTitle() As String
        Public Property StepDescription() As String

        Public ReadOnly Property Wizard() As BaseWizard
            Get
                Return TryCast(FindForm(), BaseWizard)
            End Get
        End Property

        ''' <summary>
        ''' Writes what the step saves in a settings file; a step that saves nothing writes nothing.
        ''' </summary>
        Public Overridable Sub Serialize(ByVal writer As BinaryWriter, ByVal nVersion As Integer)
        End Sub

        ''' <summary>
        ''' Whether Save Settings is offered while this step shows.
        ''' </summary>
        Public Overridable ReadOnly Property CanSaveSettings() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Runs when Finish is clicked on the last step; this closes the wizard with OK.
        ''' </summary>
        Protected Overridable Sub OnFinish()
            Wizard.DialogResult = DialogResult.OK
            Wizard.Close()
        End Sub

        Friend Sub Finish()
            OnFinish()
        End Sub

        Friend Sub RaiseShowStep()
            RaiseEvent ShowStep(Me, New ShowStepEventArgs())
        End Sub

        Friend Sub RaiseResetStep()
            RaiseEvent ResetStep(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' True when no handler cancels.
        ''' </summary>
        Friend Function RaiseValidateStep() As Boolean
            Dim e As New CancelEventArgs()
            RaiseEvent ValidateStep(Me, e)
            Return Not e.Cancel
        End Function
    End Class

    ''' <summary>
    ''' The wizard form. LoadSteps is raised when the form loads, for the steps to be added; then
    ''' every step is reset and the step named by FirstStepName shows.
    ''' </summary>
    Public Class BaseWizard
        Inherits Form

        Protected Friend wizardTop As New Panel With {.Dock = DockStyle.Top, .Height = 74, .BackColor = SystemColors.Window}
        Protected Friend panelStep As New Panel With {.Dock = DockStyle.Fill}
        Protected Friend BtnLoadSettings As New Button With {.Name = "BtnLoadSettings", .Text = "Load Settings...", .Size = New Size(110, 27)}
        Protected Friend BtnSaveSettings As New Button With {.Name = "BtnSaveSettings", .Text = "Save Settings...", .Size = New Size(110, 27)}
        Protected Friend cancel As New Button With {.Name = "cancel", .Text = "Cancel", .Size = New Size(100, 27)}
        Protected Friend back As New Button With {.Name = "back", .Text = "< Back", .Size = New Size(100, 27)}
        Protected Friend [next] As New Button With {.Name = "next", .Text = "Next >", .Size = New Size(100, 27)}
        Private ReadOnly m_lblTitle As New Label With {.Location = New Point(12, 8), .AutoSize = True, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly m_lblDescription As New Label With {.Location = New Point(24, 32), .AutoSize = True}
        Private ReadOnly m_steps As New Dictionary(Of String, BaseInteriorStep)
        Private m_current As BaseInteriorStep

        Public Event LoadSteps As EventHandler

        Public Property FirstStepName() As String
        Public Property AllowClose() As AllowClose

        Public Sub New()
            Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 45}
            BtnLoadSettings.Location = New Point(8, 8)
            BtnSaveSettings.Location = New Point(124, 8)
            cancel.Location = New Point(404, 8)
            back.Location = New Point(535, 8)
            [next].Location = New Point(650, 8)
            buttons.Controls.AddRange(New Control() {BtnLoadSettings, BtnSaveSettings, cancel, back, [next]})
            wizardTop.Controls.AddRange(New Control() {m_lblTitle, m_lblDescription})
            Controls.AddRange(New Control() {panelStep, buttons, wizardTop})
            AddHandler [next].Click, AddressOf OnNext
            AddHandler back.Click, AddressOf OnBack
            AddHandler cancel.Click, AddressOf OnCancel
            AddHandler BtnSaveSettings.Click, AddressOf OnSaveSettings
            AddHandler BtnLoadSettings.Click, AddressOf OnLoadSettings
        End Sub

        ''' <summary>
        ''' Registers a step under a key. One step may be registered under several keys.
        ''' </summary>
        Public Sub AddStep(ByVal sName As String, ByVal oStep As BaseInteriorStep)
            m_steps(sName) = oStep
            If Not panelStep.Controls.Contains(oStep) Then
                oStep.Dock = DockStyle.Fill
                oStep.Visible = False
                panelStep.Controls.Add(oStep)
            End If
        End Sub

        Public Function GetStep(ByVal sName As String) As BaseInteriorStep
            Return m_steps(sName)
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            RaiseEvent LoadSteps(Me, EventArgs.Empty)
            For Each oStep As BaseInteriorStep In m_steps.Values.Distinct()
                oStep.RaiseResetStep()
            Next
            ShowStep(FirstStepName)
        End Sub

        ''' <summary>
        ''' The step's ShowStep handlers run before it shows.
        ''' </summary>
        Private Sub ShowStep(ByVal sName As String)
            Dim oStep As BaseInteriorStep = GetStep(sName)
            oStep.RaiseShowStep()
            If m_current IsNot Nothing Then m_current.Visible = False
            m_current = oStep
            oStep.Visible = True
            m_lblTitle.Text = oStep.StepTitle
            m_lblDescription.Text = oStep.StepDescription
            back.Enabled = Not String.IsNullOrEmpty(oStep.PreviousStep)
            [next].Text = If(IsLastStep, "Finish", "Next >")
            BtnSaveSettings.Enabled = oStep.CanSaveSettings
        End Sub

        Private ReadOnly Property IsLastStep() As Boolean
            Get
                Return m_current.IsFinished OrElse String.IsNullOrEmpty(m_current.NextStep)
            End Get
        End Property

        ''' <summary>
        ''' A step whose ValidateStep is cancelled stays; the last step finishes.
        ''' </summary>
        Private Sub OnNext(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_current.RaiseValidateStep() Then Return
            If IsLastStep Then
                m_current.Finish()
            Else
                ShowStep(m_current.NextStep)
            End If
        End Sub

        Private Sub OnBack(ByVal sender As Object, ByVal e As EventArgs)
            ShowStep(m_current.PreviousStep)
        End Sub

        Private Sub OnCancel(ByVal sender As Object, ByVal e As EventArgs)
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub OnSaveSettings(ByVal sender As Object, ByVal e As EventArgs)
            Dim dlg As New SaveFileDialog()
            If dlg.ShowDialog(Me) = DialogResult.OK Then SaveSettingsClicked(dlg.FileName)
        End Sub

        Private Sub OnLoadSettings(ByVal sender As Object, ByVal e As EventArgs)
            Dim dlg As New OpenFileDialog()
            If dlg.ShowDialog(Me) = DialogResult.OK Then LoadSettingsClicked(dlg.FileName)
        End Sub

        Protected Overridable Sub SaveSettingsClicked(ByVal sSettingsFile As String)
        End Sub

        Protected Overridable Sub LoadSettingsClicked(ByVal sSettingsFile As String)
        End Sub
    End Class

End Namespace
