Namespace ExportWizard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportStep3
    Inherits TSWizards.BaseInteriorStep

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private lvwPreview As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.lvwPreview = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(237, 0)
        Me.Description.Size = New System.Drawing.Size(344, 23)
        Me.Description.Text = Global.Microsoft.VisualBasic.ChrW(13643)
        '
        'lvwPreview
        '
        Me.lvwPreview.Font = New System.Drawing.Font(Global.Microsoft.VisualBasic.ChrW(13643), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwPreview.FullRowSelect = True
        Me.lvwPreview.Location = New System.Drawing.Point(8, 0)
        Me.lvwPreview.Name = Global.Microsoft.VisualBasic.ChrW(13644)
        Me.lvwPreview.Size = New System.Drawing.Size(728, 305)
        Me.lvwPreview.TabIndex = 15
        Me.lvwPreview.UseCompatibleStateImageBehavior = False
        Me.lvwPreview.View = System.Windows.Forms.View.Details
        '
        'ExportStep3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lvwPreview)
        Me.Name = Global.Microsoft.VisualBasic.ChrW(13651)
        Me.NextStep = Global.Microsoft.VisualBasic.ChrW(13705)
        Me.PreviousStep = Global.Microsoft.VisualBasic.ChrW(13707)
        Me.Size = New System.Drawing.Size(743, 336)
        Me.StepDescription = Global.Microsoft.VisualBasic.ChrW(13709)
        Me.StepTitle = Global.Microsoft.VisualBasic.ChrW(13711)
        AddHandler Me.ShowStep, AddressOf Me.ExportStep3_ShowStep
        AddHandler Me.ResetStep, AddressOf Me.ExportStep3_ResetStep
        AddHandler Me.ValidateStep, AddressOf Me.ExportStep3_ValidateStep
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.lvwPreview, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
