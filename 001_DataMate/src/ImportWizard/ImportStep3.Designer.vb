Namespace ImportWizard
Partial Class ImportStep3
    Inherits TSWizards.BaseInteriorStep

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lvwData = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(237, 0)
        Me.Description.Size = New System.Drawing.Size(344, 23)
        Me.Description.Text = "ImportStep3Desc"
        '
        'lvwData
        '
        Me.lvwData.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwData.FullRowSelect = True
        Me.lvwData.Location = New System.Drawing.Point(8, 0)
        Me.lvwData.Name = "lvwData"
        Me.lvwData.Size = New System.Drawing.Size(728, 305)
        Me.lvwData.TabIndex = 14
        Me.lvwData.UseCompatibleStateImageBehavior = False
        Me.lvwData.View = System.Windows.Forms.View.Details
        '
        'ImportStep3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lvwData)
        Me.Name = "ImportStep3"
        Me.NextStep = "ImportStep4"
        Me.PreviousStep = "ImportStep2"
        Me.Size = New System.Drawing.Size(743, 336)
        Me.StepDescription = "ImportStep3Desc"
        Me.StepTitle = "ImportStep3Title"
        AddHandler Me.ShowStep, AddressOf Me.ImportStep3_ShowStep
        AddHandler Me.ResetStep, AddressOf Me.ImportStep3_ResetStep
        AddHandler Me.ValidateStep, AddressOf Me.ImportStep3_ValidateStep
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.lvwData, 0)
        Me.ResumeLayout(False)

    End Sub
    Private lvwData As System.Windows.Forms.ListView

End Class
End Namespace
