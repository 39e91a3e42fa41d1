' Lets the user choose an existing destination table or type a new one, then review, reorder and
' map the columns picked in step 1 before the copy runs. On each show, ImportCols is read from
' step 1 and the list box is refilled from it; the table combo is filled only once. Changing the
' target rebuilds each column's EditableCopy, and selecting a column in the list shows either the
' column or its copy in the property grid. On validation the table name, column order, CREATE
' TABLE text and identity-insert flag are stored in the Friend fields for later steps.
Imports TSWizards
Imports System.ComponentModel
Imports SqlWeb

Namespace CopyTableWizard
	Partial Friend Class CopyTableStep2
		Inherits BaseInteriorStep
		
		Private mSrcConn As DbConn
		
		''' <summary>
		''' Destination connection, used to list tables, read column schemas and types, and build
		''' CREATE TABLE text.
		''' </summary>
		Private mDstConn As DbConn
		
		''' <summary>
		''' Taken from step 1 each time the step is shown, then replaced on validation by the list
		''' box order.
		''' </summary>
		Friend ImportCols As List(Of ColumnAttributes)
		
		Friend DstTableName As String
		
		''' <summary>
		''' Nothing when the target exists; otherwise the generated statement, or the dialog's
		''' edited text.
		''' </summary>
		Friend CreateTableSql As String
		
		Friend SetIdentityInsertOn As Boolean

		Friend Sub New(ByVal src As DbConn, ByVal dst As DbConn)
			InitializeComponent()
			mSrcConn = src
			mDstConn = dst
		End Sub
		
		''' <summary>
		''' Tables are loaded only while the combo is empty, so a chosen target survives going back
		''' and forth, but the column list is refilled every time because step 1 may have changed
		''' ImportCols.
		''' </summary>
		Private Sub CopyTableStep2_ShowStep(ByVal sender As Object, ByVal e As ShowStepEventArgs)
			Dim lWizard As CopyTableWizard = DirectCast(Wizard, CopyTableWizard)
			Dim lStep1 As CopyTableStep1 = DirectCast(lWizard.GetStep(WizardSteps.Step1), CopyTableStep1)
			ImportCols = lStep1.ImportCols
			If Me.cmbDstTable.Items.Count = 0 Then
				Me.lblSrcTable.Text = lWizard.SrcTable
				Me.LoadTargetTables(lWizard.DstTable)
				RefreshTargetColumns()
			End If
			Me.listImportCols.Items.Clear()
			For Each Col As ColumnAttributes In Me.ImportCols
				Me.listImportCols.Items.Add(Col)
			Next
		End Sub
		
		Private Sub CopyTableStep2_ResetStep(ByVal sender As Object, ByVal e As EventArgs)
		End Sub
		
		''' <summary>
		''' Every check throws, and the single Catch turns any failure into a cancelled step plus a
		''' warning, so the wizard stays on this page.
		''' </summary>
		Private Sub CopyTableStep2_ValidateStep(ByVal sender As Object, ByVal e As CancelEventArgs)
			Try
				Me.DstTableName = Me.cmbDstTable.Text.Trim
				' The columns go on in the order that Move Up and Move Down gave them.
				Me.ImportCols = Me.listImportCols.Items.Cast(Of ColumnAttributes)().ToList()
				If Me.DstTableName.Length = 0 Then Throw New Exception(My.Resources.DstTableNameReq)
				Dim lColAttr As CopyTableColumnAttributes
				For Each ColAttr As ColumnAttributes In Me.ImportCols
					lColAttr = TryCast(ColAttr, CopyTableColumnAttributes)
					' A copy exists only when the target table exists; its Name starts as Nothing,
					' so each column must be mapped to a target column before moving on. For a new
					' table the column's own DbType must be set instead.
					If lColAttr.EditableCopy IsNot Nothing Then
						If String.IsNullOrEmpty(lColAttr.EditableCopy.Name) Then Throw New Exception(String.Format(My.Resources.TgtColNameReqForCol_1, lColAttr.Name))
						If String.IsNullOrEmpty(lColAttr.EditableCopy.DbType) Then Throw New Exception(String.Format(My.Resources.TgtTypeReqForCol_1, lColAttr.Name))
					Else
						If String.IsNullOrEmpty(lColAttr.DbType) Then Throw New Exception(String.Format(My.Resources.DbTypeReq_1, lColAttr.Name))
					End If
				Next
				If Me.IsNewTable Then
					Me.CreateTableSql = Me.mDstConn.GetCreateTableSql(Me.DstTableName, ImportCols)
					Dim lFrm As CreateTableFrm = New CreateTableFrm(Me.CreateTableSql)
					' Cancel does not abort the step; it just keeps the generated SQL, while any
					' other result takes the edited text.
					If lFrm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then Me.CreateTableSql = lFrm.SqlText
				Else
					Me.CreateTableSql = Nothing
				End If
				Me.SetIdentityInsertOn = Me.chkIdentityInsert.Checked
			Catch ex As Exception
				e.Cancel = True
				MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End Try
		End Sub
		
		Private Sub btnRefreshTargets_Click(ByVal sender As Object, ByVal e As EventArgs)
			Me.LoadTargetTables(Nothing)
		End Sub
		
		''' <summary>
		''' Table names come from the table_name column when the schema has one, else from the first
		''' column. Each name is wrapped in a holder that later caches that table's column schema.
		''' </summary>
		Private Sub LoadTargetTables(ByVal tableToSelect As String)
			Me.cmbDstTable.Items.Clear()
			Dim dt As DataTable = Me.mDstConn.GetTables
			Dim lColumn As DataColumn
			Dim lDataField As String = My.Resources.table_name
			If dt.Columns.Contains(lDataField) Then
				lColumn = dt.Columns.Item(lDataField)
			Else
				lColumn = dt.Columns.Item(0)
			End If
			Dim lSetIdx As Integer = -1
			Dim lTbl As String
			Dim lIdx As Integer
			For Each dr As DataRow In dt.Rows
				lTbl = CStr(dr(lColumn))
				lIdx = Me.cmbDstTable.Items.Add(New CmbDataTableHolder(lTbl))
				If tableToSelect IsNot Nothing Then
					' This match is exact and case-sensitive, unlike the FindStringExact lookups.
					If String.Compare(lTbl, tableToSelect) = 0 Then lSetIdx = lIdx
				End If
			Next
			' With no match, or a Nothing argument, the combo is left with no selection after the
			' Clear.
			If lSetIdx > -1 Then
				Me.cmbDstTable.SelectedIndex = lSetIdx
			End If
		End Sub
		
		Private Sub cmbDstTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
			RefreshTargetColumns()
		End Sub
		
		Private Sub cmbDstTable_Leave(ByVal sender As Object, ByVal e As EventArgs)
			' FindStringExact ignores case, so typing "orders" selects an existing "Orders" rather
			' than being treated as a new table, while "ord" stays a new table.
			Dim lIsNewTable As Boolean = Me.cmbDstTable.SelectedIndex < 0
			If lIsNewTable Then
				Dim lTbl As String = Me.cmbDstTable.Text.Trim
				If lTbl.Length > 0 Then
					Dim lItemIdx As Integer = Me.cmbDstTable.FindStringExact(lTbl)
					If lItemIdx > -1 Then
						Me.cmbDstTable.SelectedIndex = lItemIdx
						lIsNewTable = False
					End If
				End If
				If lIsNewTable Then RefreshTargetColumns()
			End If
		End Sub
		
		''' <summary>
		''' For an existing target, the schema is read from the holder's cache or fetched once and
		''' cached, and each schema row becomes a ColumnAttributes with the destination's type list.
		''' Every import column then loses its old copy, and for an existing target gets a fresh
		''' read-only copy limited to those target columns.
		''' </summary>
		Private Sub RefreshTargetColumns()
			Try
				Dim lTgtCols() As ColumnAttributes = Nothing
				Dim lIsNewTable As Boolean = Me.IsNewTable
				If Not lIsNewTable Then
					Dim lDTHolder As CmbDataTableHolder = DirectCast(Me.cmbDstTable.Items.Item(Me.cmbDstTable.SelectedIndex), CmbDataTableHolder)
					Dim lTgtTbl As DataTable = lDTHolder.TblColSchema
					If lTgtTbl Is Nothing Then
						lTgtTbl = Me.mDstConn.GetColumnSchema(lDTHolder.TableName)
						lDTHolder.TblColSchema = lTgtTbl
					End If
					Dim lTgtColList As List(Of ColumnAttributes) = New List(Of ColumnAttributes)
					Dim lDbTypes() As String = Me.mDstConn.GetDbTypes
					Dim lColName As Object
					Dim lColAttr As ColumnAttributes
					For Each lRow As DataRow In lTgtTbl.Rows
						lColName = lRow(My.Resources.ColumnName)
						lColAttr = New ColumnAttributes(lColName.ToString, lDbTypes)
						ColumnAttributes.SetFromDataRow(lColAttr, lRow, lTgtTbl.Columns, Me.mDstConn.ConnectionType)
						lTgtColList.Add(lColAttr)
					Next
					lTgtCols = lTgtColList.ToArray
				End If
				For Each lCol As CopyTableColumnAttributes In Me.ImportCols
					lCol.EditableCopy = Nothing
					If Not lIsNewTable Then
						lCol.InternalClone()
						' Clearing the name forces an explicit mapping, which validation checks.
						lCol.EditableCopy.Name = Nothing
						lCol.EditableCopy.ReadOnly = True
						lCol.EditableCopy.AvailableCols = lTgtCols
					End If
				Next
				' The grid and selection are cleared so the grid cannot keep showing a copy that
				' was just replaced.
				Me.propAttributes.SelectedObject = Nothing
				Me.listImportCols.SelectedIndex = -1
			Catch ex As Exception
				MessageBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End Try
		End Sub
		
		Private Sub listImportCols_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
			Dim lColAttr As CopyTableColumnAttributes = TryCast(Me.listImportCols.SelectedItem, CopyTableColumnAttributes)
			If lColAttr IsNot Nothing Then
				' Existing targets show the mapping copy; new tables show the column itself, so
				' edits land where validation reads them.
				Me.propAttributes.SelectedObject = If(lColAttr.EditableCopy Is Nothing, lColAttr, lColAttr.EditableCopy)
			End If
		End Sub
		
		Private Sub btnMoveUpImportCol_Click(ByVal sender As Object, ByVal e As EventArgs)
			' Move Up Was Clicked.
			Dim lSelIdx As Integer = Me.listImportCols.SelectedIndex
			' Index 0 cannot move up and -1 means nothing is selected.
			If lSelIdx > 0 Then
				Dim c1 As Object = Me.listImportCols.Items.Item(lSelIdx)
				Me.listImportCols.Items.RemoveAt(lSelIdx)
				Me.listImportCols.Items.Insert(lSelIdx - 1, c1)
				' Keeping the moved item selected lets repeated clicks carry it further, for
				' example from 3 to 2 to 1.
				Me.listImportCols.SelectedIndex = lSelIdx - 1
			End If
		End Sub
		
		Private Sub btnMoveDownCol_Click(ByVal sender As Object, ByVal e As EventArgs)
			' Move Down Was Clicked.
			Dim lSelIdx As Integer = Me.listImportCols.SelectedIndex
			' The bottom item, or no selection, cannot move down.
			If lSelIdx > -1 AndAlso lSelIdx < Me.listImportCols.Items.Count - 1 Then
				Dim c1 As Object = Me.listImportCols.Items.Item(lSelIdx)
				Me.listImportCols.Items.RemoveAt(lSelIdx)
				Me.listImportCols.Items.Insert(lSelIdx + 1, c1)
				Me.listImportCols.SelectedIndex = lSelIdx + 1
			End If
		End Sub
		
		Friend ReadOnly Property IsNewTable() As Boolean
			Get
				' This uses the same rule as the Leave handler: text counts as new only when no
				' listed table has that name.
				Dim lNewTbl As Boolean = Me.cmbDstTable.SelectedIndex < 0
				Dim lTblName As String = Me.cmbDstTable.Text
				' With no selection and empty text the result stays True; validation rejects that
				' case by its empty-name check before this is used.
				If lNewTbl AndAlso lTblName.Length > 0 Then
					Dim lItemIdx As Integer = Me.cmbDstTable.FindStringExact(lTblName)
					If lItemIdx > -1 Then lNewTbl = False
				End If
				Return lNewTbl
			End Get
		End Property
	End Class
End Namespace
