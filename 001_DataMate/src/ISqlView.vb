''' <summary>
''' An add-in view for the SQL window's Custom tab: a Control that also implements this interface.
''' The window hands it its connection once and every result table as it comes.
''' </summary>
Public Interface ISqlView
    Sub SetConnection(ByVal conn As System.Data.Common.DbConnection)
    Sub SetDataTable(ByVal dt As DataTable)
End Interface
