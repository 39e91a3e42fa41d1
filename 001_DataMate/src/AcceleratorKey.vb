''' <summary>
''' A shortcut key used as a Hashtable key: AcceleratorKeys built from the same Keys are equal.
''' </summary>
Friend Class AcceleratorKey
    Private ReadOnly m_keys As Keys

    Friend Sub New(ByVal keyData As Keys)
        m_keys = keyData
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As AcceleratorKey = TryCast(obj, AcceleratorKey)
        Return other IsNot Nothing AndAlso other.m_keys = m_keys
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return m_keys.GetHashCode()
    End Function
End Class
