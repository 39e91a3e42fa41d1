''' <summary>
''' The SQL texts and names RegDb works with. They are not in this source: the blocks are
''' declared and hold no text, so RegDb.Open fails when it first uses one.
''' </summary>
Friend NotInheritable Class StringCipher
    Friend Shared ReadOnly DecryptedBlock01 As String
    Friend Shared ReadOnly DecryptedBlock02 As String
    Friend Shared ReadOnly DecryptedBlock03 As String
    Friend Shared ReadOnly DecryptedBlock04 As String
    Friend Shared ReadOnly DecryptedBlock05 As String
    Friend Shared ReadOnly DecryptedBlock06 As String
    Friend Shared ReadOnly DecryptedBlock07 As String
    Friend Shared ReadOnly DecryptedBlock08 As String
    Friend Shared ReadOnly DecryptedBlock09 As String
    Friend Shared ReadOnly DecryptedBlock10 As String
    Friend Shared ReadOnly DecryptedBlock11 As String
    Friend Shared ReadOnly DecryptedBlock12 As String
    Friend Shared ReadOnly DecryptedBlock13 As String
    Friend Shared ReadOnly DecryptedBlock14 As String
    Friend Shared ReadOnly DecryptedBlock15 As String
    Friend Shared ReadOnly DecryptedBlock16 As String
    Friend Shared ReadOnly DecryptedBlock17 As String
    Friend Shared ReadOnly DecryptedBlock18 As String
    Friend Shared ReadOnly DecryptedBlock19 As String
    Friend Shared ReadOnly DecryptedBlock20 As String
    Friend Shared ReadOnly DecryptedBlock21 As String
    Friend Shared ReadOnly DecryptedBlock22 As String
    Friend Shared ReadOnly DecryptedBlock23 As String
    Friend Shared ReadOnly DecryptedBlock24 As String
    Friend Shared ReadOnly DecryptedBlock25 As String
    Friend Shared ReadOnly DecryptedBlock26 As String
End Class
