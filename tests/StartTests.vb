Public Class StartTests

    <Fact>
    Public Sub MainWindowIsTheAppWindowWithTheConnectionsRoot()
        Using frm As New MainFrm()
            Assert.Same(frm, MainFrm.TheAppWnd)
            Dim root As TreeNode = frm.DbView.GetConnectionsNode()
            Assert.Equal(NodeType.Connections, DirectCast(root.Tag, NodeInfo).NodeType)
        End Using
    End Sub

    <Fact>
    Public Sub UnlicensedTheMainWindowShowsTheTrialDialogFirst()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim nag As String = Nothing
            ui.OnShown(Of TrialDlg)(Sub(dlg)
                                       nag = UiDriver.Ctl(Of TextBox)(dlg, "m_nagTextBox").Text
                                       UiDriver.Click(dlg, "m_okBtn")
                                   End Sub)
            main.Show()
            Application.DoEvents()
            Assert.Equal(DataMate.Properties.Resources.EvalMsg, nag)
        End Using
    End Sub

End Class
