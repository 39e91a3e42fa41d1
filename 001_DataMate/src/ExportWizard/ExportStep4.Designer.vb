Namespace ExportWizard
Partial Class ExportStep4
    Inherits TSWizards.BaseInteriorStep

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.components IsNot Nothing Then
            Me.components.Dispose()
        End If
        MyBase.Dispose(disposing)

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.lblPrevSettings = New System.Windows.Forms.Label
        Me.lvProfile = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.lvColumns = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Size = New System.Drawing.Size(260, 50)
        Me.Description.Text = "Review the export file settings.  These settings will be used to create the sour" & _
            "ce text file."
        '
        'lblPrevSettings
        '
        Me.lblPrevSettings.AutoSize = True
        Me.lblPrevSettings.Location = New System.Drawing.Point(5, 156)
        Me.lblPrevSettings.Name = "lblPrevSettings"
        Me.lblPrevSettings.Size = New System.Drawing.Size(106, 17)
        Me.lblPrevSettings.TabIndex = 18
        Me.lblPrevSettings.Text = "Column Settings:"
        '
        'lvProfile
        '
        Me.lvProfile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2})
        Me.lvProfile.FullRowSelect = True
        Me.lvProfile.Location = New System.Drawing.Point(8, 2)
        Me.lvProfile.MultiSelect = False
        Me.lvProfile.Name = "lvProfile"
        Me.lvProfile.Size = New System.Drawing.Size(713, 149)
        Me.lvProfile.TabIndex = 17
        Me.lvProfile.UseCompatibleStateImageBehavior = False
        Me.lvProfile.View = System.Windows.Forms.View.Details
        '
        'columnHeader1
        '
        Me.columnHeader1.Text = "Property"
        Me.columnHeader1.Width = 150
        '
        'columnHeader2
        '
        Me.columnHeader2.Text = "Setting"
        Me.columnHeader2.Width = 540
        '
        'lvColumns
        '
        Me.lvColumns.FullRowSelect = True
        Me.lvColumns.Location = New System.Drawing.Point(8, 175)
        Me.lvColumns.Name = "lvColumns"
        Me.lvColumns.Size = New System.Drawing.Size(713, 130)
        Me.lvColumns.TabIndex = 16
        Me.lvColumns.UseCompatibleStateImageBehavior = False
        Me.lvColumns.View = System.Windows.Forms.View.Details
        '
        'ExportStep4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblPrevSettings)
        Me.Controls.Add(Me.lvProfile)
        Me.Controls.Add(Me.lvColumns)
        Me.IsFinished = True
        Me.Name = "ExportStep4"
        Me.NextStep = ""
        Me.PreviousStep = "Step 3"
        Me.Size = New System.Drawing.Size(744, 337)
        Me.StepDescription = "Review the following export settings to ensure that they are correct."
        Me.StepTitle = "Finishing"
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.lvColumns, 0)
        Me.Controls.SetChildIndex(Me.lvProfile, 0)
        Me.Controls.SetChildIndex(Me.lblPrevSettings, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblPrevSettings As System.Windows.Forms.Label
    Private lvProfile As System.Windows.Forms.ListView
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private lvColumns As System.Windows.Forms.ListView

End Class
End Namespace
