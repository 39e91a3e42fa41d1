''' <summary>
''' Asks for one line of text; TxtInput holds it after OK.
''' </summary>
Public Class InputDlg

    Friend Sub New(ByVal sPrompt As String, ByVal sTitle As String)
        InitializeComponent()
        lblPrompt.Text = sPrompt
        Text = sTitle
    End Sub

End Class
