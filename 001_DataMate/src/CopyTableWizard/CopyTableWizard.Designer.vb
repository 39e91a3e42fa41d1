Namespace CopyTableWizard
Partial Class CopyTableWizard
    Inherits TSWizards.BaseWizard

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'BtnLoadSettings
        '
        BtnLoadSettings.Location = New Point(111, 8)
        '
        'BtnSaveSettings
        '
        BtnSaveSettings.Location = New Point(233, 8)
        '
        'cancel
        '
        cancel.Location = New Point(404, 8)
        cancel.Size = New Size(106, 27)
        '
        'back
        '
        back.Location = New Point(535, 8)
        '
        'next
        '
        [next].Location = New Point(650, 8)
        '
        'wizardTop
        '
        wizardTop.Size = New Size(776, 74)
        '
        'panelStep
        '
        panelStep.BackColor = SystemColors.Control
        Me.panelStep.Location = New System.Drawing.Point(0, 76)
        Me.panelStep.Size = New System.Drawing.Size(776, 317)
        '
        'CopyTableWizard
        '
        Me.AllowClose = TSWizards.AllowClose.AllowCloseAlways
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(776, 440)
        Me.FirstStepName = My.Resources.CopyTblStep1Name
        Me.Name = My.Resources.CopyTblWizardName
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = My.Resources.CopyTblWizardTitle
        AddHandler Me.LoadSteps, AddressOf Me.CopyTableWizardLoad
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
