''' <summary>
''' Holds a table name and its column schema, and ToString returns the name for display.
''' </summary>
Friend Class CmbDataTableHolder
    Friend TableName As String
    Friend TblColSchema As DataTable

    Friend Sub New(ByVal sTableName As String)
        TableName = sTableName
    End Sub

    Public Overrides Function ToString() As String
        Return TableName
    End Function
End Class
