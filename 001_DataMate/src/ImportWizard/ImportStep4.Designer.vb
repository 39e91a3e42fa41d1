Namespace ImportWizard
Partial Class ImportStep4
   Inherits TSWizards.BaseInteriorStep

   Private m_Components As System.ComponentModel.IContainer
   Private lstImportSettings As System.Windows.Forms.ListView
   Private lvImportColumns As System.Windows.Forms.ListView
   Private importSettingsColHdr1 As System.Windows.Forms.ColumnHeader
   Private importSettingsColHdr2 As System.Windows.Forms.ColumnHeader
   Private Label4 As System.Windows.Forms.Label

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
       If disposing AndAlso Not m_Components Is Nothing Then
           m_Components.Dispose()
       End If
       MyBase.Dispose(disposing)
   End Sub

   Private Sub InitializeComponent()
       Me.lstImportSettings = New System.Windows.Forms.ListView()
       Me.lvImportColumns = New System.Windows.Forms.ListView()
       Me.importSettingsColHdr1 = New System.Windows.Forms.ColumnHeader()
       Me.importSettingsColHdr2 = New System.Windows.Forms.ColumnHeader()
       Me.Label4 = New System.Windows.Forms.Label()
       Me.SuspendLayout()
       '
       'Description
       '
       Me.Description.Size = New System.Drawing.Size(260, 50)
       Me.Description.Text = "Finalize new database table definition."
       '
       'lstImportSettings
       '
       Me.lstImportSettings.FullRowSelect = True
       Me.lstImportSettings.Location = New System.Drawing.Point(8, 175)
       Me.lstImportSettings.Name = "lstImportSettings"
       Me.lstImportSettings.Size = New System.Drawing.Size(713, 130)
       Me.lstImportSettings.TabIndex = 13
       Me.lstImportSettings.UseCompatibleStateImageBehavior = False
       Me.lstImportSettings.View = System.Windows.Forms.View.Details
       '
       'lvImportColumns
       '
       Me.lvImportColumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.importSettingsColHdr1, Me.importSettingsColHdr2})
       Me.lvImportColumns.FullRowSelect = True
       Me.lvImportColumns.Location = New System.Drawing.Point(8, 2)
       Me.lvImportColumns.MultiSelect = False
       Me.lvImportColumns.Name = "lvImportColumns"
       Me.lvImportColumns.Size = New System.Drawing.Size(713, 149)
       Me.lvImportColumns.TabIndex = 14
       Me.lvImportColumns.UseCompatibleStateImageBehavior = False
       Me.lvImportColumns.View = System.Windows.Forms.View.Details
       '
       'importSettingsColHdr1
       '
       Me.importSettingsColHdr1.Text = "Setting"
       Me.importSettingsColHdr1.Width = 150
       '
       'importSettingsColHdr2
       '
       Me.importSettingsColHdr2.Text = "Value"
       Me.importSettingsColHdr2.Width = 540
       '
       'Label4
       '
       Me.Label4.AutoSize = True
       Me.Label4.Location = New System.Drawing.Point(5, 156)
       Me.Label4.Name = "Label4"
       Me.Label4.Size = New System.Drawing.Size(105, 17)
       Me.Label4.TabIndex = 15
       Me.Label4.Text = "Import Columns:"
       '
       'ImportStep4
       '
       Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
       Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
       Me.Controls.Add(Me.Label4)
       Me.Controls.Add(Me.lvImportColumns)
       Me.Controls.Add(Me.lstImportSettings)
       Me.IsFinished = True
       Me.Name = "ImportStep4"
       Me.NextStep = ""
       Me.PreviousStep = "ImportStep3"
       Me.Size = New System.Drawing.Size(744, 337)
       Me.StepDescription = "Review the options you've chosen above. Then click the Finish button."
       Me.StepTitle = "Import Settings"
       AddHandler Me.ShowStep, AddressOf Me.ImportStep4_ShowStep
       Me.Controls.SetChildIndex(Me.lstImportSettings, 0)
       Me.Controls.SetChildIndex(Me.Description, 0)
       Me.Controls.SetChildIndex(Me.lvImportColumns, 0)
       Me.Controls.SetChildIndex(Me.Label4, 0)
       Me.ResumeLayout(False)
       Me.PerformLayout()

   End Sub

End Class
End Namespace
