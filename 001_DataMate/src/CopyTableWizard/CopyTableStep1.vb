' Lets the user pick which columns of a source table to copy, using two list boxes: the left one
' holds available columns and the right one holds chosen ones. When the step is shown with both
' lists empty, the left list is filled from the wizard's table schema, fetched from the source
' connection if needed. Buttons and double-clicks move items between the lists. Validation needs
' at least one chosen column and copies the right list, in order, into ImportCols for later steps.
Option Strict On
#Region " Imports "

Imports System.ComponentModel
Imports TSWizards

#End Region

Namespace CopyTableWizard
	Friend Class CopyTableStep1 : Inherits BaseInteriorStep

		' Members
		Friend ImportCols As List(Of ColumnAttributes)	' Columns to Import (null = uninitialized)


#Region " Vars "

		Private _SrcDb As DbConn
		Private _TrgDb As DbConn

#End Region

		Friend Sub New(ByVal src As DbConn, ByVal dst As DbConn)
			InitializeComponent()
			_SrcDb = src
			_TrgDb = dst
		End Sub


#Region " CopyTableStep1_ShowStep "

		''' <summary>
		''' The lists are filled only when both are empty, so coming back to this step keeps the
		''' user's earlier choices.
		''' </summary>
		Private Sub CopyTableStep1_ShowStep(ByVal o As Object, ByVal e As ShowStepEventArgs)
			Try
				ImportCols = Nothing
				If (Me.ListBoxLeft.Items.Count = 0) AndAlso (Me.ListBoxRight.Items.Count = 0) Then
					' this table needs to be copied complete
					Dim WizObj As CopyTableWizard = TryCast(Wizard, CopyTableWizard)
					Dim TblName As String = WizObj.SrcTable, ColAttr As CopyTableColumnAttributes
					Me.LabelSrcTable.Text = TblName
					Dim dt As DataTable = WizObj.TblSchema

					' With no table name, the columns of the wizard's DataTable itself define the
					' schema, and every column is marked for import.
					If TblName Is Nothing Then	' this sets the SQL column schema
						' get all columns to table schema
						For Each col As DataColumn In dt.Columns
							ColAttr = New CopyTableColumnAttributes(Nothing, _SrcDb.GetDbTypes())
							ColAttr.Name = col.ColumnName
							ColAttr.Import = True
							Me.ListBoxLeft.Items.Add(ColAttr)
						Next
					Else
						Dim row As DataRow

						' this is a table definition
						If dt Is Nothing Then
							' we must fetch GetColumnSchema
							dt = _SrcDb.GetColumnSchema(TblName)
						End If

						' Each schema row describes one column; auto-increment columns get Import
						' set to False but are still listed for selection.
						For Each row In dt.Rows
							ColAttr = New CopyTableColumnAttributes(Nothing, _SrcDb.GetDbTypes())
							ColumnAttributes.SetFromDataRow(ColAttr, row, dt.Columns, _SrcDb.ConnectionType)
							ColAttr.Import = (ColAttr.AutoIncrement = False)
							Me.ListBoxLeft.Items.Add(ColAttr)
						Next
					End If
				End If
			Catch ex As Exception
				' Errors are only reported, so the step still appears, possibly with a partial
				' list.
				MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End Try
		End Sub

#End Region
#Region " CopyTableStep1_ResetStep "

		Private Sub CopyTableStep1_ResetStep(ByVal o As Object, ByVal e As EventArgs)
		End Sub

#End Region
#Region " CopyTableStep1_ValidateStep "

		' validate before Next
		Private Sub CopyTableStep1_ValidateStep(ByVal o As Object, ByVal e As CancelEventArgs)
			Try
				If ListBoxRight.Items.Count = 0 Then
					' Throwing here sends control to the Catch, which cancels moving to the next
					' step.
					Throw New Exception(My.Resources.CopyTableStep1SelectCol)
				End If
				' Order of the right list becomes the order of ImportCols.
				ImportCols = New List(Of ColumnAttributes)(ListBoxRight.Items.Count)	' set destination vars
				For n As Integer = 0 To ListBoxRight.Items.Count - 1
					Dim ImportCol As ColumnAttributes = DirectCast(ListBoxRight.Items(n), ColumnAttributes)
					ImportCols.Add(ImportCol)
				Next
			Catch ex As Exception
				e.Cancel = True
				MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End Try
		End Sub

#End Region
#Region " ButtonLeftToRight_Click "

		Private Sub ButtonLeftToRight_Click(ByVal sender As Object, ByVal e As EventArgs)
			' Index 0 of SelectedIndices is read again on each pass because removing an item
			' shifts later indices and updates the selection.
			Do While Me.ListBoxLeft.SelectedIndices.Count > 0
				Dim index As Integer = Me.ListBoxLeft.SelectedIndices(0)
				Dim item As Object = Me.ListBoxLeft.Items(index)
				Me.ListBoxLeft.Items.RemoveAt(index)
				Me.ListBoxRight.Items.Add(item)
			Loop
			Me.ListBoxLeft.ClearSelected()
		End Sub

#End Region
#Region " ButtonAllLeftToRight_Click "

		Private Sub ButtonAllLeftToRight_Click(ByVal sender As Object, ByVal e As EventArgs)
			' Always taking item 0 moves everything while keeping its order.
			Do While Me.ListBoxLeft.Items.Count > 0
				Dim item As Object = Me.ListBoxLeft.Items(0)
				Me.ListBoxLeft.Items.RemoveAt(0)
				Me.ListBoxRight.Items.Add(item)
			Loop
		End Sub

#End Region
#Region " ButtonRightToLeft_Click "

		Private Sub ButtonRightToLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
			' Walking from the last selected index down keeps earlier indices valid. With items 1
			' and 3 selected, 3 is removed first, so moved items arrive on the left in reverse
			' order.
			For n As Integer = Me.ListBoxRight.SelectedIndices.Count - 1 To 0 Step -1
				Dim index As Integer = Me.ListBoxRight.SelectedIndices(n)
				Dim item As Object = Me.ListBoxRight.Items(index)
				Me.ListBoxRight.Items.RemoveAt(index)
				Me.ListBoxLeft.Items.Add(item)
			Next
			Me.ListBoxRight.ClearSelected()
		End Sub

#End Region
#Region " ButtonAllRightToLeft_Click "

		Private Sub ButtonAllRightToLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
			Do While Me.ListBoxRight.Items.Count > 0
				Dim item As Object = Me.ListBoxRight.Items(0)
				Me.ListBoxRight.Items.RemoveAt(0)
				Me.ListBoxLeft.Items.Add(item)
			Loop
		End Sub

#End Region


#Region " ListBoxLeft_DoubleClick "

		Private Sub ListBoxLeft_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
			' A double-click moves every selected item, not just the clicked one.
			Me.ButtonLeftToRight_Click(Nothing, Nothing)
		End Sub

#End Region
#Region " ListBoxRight_DoubleClick "

		Private Sub ListBoxRight_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
			Me.ButtonRightToLeft_Click(Nothing, Nothing)
		End Sub

#End Region

	End Class
End Namespace
