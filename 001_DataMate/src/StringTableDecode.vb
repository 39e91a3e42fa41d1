Partial Public Class StringTable
    ''' <summary>
    ''' Stand-in for the decoder, which this source does not hold: it returns the text it is
    ''' given, so every TextN keeps its encoded literal.
    ''' </summary>
    Private Shared Function Decode(ByVal sEncoded As String) As String
        Return sEncoded
    End Function
End Class
