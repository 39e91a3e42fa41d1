Imports DataMate

''' <summary>
''' An example add-in view: it sums up each result the SQL window hands it, as the number of rows
''' and the names of the columns.
''' </summary>
Public Class ResultSummaryView
    Inherits Label
    Implements ISqlView

    Public Sub SetConnection(ByVal conn As System.Data.Common.DbConnection) Implements ISqlView.SetConnection
    End Sub

    Public Sub SetDataTable(ByVal dt As DataTable) Implements ISqlView.SetDataTable
        If dt Is Nothing Then
            Text = "No result"
        Else
            Text = String.Format("{0} rows: {1}", dt.Rows.Count, String.Join(", ", dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
        End If
    End Sub
End Class
