Namespace CopyTableWizard
	Partial Friend Class CopyTableStep2
		
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing AndAlso (Me.components IsNot Nothing) Then
				Me.components.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub
		
		Private Sub InitializeComponent()
			
			Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyTableStep2))
			Me.lblTargetTable = New System.Windows.Forms.Label
			Me.cmbDstTable = New System.Windows.Forms.ComboBox
			Me.lblImportCols = New System.Windows.Forms.Label
			Me.listImportCols = New System.Windows.Forms.ListBox
			Me.btnMoveUpImportCol = New System.Windows.Forms.Button
			Me.btnMoveDownCol = New System.Windows.Forms.Button
			Me.propAttributes = New System.Windows.Forms.PropertyGrid
			Me.lblColAttr = New System.Windows.Forms.Label
			Me.lblSourceTable = New System.Windows.Forms.Label
			Me.lblSrcTable = New System.Windows.Forms.Label
			Me.btnRefreshTargets = New System.Windows.Forms.Button
			Me.chkIdentityInsert = New System.Windows.Forms.CheckBox
			Me.SuspendLayout()
			'
			'Description
			'
			Me.Description.Location = New System.Drawing.Point(237, 0)
			Me.Description.Size = New System.Drawing.Size(344, 23)
			Me.Description.Text = My.Resources.IfTargetTableDoesnt
			'
			'lblTargetTable
			'
			Me.lblTargetTable.AutoSize = True
			Me.lblTargetTable.Font = New System.Drawing.Font(My.Resources.Microsoft_Sans_Serif, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblTargetTable.Location = New System.Drawing.Point(202, 11)
			Me.lblTargetTable.Name = My.Resources.lblTargetTable
			Me.lblTargetTable.Size = New System.Drawing.Size(66, 18)
			Me.lblTargetTable.TabIndex = 1
			Me.lblTargetTable.Text = My.Resources.TargetTable
			'
			'cmbDstTable
			'
			Me.cmbDstTable.FormattingEnabled = True
			Me.cmbDstTable.Location = New System.Drawing.Point(202, 31)
			Me.cmbDstTable.Name = My.Resources.cmbDstTable
			Me.cmbDstTable.Size = New System.Drawing.Size(164, 24)
			Me.cmbDstTable.TabIndex = 2
			AddHandler Me.cmbDstTable.SelectedIndexChanged, AddressOf Me.cmbDstTable_SelectedIndexChanged
			AddHandler Me.cmbDstTable.Leave, AddressOf Me.cmbDstTable_Leave
			'
			'lblImportCols
			'
			Me.lblImportCols.AutoSize = True
			Me.lblImportCols.Location = New System.Drawing.Point(6, 58)
			Me.lblImportCols.Name = My.Resources.lblImportCols
			Me.lblImportCols.Size = New System.Drawing.Size(121, 17)
			Me.lblImportCols.TabIndex = 11
			Me.lblImportCols.Text = My.Resources.ImportColumns
			'
			'listImportCols
			'
			Me.listImportCols.FormattingEnabled = True
			Me.listImportCols.ItemHeight = 16
			Me.listImportCols.Location = New System.Drawing.Point(9, 78)
			Me.listImportCols.Name = My.Resources.listImportCols
			Me.listImportCols.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
			Me.listImportCols.Size = New System.Drawing.Size(175, 196)
			Me.listImportCols.TabIndex = 10
			AddHandler Me.listImportCols.SelectedIndexChanged, AddressOf Me.listImportCols_SelectedIndexChanged
			'
			'btnMoveUpImportCol
			'
			Me.btnMoveUpImportCol.Image = CType(resources.GetObject("btnMoveUpImportCol.Image"), System.Drawing.Image)
			Me.btnMoveUpImportCol.Location = New System.Drawing.Point(64, 280)
			Me.btnMoveUpImportCol.Name = My.Resources.btnMoveUpImportCol
			Me.btnMoveUpImportCol.Size = New System.Drawing.Size(28, 27)
			Me.btnMoveUpImportCol.TabIndex = 12
			Me.btnMoveUpImportCol.UseVisualStyleBackColor = True
			AddHandler Me.btnMoveUpImportCol.Click, AddressOf Me.btnMoveUpImportCol_Click
			'
			'btnMoveDownCol
			'
			Me.btnMoveDownCol.Image = CType(resources.GetObject("btnMoveDownCol.Image"), System.Drawing.Image)
			Me.btnMoveDownCol.Location = New System.Drawing.Point(98, 280)
			Me.btnMoveDownCol.Name = My.Resources.btnMoveDownCol
			Me.btnMoveDownCol.Size = New System.Drawing.Size(29, 27)
			Me.btnMoveDownCol.TabIndex = 13
			Me.btnMoveDownCol.UseVisualStyleBackColor = True
			AddHandler Me.btnMoveDownCol.Click, AddressOf Me.btnMoveDownCol_Click
			'
			'propAttributes
			'
			Me.propAttributes.HelpVisible = False
			Me.propAttributes.Location = New System.Drawing.Point(201, 78)
			Me.propAttributes.Name = My.Resources.propAttributes
			Me.propAttributes.PropertySort = System.Windows.Forms.PropertySort.NoSort
			Me.propAttributes.Size = New System.Drawing.Size(237, 196)
			Me.propAttributes.TabIndex = 16
			Me.propAttributes.ToolbarVisible = False
			'
			'lblColAttr
			'
			Me.lblColAttr.AutoSize = True
			Me.lblColAttr.Location = New System.Drawing.Point(198, 58)
			Me.lblColAttr.Name = My.Resources.lblColAttr
			Me.lblColAttr.Size = New System.Drawing.Size(124, 17)
			Me.lblColAttr.TabIndex = 17
			Me.lblColAttr.Text = My.Resources.ColumnAttributes
			'
			'lblSourceTable
			'
			Me.lblSourceTable.AutoSize = True
			Me.lblSourceTable.Font = New System.Drawing.Font(My.Resources.Microsoft_Sans_Serif, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblSourceTable.Location = New System.Drawing.Point(7, 11)
			Me.lblSourceTable.Name = My.Resources.lblSourceTable
			Me.lblSourceTable.Size = New System.Drawing.Size(84, 18)
			Me.lblSourceTable.TabIndex = 18
			Me.lblSourceTable.Text = My.Resources.SourceTable
			'
			'lblSrcTable
			'
			Me.lblSrcTable.Font = New System.Drawing.Font(My.Resources.Microsoft_Sans_Serif1, 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.lblSrcTable.Location = New System.Drawing.Point(7, 31)
			Me.lblSrcTable.Name = My.Resources.lblSrcTable
			Me.lblSrcTable.Size = New System.Drawing.Size(178, 24)
			Me.lblSrcTable.TabIndex = 19
			Me.lblSrcTable.Text = My.Resources.tblName
			'
			'btnRefreshTargets
			'
			Me.btnRefreshTargets.Image = CType(resources.GetObject("btnRefreshTargets.Image"), System.Drawing.Image)
			Me.btnRefreshTargets.Location = New System.Drawing.Point(372, 29)
			Me.btnRefreshTargets.Name = My.Resources.btnRefreshTargets
			Me.btnRefreshTargets.Size = New System.Drawing.Size(29, 27)
			Me.btnRefreshTargets.TabIndex = 20
			Me.btnRefreshTargets.UseVisualStyleBackColor = True
			AddHandler Me.btnRefreshTargets.Click, AddressOf Me.btnRefreshTargets_Click
			'
			'chkIdentityInsert
			'
			Me.chkIdentityInsert.AutoSize = True
			Me.chkIdentityInsert.Location = New System.Drawing.Point(205, 284)
			Me.chkIdentityInsert.Name = My.Resources.chkIdentityInsert
			Me.chkIdentityInsert.Size = New System.Drawing.Size(196, 21)
			Me.chkIdentityInsert.TabIndex = 21
			Me.chkIdentityInsert.Text = My.Resources.SetPropertyIDENTITY_INSERTOff
			Me.chkIdentityInsert.UseVisualStyleBackColor = True
			'
			'CopyTableStep2
			'
			Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
			Me.Controls.Add(Me.chkIdentityInsert)
			Me.Controls.Add(Me.btnRefreshTargets)
			Me.Controls.Add(Me.lblSrcTable)
			Me.Controls.Add(Me.lblSourceTable)
			Me.Controls.Add(Me.lblColAttr)
			Me.Controls.Add(Me.propAttributes)
			Me.Controls.Add(Me.btnMoveDownCol)
			Me.Controls.Add(Me.btnMoveUpImportCol)
			Me.Controls.Add(Me.lblImportCols)
			Me.Controls.Add(Me.listImportCols)
			Me.Controls.Add(Me.cmbDstTable)
			Me.Controls.Add(Me.lblTargetTable)
			Me.Name = My.Resources.CopyTableStep2
			Me.NextStep = My.Resources.CopyTableStep3
			Me.PreviousStep = My.Resources.CopyTableStep1
			Me.Size = New System.Drawing.Size(743, 336)
			Me.StepDescription = My.Resources.StepDescriptionFor
			Me.StepTitle = My.Resources.TargetTableImportColumns
			AddHandler Me.ShowStep, AddressOf Me.CopyTableStep2_ShowStep
			AddHandler Me.ResetStep, AddressOf Me.CopyTableStep2_ResetStep
			AddHandler Me.ValidateStep, AddressOf Me.CopyTableStep2_ValidateStep
			Me.Controls.SetChildIndex(Me.lblTargetTable, 0)
			Me.Controls.SetChildIndex(Me.cmbDstTable, 0)
			Me.Controls.SetChildIndex(Me.Description, 0)
			Me.Controls.SetChildIndex(Me.listImportCols, 0)
			Me.Controls.SetChildIndex(Me.lblImportCols, 0)
			Me.Controls.SetChildIndex(Me.btnMoveUpImportCol, 0)
			Me.Controls.SetChildIndex(Me.btnMoveDownCol, 0)
			Me.Controls.SetChildIndex(Me.propAttributes, 0)
			Me.Controls.SetChildIndex(Me.lblColAttr, 0)
			Me.Controls.SetChildIndex(Me.lblSourceTable, 0)
			Me.Controls.SetChildIndex(Me.lblSrcTable, 0)
			Me.Controls.SetChildIndex(Me.btnRefreshTargets, 0)
			Me.Controls.SetChildIndex(Me.chkIdentityInsert, 0)
			Me.ResumeLayout(False)
			Me.PerformLayout()
			
		End Sub
		
		Private components As System.ComponentModel.IContainer
		
		Private lblTargetTable As System.Windows.Forms.Label
		
		Private cmbDstTable As System.Windows.Forms.ComboBox
		
		Private lblImportCols As System.Windows.Forms.Label
		
		Private listImportCols As System.Windows.Forms.ListBox
		
		Private btnMoveUpImportCol As System.Windows.Forms.Button
		
		Private btnMoveDownCol As System.Windows.Forms.Button
		
		Private propAttributes As System.Windows.Forms.PropertyGrid
		
		Private lblColAttr As System.Windows.Forms.Label
		
		Private lblSourceTable As System.Windows.Forms.Label
		
		Private lblSrcTable As System.Windows.Forms.Label
		
		Private btnRefreshTargets As System.Windows.Forms.Button
		
		Private chkIdentityInsert As System.Windows.Forms.CheckBox
	End Class
End Namespace
