' Implements the last page of the copy-table wizard, which shows a summary of the copy and then
' performs it. When the page is shown, it takes the source table, the destination table and the
' column list from the wizard and the second step, and fills two list views from them. On finish,
' it creates the destination table if it is new, reads the source rows and inserts them one by one
' with a parameterised INSERT. Step2 is assigned only in OnShowStep, so the finish and copy code
' relies on that method having run first.
Imports System.Text

Namespace CopyTableWizard
    Friend Partial Class CopyTableStep3
        Inherits TSWizards.BaseInteriorStep

        ''' <summary>
        ''' The source connection is read from and the destination connection is written to. Both
        ''' come from the constructor.
        ''' </summary>
        Private SrcDbConn As DbConn, DstDbConn As DbConn
        ''' <summary>
        ''' These steps are fetched from the wizard each time the page is shown, not in the
        ''' constructor.
        ''' </summary>
        Private Step1 As CopyTableStep1, Step2 As CopyTableStep2

        Friend Sub New(ByVal src As DbConn, ByVal dst As DbConn)
            InitializeComponent()
            SrcDbConn = src
            DstDbConn = dst
        End Sub

        ''' <summary>
        ''' Rebuilds both list views on every show, so they reflect any changes made in the earlier
        ''' steps.
        ''' </summary>
        Private Sub OnShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs)
            Step1 = DirectCast(Wizard.GetStep(Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP1_NAME), CopyTableStep1)
            Step2 = DirectCast(Wizard.GetStep(Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP2_NAME), CopyTableStep2)
            Dim w As CopyTableWizard = DirectCast(Wizard, CopyTableWizard)

            Dim lvi As ListViewItem

            ' add list view items of the source and destination table
            lvView.Items.Clear()
            lvi = lvView.Items.Add(Global.DataMate.My.Resources.English.Strings.SOURCE_TABLE)
            lvi.SubItems.Add(w.SrcTable)
            lvi = lvView.Items.Add(Global.DataMate.My.Resources.English.Strings.DESTINATION_TABLE)
            ' The destination entry gets the NEW_TABLE marker only when step 2 will create the
            ' table; otherwise an empty string goes into the format.
            lvi.SubItems.Add(String.Format(Global.DataMate.My.Resources.English.Strings.DESTINATION_TABLE_FMT, Step2.DstTableName, CStr(IIf(Step2.IsNewTable, Global.DataMate.My.Resources.English.Strings.NEW_TABLE, ""))))

            ' fill the list with ImportCols's column attributes
            Dim lvc As System.Windows.Forms.ListView.ColumnHeaderCollection = lvCols.Columns
            ' Headers are added only the first time, because this page can be shown again and the
            ' header collection is never cleared.
            If lvc.Count = 0 Then
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_NAME)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_DBTYPE)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_PRIMARY_KEY)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_ALLOW_NULLS)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_IDENTITY)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_AUTO_INCREMENT)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_DEFAULT_VALUE)
                lvc.Add(Global.DataMate.My.Resources.English.Strings.COL_IMPORT)
            End If

            lvCols.Items.Clear()
            For Each col As CopyTableColumnAttributes In Step2.ImportCols
                lvi = lvCols.Items.Add(col.Name)
                lvi.SubItems.Add(col.DbType)
                lvi.SubItems.Add(col.PrimaryKey.ToString)
                lvi.SubItems.Add(col.AllowNulls.ToString)
                lvi.SubItems.Add(col.Identity.ToString)
                lvi.SubItems.Add(col.AutoIncrement.ToString)
                lvi.SubItems.Add(col.DefaultValue)
                lvi.SubItems.Add(col.Import.ToString)
            Next
            ' Sizes each column to its header text rather than its contents.
            For Each col As ColumnHeader In lvc
                col.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Next

        End Sub

        ''' <summary>
        ''' Runs in two stages. If table creation fails, the method returns before any data is
        ''' copied and before the base finish runs.
        ''' </summary>
        Protected Overrides Sub OnFinish()

            Try
                If Step2.IsNewTable Then
                    DstDbConn.Execute(Step2.CreateTableSql, True)
                End If
            Catch ex As Exception
                Dim msg As String = String.Format(Global.DataMate.My.Resources.English.Strings.CREATE_TABLE_FAILED_FMT, ex.Message)
                MessageBox.Show(Me, msg, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            Try
                CopyTableData()
                MessageBox.Show(Global.DataMate.My.Resources.English.Strings.COPY_TABLE_SUCCEEDED)
                ' The base finish runs only after the copy has succeeded.
                MyBase.OnFinish()
            Catch ex As Exception
                Dim bt As MessageBoxButtons = MessageBoxButtons.OK
                Dim msg As String = String.Format(Global.DataMate.My.Resources.English.Strings.COPY_TABLE_FAILED_FMT, ex.Message)
                ' Only a table created by this wizard is offered for dropping; an existing
                ' destination table is left untouched.
                If Step2.IsNewTable Then
                    msg &= Global.DataMate.My.Resources.English.Strings.DROP_NEW_TABLE_QUESTION
                    bt = MessageBoxButtons.YesNo
                End If
                If MessageBox.Show(Me, msg, Nothing, bt, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    DstDbConn.Execute(String.Format(Global.DataMate.My.Resources.English.Strings.DROP_TABLE_SQL_FMT, Step2.DstTableName), True)
                End If
            End Try

        End Sub

        Private Function GetInsertSql(ByVal cols As List(Of ColumnAttributes), ByVal tblName As String) As String
            Dim colNames As New StringBuilder
            Dim params As New StringBuilder
            For Each col As CopyTableColumnAttributes In cols
                If col.Import Then
                    If colNames.Length > 0 Then
                        colNames.Append(Global.DataMate.My.Resources.English.Strings.COLUMN_LIST_SEPARATOR)
                    End If
                    colNames.Append("["c)
                    ' A column mapped in step 2 goes into the target column it was mapped to.
                    colNames.Append(If(col.EditableCopy Is Nothing, col.Name, col.EditableCopy.Name))
                    colNames.Append("]"c)

                    If params.Length > 0 Then
                        params.Append(Global.DataMate.My.Resources.English.Strings.PARAM_LIST_SEPARATOR)
                    End If
                    params.Append("@"c)
                    ' The parameter name always comes from the source column name with spaces
                    ' replaced by underscores, even when the target is a mapped column, so "Order
                    ' Date" becomes @Order_Date. This must match the names created in
                    ' CopyTableData.
                    params.Append(col.Name.Replace(" "c, "_"c))
                End If
            Next col
            Return String.Format(Global.DataMate.My.Resources.English.Strings.INSERT_SQL_FMT, tblName, colNames.ToString(), params.ToString())
        End Function

        ''' <summary>
        ''' A single command object is reused for the optional IDENTITY_INSERT statements and for
        ''' every row insert.
        ''' </summary>
        Private Sub CopyTableData()
            Dim w As CopyTableWizard = DirectCast(Wizard, CopyTableWizard)
            Dim cols As List(Of ColumnAttributes) = Step2.ImportCols
            Dim cmd As System.Data.Common.DbCommand = DstDbConn.DbConnection.CreateCommand
            Dim srcTableName As String = w.SrcTable
            Dim dstTableName As String = Step2.DstTableName

            Dim srcDt As DataTable
            ' With no source table name, the rows come from the wizard's TblSchema table instead
            ' of a SELECT.
            If srcTableName Is Nothing Then
                srcDt = w.TblSchema
            Else
                Dim sql As New StringBuilder
                sql.Append(Global.DataMate.My.Resources.English.Strings.SELECT_SQL_START)
                Dim first As Boolean = True
                ' The SELECT reads every column in the list, including ones not marked for import.
                For Each col As ColumnAttributes In cols
                    If Not first Then
                        sql.Append(Global.DataMate.My.Resources.English.Strings.SELECT_COLUMN_SEPARATOR)
                    Else
                        first = False
                    End If
                    sql.Append("["c)
                    sql.Append(col.Name)
                    sql.Append("]"c)
                Next col
                sql.Append(Global.DataMate.My.Resources.English.Strings.SELECT_SQL_FROM)
                sql.Append(srcTableName)
                sql.Append("]"c)
                Dim SrcSql As String = sql.ToString()
                srcDt = SrcDbConn.Execute(SrcSql, False)
            End If

            Dim rowCount As Integer = srcDt.Rows.Count
            ' When the application is not licensed, at most 20 rows are copied. For example, a
            ' source of 150 rows gives a count of 20, and a source of 7 rows stays at 7.
            rowCount = If(MainFrm.TheAppWnd.LicenseInfo.IsLicensed, rowCount, System.Math.Min(rowCount, 20))

            ' Identity values can then be written explicitly while the rows are inserted.
            If Step2.SetIdentityInsertOn Then
                cmd.CommandText = String.Format(Global.DataMate.My.Resources.English.Strings.IDENTITY_INSERT_ON_FMT, dstTableName)
                cmd.ExecuteNonQuery()
            End If
            cmd.CommandText = GetInsertSql(cols, dstTableName)

            With cmd.Parameters
                For rowIdx As Integer = 0 To rowCount - 1
                    Dim dr As DataRow = srcDt.Rows(rowIdx)
                    Dim srcColIdx As Integer = 0, dstParamIdx As Integer = 0
                    For srcColIdx = 0 To cols.Count - 1
                        If srcColIdx >= cols.Count Then Exit For

                        Dim col As CopyTableColumnAttributes = DirectCast(cols(srcColIdx), CopyTableColumnAttributes)
                        If col.Import Then
                            Dim p As System.Data.Common.DbParameter
                            ' Parameters are created and set up only for the first row. Later rows
                            ' reuse them by position, so dstParamIdx must follow the same
                            ' imported-column order as GetInsertSql.
                            If rowIdx = 0 Then
                                p = cmd.CreateParameter
                                p.ParameterName = String.Format("@{0}", col.Name.Replace(" "c, "_"c))
                                ' The parameter type is set from the mapped target column when
                                ' there is one, and otherwise from the source column itself.
                                DstDbConn.SetupDbParameter(p, If(col.EditableCopy, col))
                            Else
                                p = .Item(dstParamIdx)
                            End If

                            Dim t As System.Data.DbType = p.DbType

                            ' The source value is read by the column's name in the source table,
                            ' while dstParamIdx counts only imported columns. That keeps it in step
                            ' with the parameter order GetInsertSql writes.
                            p.Value = dr(col.Name)

                            If rowIdx = 0 Then .Add(p)
                            dstParamIdx += 1
                        End If
                    Next srcColIdx
                    ' Each row is inserted as its own command. If an insert fails, the rows
                    ' already inserted stay, and the exception reaches OnFinish.
                    cmd.ExecuteNonQuery()
                Next rowIdx
            End With

            If Step2.SetIdentityInsertOn Then
                cmd.CommandText = String.Format("SET IDENTITY_INSERT [{0}] OFF", dstTableName)
                cmd.ExecuteNonQuery()
            End If
        End Sub

    End Class
End Namespace
