Imports TenTec.Windows.iGridLib

Partial Class SqlFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SqlFrm))
        Dim LineMarginRender1 As Fireball.Windows.Forms.LineMarginRender = New Fireball.Windows.Forms.LineMarginRender
        Dim iGColPattern1 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern
        Me.iGCellStyleDesign3 = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.iGColHdrStyleDesign3 = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.toolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.btnCopyData = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMoreRows = New System.Windows.Forms.ToolStripButton
        Me.document = New Fireball.Syntax.SyntaxDocument(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.CodeEditor = New Fireball.Windows.Forms.CodeEditorControl
        Me.sqlTab = New System.Windows.Forms.TabControl
        Me.sqlPage = New System.Windows.Forms.TabPage
        Me.grid = New TenTec.Windows.iGridLib.iGrid
        Me.ctxMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItemCopyTable = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemSaveToFile = New System.Windows.Forms.ToolStripMenuItem
        Me.iGCellStyleDesign4 = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.iGColHdrStyleDesign4 = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.iGCellStyleDesign6 = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.customPage = New System.Windows.Forms.TabPage
        Me.BtnLoadCustom = New System.Windows.Forms.Button
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.sqlTab.SuspendLayout()
        Me.sqlPage.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxMenu.SuspendLayout()
        Me.customPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripLabel1, Me.toolStripButton1, Me.ToolStripButton3, Me.ToolStripButton4, Me.btnCopyData, Me.ToolStripDropDownButton1, Me.btnMoreRows})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(810, 27)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'toolStripLabel1
        '
        Me.toolStripLabel1.Name = "toolStripLabel1"
        Me.toolStripLabel1.Size = New System.Drawing.Size(13, 24)
        Me.toolStripLabel1.Text = " "
        '
        'toolStripButton1
        '
        Me.toolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButton1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.toolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButton1.Name = "toolStripButton1"
        Me.toolStripButton1.Size = New System.Drawing.Size(23, 24)
        Me.toolStripButton1.ToolTipText = "Execute (Ctrl-E)"
        AddHandler Me.toolStripButton1.Click, AddressOf Me.ExecuteMenuItem_Click
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 24)
        Me.ToolStripButton3.ToolTipText = "Open file (Ctrl-O)"
        AddHandler Me.ToolStripButton3.Click, AddressOf Me.OpenFileMenuItem1_Click
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 24)
        Me.ToolStripButton4.ToolTipText = "Save (Ctrl-S)"
        AddHandler Me.ToolStripButton4.Click, AddressOf Me.SaveFileMenuItem_Click
        '
        'btnCopyData
        '
        Me.btnCopyData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCopyData.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.btnCopyData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopyData.Name = "toolStripButton3"
        Me.btnCopyData.Size = New System.Drawing.Size(58, 24)
        Me.btnCopyData.Text = " Data"
        Me.btnCopyData.ToolTipText = "Copy to table..."
        AddHandler Me.btnCopyData.Click, AddressOf Me.MenuItemCopyTable_Click
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(65, 24)
        Me.ToolStripDropDownButton1.Text = "Export"
        Me.ToolStripDropDownButton1.ToolTipText = "Copy to disk file..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 24)
        Me.ToolStripMenuItem1.Text = "Export Data..."
        Me.ToolStripMenuItem1.ToolTipText = "Export this table or result set to a disk file"
        AddHandler Me.ToolStripMenuItem1.Click, AddressOf Me.ExportData
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(158, 24)
        Me.ToolStripMenuItem2.Text = "Load Settings..."
        Me.ToolStripMenuItem2.ToolTipText = "Open settings file that defines file type/columns/column names"
        AddHandler Me.ToolStripMenuItem2.Click, AddressOf Me.LoadExportSettings
        '
        'btnMoreRows
        '
        Me.btnMoreRows.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnMoreRows.Enabled = False
        Me.btnMoreRows.Image = CType(resources.GetObject("btnMoreRows.Image"), System.Drawing.Image)
        Me.btnMoreRows.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoreRows.Name = "btnMoreRows"
        Me.btnMoreRows.Size = New System.Drawing.Size(71, 24)
        Me.btnMoreRows.Text = "More rows"
        Me.btnMoreRows.ToolTipText = "Fetch 500 additional rows"
        AddHandler Me.btnMoreRows.Click, AddressOf Me.MoreRows_Click
        '
        'document
        '
        Me.document.Lines = New String() {""}
        Me.document.MaxUndoBufferSize = 1000
        Me.document.Modified = False
        Me.document.UndoStep = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 27)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CodeEditor)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.sqlTab)
        Me.SplitContainer1.Size = New System.Drawing.Size(810, 466)
        Me.SplitContainer1.SplitterDistance = 105
        Me.SplitContainer1.TabIndex = 4
        '
        'CodeEditor
        '
        Me.CodeEditor.ActiveView = Fireball.Windows.Forms.CodeEditor.ActiveView.BottomRight
        Me.CodeEditor.AutoListPosition = Nothing
        Me.CodeEditor.AutoListSelectedText = "a123"
        Me.CodeEditor.AutoListVisible = False
        Me.CodeEditor.CopyAsRTF = False
        Me.CodeEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CodeEditor.Document = Me.document
        Me.CodeEditor.FontSize = 12.0!
        Me.CodeEditor.InfoTipCount = 1
        Me.CodeEditor.InfoTipPosition = Nothing
        Me.CodeEditor.InfoTipSelectedIndex = 1
        Me.CodeEditor.InfoTipVisible = False
        LineMarginRender1.Bounds = New System.Drawing.Rectangle(19, 0, 20, 17)
        Me.CodeEditor.LineMarginRender = LineMarginRender1
        Me.CodeEditor.Location = New System.Drawing.Point(0, 0)
        Me.CodeEditor.LockCursorUpdate = False
        Me.CodeEditor.Name = "CodeEditor"
        Me.CodeEditor.Saved = False
        Me.CodeEditor.ShowScopeIndicator = False
        Me.CodeEditor.Size = New System.Drawing.Size(810, 105)
        Me.CodeEditor.SmoothScroll = False
        Me.CodeEditor.SplitviewH = -4
        Me.CodeEditor.SplitviewV = -4
        Me.CodeEditor.TabGuideColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.CodeEditor.TabIndex = 0
        Me.CodeEditor.WhitespaceColor = System.Drawing.SystemColors.ControlDark
        '
        'sqlTab
        '
        Me.sqlTab.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.sqlTab.Controls.Add(Me.sqlPage)
        Me.sqlTab.Controls.Add(Me.customPage)
        Me.sqlTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sqlTab.Location = New System.Drawing.Point(0, 0)
        Me.sqlTab.Name = "sqlTab"
        Me.sqlTab.SelectedIndex = 0
        Me.sqlTab.Size = New System.Drawing.Size(810, 357)
        Me.sqlTab.TabIndex = 0
        '
        'sqlPage
        '
        Me.sqlPage.Controls.Add(Me.grid)
        Me.sqlPage.Location = New System.Drawing.Point(4, 4)
        Me.sqlPage.Name = "sqlPage"
        Me.sqlPage.Padding = New System.Windows.Forms.Padding(3)
        Me.sqlPage.Size = New System.Drawing.Size(802, 328)
        Me.sqlPage.TabIndex = 0
        Me.sqlPage.Text = "Results"
        Me.sqlPage.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AutoWidthColMode = TenTec.Windows.iGridLib.iGAutoWidthColMode.HeaderAndCells
        iGColPattern1.CellStyle = Me.iGCellStyleDesign3
        iGColPattern1.ColHdrStyle = Me.iGColHdrStyleDesign3
        iGColPattern1.Width = 792
        Me.grid.Cols.AddRange(New TenTec.Windows.iGridLib.iGColPattern() {iGColPattern1})
        Me.grid.ContextMenuStrip = Me.ctxMenu
        Me.grid.DefaultCol.CellStyle = Me.iGCellStyleDesign4
        Me.grid.DefaultCol.ColHdrStyle = Me.iGColHdrStyleDesign4
        Me.grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grid.FocusRectColor1 = System.Drawing.SystemColors.ControlDark
        Me.grid.FocusRectColor2 = System.Drawing.SystemColors.ControlDark
        Me.grid.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grid.GroupBox.Visible = True
        Me.grid.Header.Height = 23
        Me.grid.Location = New System.Drawing.Point(3, 3)
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.RowHeader.Visible = True
        Me.grid.RowTextCol.CellStyle = Me.iGCellStyleDesign6
        Me.grid.ScrollGroupRows = True
        Me.grid.SelCellsBackColor = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grid.SelCellsBackColorNoFocus = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.grid.SelCellsForeColor = System.Drawing.Color.Black
        Me.grid.SelCellsForeColorNoFocus = System.Drawing.Color.Black
        Me.grid.SelectionMode = TenTec.Windows.iGridLib.iGSelectionMode.MultiExtended
        Me.grid.Size = New System.Drawing.Size(796, 322)
        Me.grid.TabIndex = 0
        Me.grid.TreeCol = Nothing
        Me.grid.TreeLines.Color = System.Drawing.SystemColors.WindowText
        Me.grid.UIStrings.GroupBoxHintText = "Drag a column header here to group by that column"
        AddHandler Me.grid.CellMouseUp, AddressOf Me.Grid_CellMouseUp
        AddHandler Me.grid.CellMouseLeave, AddressOf Me.Grid_CellMouseLeave
        AddHandler Me.grid.RowHdrMouseDown, AddressOf Me.Grid_RowHdrMouseDown
        AddHandler Me.grid.CellDynamicFormatting, AddressOf Me.Grid_CellDynamicFormatting
        AddHandler Me.grid.KeyDown, AddressOf Me.Grid_KeyDown
        AddHandler Me.grid.CellMouseDown, AddressOf Me.Grid_CellMouseDown
        AddHandler Me.grid.BeforeCommitEdit, AddressOf Me.Grid_BeforeCommitEdit
        AddHandler Me.grid.RowHdrMouseUp, AddressOf Me.Grid_RowHdrMouseUp
        AddHandler Me.grid.CellMouseEnter, AddressOf Me.Grid_CellMouseEnter
        AddHandler Me.grid.CurCellChanged, AddressOf Me.Grid_CurCellChanged
        AddHandler Me.grid.CustomDrawRowHdrForeground, AddressOf Me.Grid_CustomDrawRowHdrForeground
        AddHandler Me.grid.CurRowChanged, AddressOf Me.Grid_CurRowChanged
        '
        'ctxMenu
        '
        Me.ctxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemCopyTable, Me.MenuItemCopy, Me.MenuItemSaveToFile})
        Me.ctxMenu.Name = "ctxMenu"
        Me.ctxMenu.Size = New System.Drawing.Size(241, 76)
        AddHandler Me.ctxMenu.Opening, AddressOf Me.ContextMenuClicked
        '
        'MenuItemCopyTable
        '
        Me.MenuItemCopyTable.Name = "MenuItemCopyTable"
        Me.MenuItemCopyTable.Size = New System.Drawing.Size(240, 24)
        Me.MenuItemCopyTable.Text = "Copy to table..."
        AddHandler Me.MenuItemCopyTable.Click, AddressOf Me.MenuItemCopyTable_Click
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Name = "MenuItemCopy"
        Me.MenuItemCopy.Size = New System.Drawing.Size(240, 24)
        Me.MenuItemCopy.Text = "Copy"
        AddHandler Me.MenuItemCopy.Click, AddressOf Me.Menu_Copy
        '
        'MenuItemSaveToFile
        '
        Me.MenuItemSaveToFile.Name = "MenuItemSaveToFile"
        Me.MenuItemSaveToFile.Size = New System.Drawing.Size(240, 24)
        Me.MenuItemSaveToFile.Text = "Save BLOB to file..."
        AddHandler Me.MenuItemSaveToFile.Click, AddressOf Me.Menu_SaveToFile
        '
        'customPage
        '
        Me.customPage.Controls.Add(Me.BtnLoadCustom)
        Me.customPage.Location = New System.Drawing.Point(4, 4)
        Me.customPage.Name = "customPage"
        Me.customPage.Padding = New System.Windows.Forms.Padding(3)
        Me.customPage.Size = New System.Drawing.Size(802, 328)
        Me.customPage.TabIndex = 1
        Me.customPage.Text = "Custom"
        Me.customPage.UseVisualStyleBackColor = True
        '
        'BtnLoadCustom
        '
        Me.BtnLoadCustom.Location = New System.Drawing.Point(41, 20)
        Me.BtnLoadCustom.Name = "BtnLoadCustom"
        Me.BtnLoadCustom.Size = New System.Drawing.Size(213, 32)
        Me.BtnLoadCustom.TabIndex = 0
        Me.BtnLoadCustom.Text = "Load Custom Component"
        Me.BtnLoadCustom.UseVisualStyleBackColor = True
        AddHandler Me.BtnLoadCustom.Click, AddressOf Me.OpenCustomComponent
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 493)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(810, 22)
        Me.StatusBar.TabIndex = 5
        Me.StatusBar.Text = "statusStrip1"
        '
        'SqlFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(810, 515)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusBar)
        Me.Name = "SqlFrm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        AddHandler Me.Load, AddressOf Me.SqlFrm_Load
        AddHandler Me.FormClosed, AddressOf Me.TheForm_Closed
        AddHandler Me.FormClosing, AddressOf Me.SqlFrm_Closing
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.sqlTab.ResumeLayout(False)
        Me.sqlPage.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxMenu.ResumeLayout(False)
        Me.customPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private ToolStrip1 As System.Windows.Forms.ToolStrip
    Private toolStripButton1 As System.Windows.Forms.ToolStripButton
    Private toolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Private document As Fireball.Syntax.SyntaxDocument
    Private SplitContainer1 As System.Windows.Forms.SplitContainer
    Private CodeEditor As Fireball.Windows.Forms.CodeEditorControl
    Private ctxMenu As System.Windows.Forms.ContextMenuStrip
    Private MenuItemCopyTable As System.Windows.Forms.ToolStripMenuItem
    Private iGCellStyleDesign4 As TenTec.Windows.iGridLib.iGCellStyle
    Private iGColHdrStyleDesign4 As TenTec.Windows.iGridLib.iGColHdrStyle
    Private iGCellStyleDesign6 As TenTec.Windows.iGridLib.iGCellStyle
    Private iGCellStyleDesign3 As TenTec.Windows.iGridLib.iGCellStyle
    Private iGColHdrStyleDesign3 As TenTec.Windows.iGridLib.iGColHdrStyle
    Private ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Private ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Private sqlTab As System.Windows.Forms.TabControl
    Private sqlPage As System.Windows.Forms.TabPage
    Private grid As TenTec.Windows.iGridLib.iGrid
    Private customPage As System.Windows.Forms.TabPage
    Private btnCopyData As System.Windows.Forms.ToolStripButton
    Private MenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Private MenuItemSaveToFile As System.Windows.Forms.ToolStripMenuItem
    Private BtnLoadCustom As System.Windows.Forms.Button
    Private StatusBar As System.Windows.Forms.StatusStrip
    Private btnMoreRows As System.Windows.Forms.ToolStripButton
    Private ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Private ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Private ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
