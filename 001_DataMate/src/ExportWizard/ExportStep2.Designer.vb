Namespace ExportWizard
Partial Class ExportStep2
    Inherits TSWizards.BaseInteriorStep

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblAvailableCols As System.Windows.Forms.Label
    Friend WithEvents grdExportProperties As System.Windows.Forms.PropertyGrid
    Friend WithEvents btnColDown As System.Windows.Forms.Button
    Friend WithEvents btnColUp As System.Windows.Forms.Button
    Friend WithEvents lblProperties As System.Windows.Forms.Label
    Friend WithEvents lstExportCols As System.Windows.Forms.ListBox
    Friend WithEvents btnDeselectAll As System.Windows.Forms.Button
    Friend WithEvents btnDeselect As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents chkColNamesOn1stLine As System.Windows.Forms.CheckBox
    Friend WithEvents lblSourceColumns As System.Windows.Forms.Label
    Friend WithEvents lstSourceColumns As System.Windows.Forms.ListBox
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportStep2))
        Me.lblAvailableCols = New System.Windows.Forms.Label()
        Me.grdExportProperties = New System.Windows.Forms.PropertyGrid()
        Me.btnColDown = New System.Windows.Forms.Button()
        Me.btnColUp = New System.Windows.Forms.Button()
        Me.lblProperties = New System.Windows.Forms.Label()
        Me.lstExportCols = New System.Windows.Forms.ListBox()
        Me.btnDeselectAll = New System.Windows.Forms.Button()
        Me.btnDeselect = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.chkColNamesOn1stLine = New System.Windows.Forms.CheckBox()
        Me.lblSourceColumns = New System.Windows.Forms.Label()
        Me.lstSourceColumns = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(237, 0)
        Me.Description.Size = New System.Drawing.Size(344, 23)
        Me.Description.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_Description
        '
        'lblAvailableCols
        '
        Me.lblAvailableCols.AutoSize = True
        Me.lblAvailableCols.Location = New System.Drawing.Point(493, 31)
        Me.lblAvailableCols.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_lblAvailableCols_Name
        Me.lblAvailableCols.Size = New System.Drawing.Size(124, 17)
        Me.lblAvailableCols.TabIndex = 32
        Me.lblAvailableCols.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_lblAvailableCols_Text
        '
        'grdExportProperties
        '
        Me.grdExportProperties.HelpVisible = False
        Me.grdExportProperties.Location = New System.Drawing.Point(496, 51)
        Me.grdExportProperties.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_grdExportProperties_Name
        Me.grdExportProperties.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.grdExportProperties.Size = New System.Drawing.Size(237, 212)
        Me.grdExportProperties.TabIndex = 31
        Me.grdExportProperties.ToolbarVisible = False
        '
        'btnColDown
        '
        Me.btnColDown.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnColDown_Image), System.Drawing.Image)
        Me.btnColDown.Location = New System.Drawing.Point(386, 270)
        Me.btnColDown.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnColDown_Name
        Me.btnColDown.Size = New System.Drawing.Size(29, 27)
        Me.btnColDown.TabIndex = 28
        Me.btnColDown.UseVisualStyleBackColor = True
        '
        'btnColUp
        '
        Me.btnColUp.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnColUp_Image), System.Drawing.Image)
        Me.btnColUp.Location = New System.Drawing.Point(352, 270)
        Me.btnColUp.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnColUp_Name
        Me.btnColUp.Size = New System.Drawing.Size(28, 27)
        Me.btnColUp.TabIndex = 27
        Me.btnColUp.UseVisualStyleBackColor = True
        '
        'lblProperties
        '
        Me.lblProperties.AutoSize = True
        Me.lblProperties.Location = New System.Drawing.Point(301, 31)
        Me.lblProperties.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_lblProperties_Name
        Me.lblProperties.Size = New System.Drawing.Size(121, 17)
        Me.lblProperties.TabIndex = 26
        Me.lblProperties.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_lblProperties_Text
        '
        'lstExportCols
        '
        Me.lstExportCols.FormattingEnabled = True
        Me.lstExportCols.ItemHeight = 16
        Me.lstExportCols.Location = New System.Drawing.Point(304, 51)
        Me.lstExportCols.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_lstExportCols_Name
        Me.lstExportCols.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstExportCols.Size = New System.Drawing.Size(175, 212)
        Me.lstExportCols.TabIndex = 25
        '
        'btnDeselectAll
        '
        Me.btnDeselectAll.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselectAll_Image), System.Drawing.Image)
        Me.btnDeselectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeselectAll.Location = New System.Drawing.Point(188, 180)
        Me.btnDeselectAll.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselectAll_Name
        Me.btnDeselectAll.Size = New System.Drawing.Size(100, 28)
        Me.btnDeselectAll.TabIndex = 24
        Me.btnDeselectAll.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselectAll_Text
        Me.btnDeselectAll.UseVisualStyleBackColor = True
        '
        'btnDeselect
        '
        Me.btnDeselect.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselect_Image), System.Drawing.Image)
        Me.btnDeselect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeselect.Location = New System.Drawing.Point(188, 146)
        Me.btnDeselect.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselect_Name
        Me.btnDeselect.Size = New System.Drawing.Size(100, 28)
        Me.btnDeselect.TabIndex = 23
        Me.btnDeselect.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_btnDeselect_Text
        Me.btnDeselect.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelectAll_Image), System.Drawing.Image)
        Me.btnSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectAll.Location = New System.Drawing.Point(188, 103)
        Me.btnSelectAll.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelectAll_Name
        Me.btnSelectAll.Size = New System.Drawing.Size(100, 28)
        Me.btnSelectAll.TabIndex = 22
        Me.btnSelectAll.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelectAll_Text
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.Image = CType(resources.GetObject(Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelect_Image), System.Drawing.Image)
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelect.Location = New System.Drawing.Point(188, 69)
        Me.btnSelect.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelect_Name
        Me.btnSelect.Size = New System.Drawing.Size(100, 28)
        Me.btnSelect.TabIndex = 21
        Me.btnSelect.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_btnSelect_Text
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'chkColNamesOn1stLine
        '
        Me.chkColNamesOn1stLine.AutoSize = True
        Me.chkColNamesOn1stLine.Location = New System.Drawing.Point(6, 3)
        Me.chkColNamesOn1stLine.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_chkColNamesOn1stLine_Name
        Me.chkColNamesOn1stLine.Size = New System.Drawing.Size(231, 21)
        Me.chkColNamesOn1stLine.TabIndex = 20
        Me.chkColNamesOn1stLine.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_chkColNamesOn1stLine_Text
        Me.chkColNamesOn1stLine.UseVisualStyleBackColor = True
        '
        'lblSourceColumns
        '
        Me.lblSourceColumns.AutoSize = True
        Me.lblSourceColumns.Location = New System.Drawing.Point(3, 33)
        Me.lblSourceColumns.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_lblSourceColumns_Name
        Me.lblSourceColumns.Size = New System.Drawing.Size(123, 17)
        Me.lblSourceColumns.TabIndex = 19
        Me.lblSourceColumns.Text = Global.DataMate.My.Resources.DataSources.ExportStep2_lblSourceColumns_Text
        '
        'lstSourceColumns
        '
        Me.lstSourceColumns.FormattingEnabled = True
        Me.lstSourceColumns.ItemHeight = 16
        Me.lstSourceColumns.Location = New System.Drawing.Point(6, 53)
        Me.lstSourceColumns.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_lstSourceColumns_Name
        Me.lstSourceColumns.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSourceColumns.Size = New System.Drawing.Size(164, 244)
        Me.lstSourceColumns.TabIndex = 18
        '
        'ExportStep2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAvailableCols)
        Me.Controls.Add(Me.grdExportProperties)
        Me.Controls.Add(Me.btnColDown)
        Me.Controls.Add(Me.btnColUp)
        Me.Controls.Add(Me.lblProperties)
        Me.Controls.Add(Me.lstExportCols)
        Me.Controls.Add(Me.btnDeselectAll)
        Me.Controls.Add(Me.btnDeselect)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.chkColNamesOn1stLine)
        Me.Controls.Add(Me.lblSourceColumns)
        Me.Controls.Add(Me.lstSourceColumns)
        Me.Name = Global.DataMate.My.Resources.DataSources.ExportStep2_Name
        Me.NextStep = Global.DataMate.My.Resources.DataSources.ExportStep2_NextStep
        Me.PreviousStep = Global.DataMate.My.Resources.DataSources.ExportStep2_PreviousStep
        Me.Size = New System.Drawing.Size(743, 336)
        Me.StepDescription = Global.DataMate.My.Resources.DataSources.ExportStep2_StepDescription
        Me.StepTitle = Global.DataMate.My.Resources.DataSources.ExportStep2_StepTitle
        AddHandler Me.ShowStep, New TSWizards.ShowStepEventHandler(AddressOf ExportStep2_ShowStep)
        AddHandler Me.ResetStep, New System.EventHandler(AddressOf ExportStep2_ResetStep)
        AddHandler Me.ValidateStep, New System.ComponentModel.CancelEventHandler(AddressOf ExportStep2_ValidateStep)
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.lstSourceColumns, 0)
        Me.Controls.SetChildIndex(Me.lblSourceColumns, 0)
        Me.Controls.SetChildIndex(Me.chkColNamesOn1stLine, 0)
        Me.Controls.SetChildIndex(Me.btnSelect, 0)
        Me.Controls.SetChildIndex(Me.btnSelectAll, 0)
        Me.Controls.SetChildIndex(Me.btnDeselect, 0)
        Me.Controls.SetChildIndex(Me.btnDeselectAll, 0)
        Me.Controls.SetChildIndex(Me.lstExportCols, 0)
        Me.Controls.SetChildIndex(Me.lblProperties, 0)
        Me.Controls.SetChildIndex(Me.btnColUp, 0)
        Me.Controls.SetChildIndex(Me.btnColDown, 0)
        Me.Controls.SetChildIndex(Me.grdExportProperties, 0)
        Me.Controls.SetChildIndex(Me.lblAvailableCols, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
