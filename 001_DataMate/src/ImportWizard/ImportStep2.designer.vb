Namespace ImportWizard
Partial Class ImportStep2
    Inherits TSWizards.BaseInteriorStep



    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportStep2))
        Me.LblTableName = New System.Windows.Forms.Label()
        Me.CmbTableName = New System.Windows.Forms.ComboBox()
        Me.LstAvailableCols = New System.Windows.Forms.ListBox()
        Me.LblAvailableCols = New System.Windows.Forms.Label()
        Me.ChkColNamesFrom1stLine = New System.Windows.Forms.CheckBox()
        Me.BtnImport = New System.Windows.Forms.Button()
        Me.BtnAll = New System.Windows.Forms.Button()
        Me.BtnDontImport = New System.Windows.Forms.Button()
        Me.BtnNone = New System.Windows.Forms.Button()
        Me.LblImportCols = New System.Windows.Forms.Label()
        Me.LstImportCols = New System.Windows.Forms.ListBox()
        Me.BtnMoveUp = New System.Windows.Forms.Button()
        Me.BtnMoveDown = New System.Windows.Forms.Button()
        Me.BtnAddCol = New System.Windows.Forms.Button()
        Me.BtnRemoveCol = New System.Windows.Forms.Button()
        Me.PropGridCol = New System.Windows.Forms.PropertyGrid()
        Me.LblColProps = New System.Windows.Forms.Label()
        Me.BtnReloadCols = New System.Windows.Forms.Button()
        Me.ChkIncludeIdentity = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(237, 0)
        Me.Description.Size = New System.Drawing.Size(344, 23)
        Me.Description.Text = "BaseInteriorStep3"
        '
        'LblTableName
        '
        Me.LblTableName.AutoSize = True
        Me.LblTableName.Location = New System.Drawing.Point(9, 3)
        Me.LblTableName.Name = "LblTableName"
        Me.LblTableName.Size = New System.Drawing.Size(87, 17)
        Me.LblTableName.TabIndex = 1
        Me.LblTableName.Text = "Table Name:"
        '
        'CmbTableName
        '
        Me.CmbTableName.FormattingEnabled = True
        Me.CmbTableName.Location = New System.Drawing.Point(9, 23)
        Me.CmbTableName.Name = "CmbTableName"
        Me.CmbTableName.Size = New System.Drawing.Size(164, 24)
        Me.CmbTableName.TabIndex = 2
        AddHandler Me.CmbTableName.SelectedIndexChanged, AddressOf Me.CmbTableName_SelectedIndexChanged
        AddHandler Me.CmbTableName.Leave, AddressOf Me.CmbTableName_Leave
        '
        'LstAvailableCols
        '
        Me.LstAvailableCols.FormattingEnabled = True
        Me.LstAvailableCols.ItemHeight = 16
        Me.LstAvailableCols.Location = New System.Drawing.Point(9, 76)
        Me.LstAvailableCols.Name = "LstAvailableCols"
        Me.LstAvailableCols.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstAvailableCols.Size = New System.Drawing.Size(164, 228)
        Me.LstAvailableCols.TabIndex = 3
        AddHandler Me.LstAvailableCols.DoubleClick, AddressOf Me.LstAvailableCols_DoubleClick
        '
        'LblAvailableCols
        '
        Me.LblAvailableCols.AutoSize = True
        Me.LblAvailableCols.Location = New System.Drawing.Point(6, 56)
        Me.LblAvailableCols.Name = "LblAvailableCols"
        Me.LblAvailableCols.Size = New System.Drawing.Size(123, 17)
        Me.LblAvailableCols.TabIndex = 4
        Me.LblAvailableCols.Text = "Available Columns:"
        '
        'ChkColNamesFrom1stLine
        '
        Me.ChkColNamesFrom1stLine.AutoSize = True
        Me.ChkColNamesFrom1stLine.Location = New System.Drawing.Point(205, 26)
        Me.ChkColNamesFrom1stLine.Name = "ChkColNamesFrom1stLine"
        Me.ChkColNamesFrom1stLine.Size = New System.Drawing.Size(235, 21)
        Me.ChkColNamesFrom1stLine.TabIndex = 5
        Me.ChkColNamesFrom1stLine.Text = "First line contains column names"
        Me.ChkColNamesFrom1stLine.UseVisualStyleBackColor = True
        AddHandler Me.ChkColNamesFrom1stLine.CheckedChanged, AddressOf Me.ChkColNamesFrom1stLine_CheckedChanged
        '
        'BtnImport
        '
        Me.BtnImport.Image = CType(resources.GetObject("ᙄᙆ.Image"), System.Drawing.Image)
        Me.BtnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImport.Location = New System.Drawing.Point(191, 94)
        Me.BtnImport.Name = "BtnImport"
        Me.BtnImport.Size = New System.Drawing.Size(100, 28)
        Me.BtnImport.TabIndex = 6
        Me.BtnImport.Text = "Import"
        Me.BtnImport.UseVisualStyleBackColor = True
        AddHandler Me.BtnImport.Click, AddressOf Me.BtnImport_Click
        '
        'BtnAll
        '
        Me.BtnAll.Image = CType(resources.GetObject("ᙅᙆ.Image"), System.Drawing.Image)
        Me.BtnAll.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAll.Location = New System.Drawing.Point(191, 128)
        Me.BtnAll.Name = "BtnAll"
        Me.BtnAll.Size = New System.Drawing.Size(100, 28)
        Me.BtnAll.TabIndex = 7
        Me.BtnAll.Text = "All"
        Me.BtnAll.UseVisualStyleBackColor = True
        AddHandler Me.BtnAll.Click, AddressOf Me.BtnAll_Click
        '
        'BtnDontImport
        '
        Me.BtnDontImport.Image = CType(resources.GetObject("ᙆᙆ.Image"), System.Drawing.Image)
        Me.BtnDontImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDontImport.Location = New System.Drawing.Point(191, 171)
        Me.BtnDontImport.Name = "BtnDontImport"
        Me.BtnDontImport.Size = New System.Drawing.Size(100, 28)
        Me.BtnDontImport.TabIndex = 8
        Me.BtnDontImport.Text = "Don't import"
        Me.BtnDontImport.UseVisualStyleBackColor = True
        AddHandler Me.BtnDontImport.Click, AddressOf Me.BtnDontImport_Click
        '
        'BtnNone
        '
        Me.BtnNone.Image = CType(resources.GetObject("ᙇᙆ.Image"), System.Drawing.Image)
        Me.BtnNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNone.Location = New System.Drawing.Point(191, 205)
        Me.BtnNone.Name = "BtnNone"
        Me.BtnNone.Size = New System.Drawing.Size(100, 28)
        Me.BtnNone.TabIndex = 9
        Me.BtnNone.Text = "None"
        Me.BtnNone.UseVisualStyleBackColor = True
        AddHandler Me.BtnNone.Click, AddressOf Me.BtnNone_Click
        '
        'LblImportCols
        '
        Me.LblImportCols.AutoSize = True
        Me.LblImportCols.Location = New System.Drawing.Point(304, 56)
        Me.LblImportCols.Name = "LblImportCols"
        Me.LblImportCols.Size = New System.Drawing.Size(121, 17)
        Me.LblImportCols.TabIndex = 11
        Me.LblImportCols.Text = "Columns to import:"
        '
        'LstImportCols
        '
        Me.LstImportCols.FormattingEnabled = True
        Me.LstImportCols.ItemHeight = 16
        Me.LstImportCols.Location = New System.Drawing.Point(307, 76)
        Me.LstImportCols.Name = "LstImportCols"
        Me.LstImportCols.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstImportCols.Size = New System.Drawing.Size(175, 196)
        Me.LstImportCols.TabIndex = 10
        AddHandler Me.LstImportCols.SelectedIndexChanged, AddressOf Me.LstImportCols_SelectedIndexChanged
        AddHandler Me.LstImportCols.DoubleClick, AddressOf Me.LstImportCols_DoubleClick
        '
        'BtnMoveUp
        '
        Me.BtnMoveUp.Image = CType(resources.GetObject("ᙊᙆ.Image"), System.Drawing.Image)
        Me.BtnMoveUp.Location = New System.Drawing.Point(308, 277)
        Me.BtnMoveUp.Name = "BtnMoveUp"
        Me.BtnMoveUp.Size = New System.Drawing.Size(28, 27)
        Me.BtnMoveUp.TabIndex = 12
        Me.BtnMoveUp.UseVisualStyleBackColor = True
        AddHandler Me.BtnMoveUp.Click, AddressOf Me.BtnMoveUp_Click
        '
        'BtnMoveDown
        '
        Me.BtnMoveDown.Image = CType(resources.GetObject("ᙋᙆ.Image"), System.Drawing.Image)
        Me.BtnMoveDown.Location = New System.Drawing.Point(342, 277)
        Me.BtnMoveDown.Name = "BtnMoveDown"
        Me.BtnMoveDown.Size = New System.Drawing.Size(29, 27)
        Me.BtnMoveDown.TabIndex = 13
        Me.BtnMoveDown.UseVisualStyleBackColor = True
        AddHandler Me.BtnMoveDown.Click, AddressOf Me.BtnMoveDown_Click
        '
        'BtnAddCol
        '
        Me.BtnAddCol.Image = CType(resources.GetObject("ᙘᙆ.Image"), System.Drawing.Image)
        Me.BtnAddCol.Location = New System.Drawing.Point(381, 277)
        Me.BtnAddCol.Name = "BtnAddCol"
        Me.BtnAddCol.Size = New System.Drawing.Size(29, 27)
        Me.BtnAddCol.TabIndex = 14
        Me.BtnAddCol.UseVisualStyleBackColor = True
        AddHandler Me.BtnAddCol.Click, AddressOf Me.BtnAddCol_Click
        '
        'BtnRemoveCol
        '
        Me.BtnRemoveCol.Image = CType(resources.GetObject("ᙍᙆ.Image"), System.Drawing.Image)
        Me.BtnRemoveCol.Location = New System.Drawing.Point(416, 277)
        Me.BtnRemoveCol.Name = "BtnRemoveCol"
        Me.BtnRemoveCol.Size = New System.Drawing.Size(29, 27)
        Me.BtnRemoveCol.TabIndex = 15
        Me.BtnRemoveCol.UseVisualStyleBackColor = True
        AddHandler Me.BtnRemoveCol.Click, AddressOf Me.BtnRemoveCol_Click
        '
        'PropGridCol
        '
        Me.PropGridCol.HelpVisible = False
        Me.PropGridCol.Location = New System.Drawing.Point(499, 76)
        Me.PropGridCol.Name = "PropGridCol"
        Me.PropGridCol.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropGridCol.Size = New System.Drawing.Size(237, 196)
        Me.PropGridCol.TabIndex = 16
        Me.PropGridCol.ToolbarVisible = False
        '
        'LblColProps
        '
        Me.LblColProps.AutoSize = True
        Me.LblColProps.Location = New System.Drawing.Point(496, 56)
        Me.LblColProps.Name = "LblColProps"
        Me.LblColProps.Size = New System.Drawing.Size(124, 17)
        Me.LblColProps.TabIndex = 17
        Me.LblColProps.Text = "Column Properties:"
        '
        'BtnReloadCols
        '
        Me.BtnReloadCols.Image = CType(resources.GetObject("ᙾᙆ.Image"), System.Drawing.Image)
        Me.BtnReloadCols.Location = New System.Drawing.Point(452, 277)
        Me.BtnReloadCols.Name = "BtnReloadCols"
        Me.BtnReloadCols.Size = New System.Drawing.Size(29, 27)
        Me.BtnReloadCols.TabIndex = 18
        Me.BtnReloadCols.UseVisualStyleBackColor = True
        AddHandler Me.BtnReloadCols.Click, AddressOf Me.BtnReloadCols_Click
        '
        'ChkIncludeIdentity
        '
        Me.ChkIncludeIdentity.AutoSize = True
        Me.ChkIncludeIdentity.Location = New System.Drawing.Point(452, 25)
        Me.ChkIncludeIdentity.Name = "ChkIncludeIdentity"
        Me.ChkIncludeIdentity.Size = New System.Drawing.Size(196, 21)
        Me.ChkIncludeIdentity.TabIndex = 22
        Me.ChkIncludeIdentity.Text = "Include ID (IDENTITY) field"
        Me.ChkIncludeIdentity.UseVisualStyleBackColor = True
        '
        'ImportStep2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChkIncludeIdentity)
        Me.Controls.Add(Me.BtnReloadCols)
        Me.Controls.Add(Me.LblColProps)
        Me.Controls.Add(Me.PropGridCol)
        Me.Controls.Add(Me.BtnRemoveCol)
        Me.Controls.Add(Me.BtnAddCol)
        Me.Controls.Add(Me.BtnMoveDown)
        Me.Controls.Add(Me.BtnMoveUp)
        Me.Controls.Add(Me.LblImportCols)
        Me.Controls.Add(Me.LstImportCols)
        Me.Controls.Add(Me.BtnNone)
        Me.Controls.Add(Me.BtnDontImport)
        Me.Controls.Add(Me.BtnAll)
        Me.Controls.Add(Me.BtnImport)
        Me.Controls.Add(Me.ChkColNamesFrom1stLine)
        Me.Controls.Add(Me.LblAvailableCols)
        Me.Controls.Add(Me.CmbTableName)
        Me.Controls.Add(Me.LblTableName)
        Me.Controls.Add(Me.LstAvailableCols)
        Me.Name = "ImportStep2"
        Me.NextStep = "ImportStep3"
        Me.PreviousStep = "ImportStep1"
        Me.Size = New System.Drawing.Size(743, 336)
        Me.StepDescription = "Specify the columns to import and their properties"
        Me.StepTitle = "Select Import Columns"
        AddHandler Me.ShowStep, AddressOf Me.ImportStep2_ShowStep
        AddHandler Me.ResetStep, AddressOf Me.ImportStep2_ResetStep
        AddHandler Me.ValidateStep, AddressOf Me.ImportStep2_ValidateStep
        Me.Controls.SetChildIndex(Me.LstAvailableCols, 0)
        Me.Controls.SetChildIndex(Me.LblTableName, 0)
        Me.Controls.SetChildIndex(Me.CmbTableName, 0)
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.LblAvailableCols, 0)
        Me.Controls.SetChildIndex(Me.ChkColNamesFrom1stLine, 0)
        Me.Controls.SetChildIndex(Me.BtnImport, 0)
        Me.Controls.SetChildIndex(Me.BtnAll, 0)
        Me.Controls.SetChildIndex(Me.BtnDontImport, 0)
        Me.Controls.SetChildIndex(Me.BtnNone, 0)
        Me.Controls.SetChildIndex(Me.LstImportCols, 0)
        Me.Controls.SetChildIndex(Me.LblImportCols, 0)
        Me.Controls.SetChildIndex(Me.BtnMoveUp, 0)
        Me.Controls.SetChildIndex(Me.BtnMoveDown, 0)
        Me.Controls.SetChildIndex(Me.BtnAddCol, 0)
        Me.Controls.SetChildIndex(Me.BtnRemoveCol, 0)
        Me.Controls.SetChildIndex(Me.PropGridCol, 0)
        Me.Controls.SetChildIndex(Me.LblColProps, 0)
        Me.Controls.SetChildIndex(Me.BtnReloadCols, 0)
        Me.Controls.SetChildIndex(Me.ChkIncludeIdentity, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private LblTableName As System.Windows.Forms.Label
    Private CmbTableName As System.Windows.Forms.ComboBox
    Private LstAvailableCols As System.Windows.Forms.ListBox
    Private LblAvailableCols As System.Windows.Forms.Label
    Private ChkColNamesFrom1stLine As System.Windows.Forms.CheckBox
    Private BtnImport As System.Windows.Forms.Button
    Private BtnAll As System.Windows.Forms.Button
    Private BtnDontImport As System.Windows.Forms.Button
    Private BtnNone As System.Windows.Forms.Button
    Private LblImportCols As System.Windows.Forms.Label
    Private LstImportCols As System.Windows.Forms.ListBox
    Private BtnMoveUp As System.Windows.Forms.Button
    Private BtnMoveDown As System.Windows.Forms.Button
    Private BtnAddCol As System.Windows.Forms.Button
    Private BtnRemoveCol As System.Windows.Forms.Button
    Private PropGridCol As System.Windows.Forms.PropertyGrid
    Private LblColProps As System.Windows.Forms.Label
    Private BtnReloadCols As System.Windows.Forms.Button
    Private ChkIncludeIdentity As System.Windows.Forms.CheckBox

End Class
End Namespace
