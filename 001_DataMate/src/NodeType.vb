''' <summary>
''' Pairs a tree node's kind with an attached object, and lists the node kinds.
''' </summary>
Friend Class NodeInfo
    Friend NodeType As NodeType
    Friend Tag As Object

End Class

Friend Enum NodeType
    None
    Connections
    Connection
    Tables
    Table
    Views
    View
End Enum
