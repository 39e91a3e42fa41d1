''' <summary>
''' Splits the SQL window's text into its statements.
''' </summary>
Friend NotInheritable Class SqlParser
    ''' <summary>
    ''' A statement ends at a semicolon outside quotes and brackets. Statements are trimmed, and
    ''' empty ones are dropped.
    ''' </summary>
    Friend Shared Function ParseText(ByVal sText As String) As String()
        Dim statements As New List(Of String)
        Dim sb As New Text.StringBuilder()
        Dim cClose As Char = ControlChars.NullChar
        For Each c As Char In sText
            If cClose <> ControlChars.NullChar Then
                If c = cClose Then cClose = ControlChars.NullChar
            ElseIf c = "'"c OrElse c = """"c Then
                cClose = c
            ElseIf c = "["c Then
                cClose = "]"c
            ElseIf c = ";"c Then
                statements.Add(sb.ToString())
                sb.Length = 0
                Continue For
            End If
            sb.Append(c)
        Next
        statements.Add(sb.ToString())
        Return statements.Select(Function(s) s.Trim()).Where(Function(s) s.Length > 0).ToArray()
    End Function
End Class
