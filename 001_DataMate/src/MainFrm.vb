Imports System.IO
Imports RegDbLib

''' <summary>
''' The main window: the connections tree, and the dialogs and SQL windows opened from it.
''' </summary>
Public Class MainFrm

    ''' <summary>
    ''' The running main window, set when it is created.
    ''' </summary>
    Friend Shared TheAppWnd As MainFrm

    Private m_licInfo As New LicenseInfo()
    Private m_bNagged As Boolean
    Private ReadOnly m_sqlForms As New List(Of SqlFrm)

    Public Sub New()
        InitializeComponent()
        TheAppWnd = Me
    End Sub

    ''' <summary>
    ''' A RegDb newly opened on the program's settings file; the caller closes it.
    ''' </summary>
    Friend Shared Function GetOpenRegDb() As RegDb
        Dim reg As New RegDb()
        reg.Open(Path.Combine(reg.GetCommonAppDataFolder(), My.Resources.RegDbFile), True)
        Return reg
    End Function

    Friend ReadOnly Property LicenseInfo() As LicenseInfo
        Get
            Return m_licInfo
        End Get
    End Property

    ''' <summary>
    ''' Called once the trial dialog has been shown.
    ''' </summary>
    Friend Sub SetNagged()
        m_bNagged = True
    End Sub

    ''' <summary>
    ''' Unlicensed, the trial dialog comes first, once.
    ''' </summary>
    Private Sub MainFrm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Not LicenseInfo.IsLicensed AndAlso Not m_bNagged Then
            Dim dlg As New TrialDlg(My.Resources.TrialTitle)
            dlg.ShowDialog(Me)
        End If
        ShowStartupDialog()
    End Sub

    ''' <summary>
    ''' Opens the dialog that the StartupDialog setting names. Where RegDb can't be read there is no
    ''' setting, and no dialog opens.
    ''' </summary>
    Private Sub ShowStartupDialog()
        Dim val As Object
        Try
            Dim reg As RegDb = GetOpenRegDb()
            val = reg.GetValue(reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, My.Resources.REGPATH_Core, True), My.Resources.REGENTRY_StartupDialog)
            reg.Close()
        Catch
            Return
        End Try
        If val IsNot Nothing Then
            Select Case DirectCast(val, StartupDialog)
                Case StartupDialog.Connection
                    Connect()
                Case StartupDialog.WebConnection
                    WebConnect()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the Connect dialog; the connection it opens joins the tree and gets a SQL window.
    ''' </summary>
    Private Sub Connect()
        Dim dlg As New ConnectFrm()
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            AddConnection(dlg.DbConn)
        End If
    End Sub

    ''' <summary>
    ''' The same for the Web Connect dialog.
    ''' </summary>
    Private Sub WebConnect()
        Dim dlg As New WebConnectFrm()
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            AddConnection(dlg.WebConn)
        End If
    End Sub

    Private Sub AddConnection(ByVal conn As DbConn)
        Try
            DbView.AddConnection(conn)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        OpenSqlFrm(conn)
    End Sub

    ''' <summary>
    ''' Opens a SQL window on the connection; the window is kept until it closes.
    ''' </summary>
    Private Function OpenSqlFrm(ByVal conn As DbConn) As SqlFrm
        Dim frm As New SqlFrm(conn)
        m_sqlForms.Add(frm)
        frm.SetTitle("")
        frm.Show()
        Return frm
    End Function

    Friend Sub SqlFormClosed(ByVal frm As SqlFrm)
        m_sqlForms.Remove(frm)
    End Sub

    ''' <summary>
    ''' The connection that a node of the tree belongs to.
    ''' </summary>
    Private Shared Function ConnOfNode(ByVal node As TreeNode) As DbConn
        Do While DirectCast(node.Tag, NodeInfo).NodeType <> NodeType.Connection
            node = node.Parent
        Loop
        Return DirectCast(DirectCast(node.Tag, NodeInfo).Tag, DbConn)
    End Function

    Private Shared Function TypeOfNode(ByVal node As TreeNode) As NodeType
        Return If(node Is Nothing, NodeType.None, DirectCast(node.Tag, NodeInfo).NodeType)
    End Function

    ''' <summary>
    ''' A double click on a table opens it in a SQL window.
    ''' </summary>
    Private Sub DbView_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles DbView.NodeMouseDoubleClick
        If TypeOfNode(e.Node) = NodeType.Table Then
            OpenSqlFrm(ConnOfNode(e.Node)).ExecuteCmd(e.Node.Text, CommandType.TableDirect, True)
        End If
    End Sub

    ''' <summary>
    ''' The SQL window and the import act on the connection of the selected node, the table copy on
    ''' a selected table. The node under the mouse is selected first, so the menu acts on it.
    ''' </summary>
    Private Sub ctxTree_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxTree.Opening
        Dim node As TreeNode = DbView.GetNodeAt(DbView.PointToClient(Control.MousePosition))
        If node IsNot Nothing Then DbView.SelectedNode = node
        Dim eType As NodeType = TypeOfNode(DbView.SelectedNode)
        mnuSqlWindow.Enabled = eType > NodeType.Connections
        mnuImport.Enabled = eType > NodeType.Connections
        mnuCopyTable.Enabled = eType = NodeType.Table
    End Sub

    Private Sub mnuSqlWindow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSqlWindow.Click
        OpenSqlFrm(ConnOfNode(DbView.SelectedNode))
    End Sub

    Private Sub mnuImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImport.Click
        Dim w As New ImportWizard.ImportWizard(ConnOfNode(DbView.SelectedNode))
        w.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Copies the whole selected table, with the column schema its node holds.
    ''' </summary>
    Private Sub mnuCopyTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopyTable.Click
        Dim node As TreeNode = DbView.SelectedNode
        Dim connDst As DbConn = SelectConnectionDlg.PickDestination(Me)
        If connDst IsNot Nothing Then
            Dim w As New CopyTableWizard.CopyTableWizard(ConnOfNode(node), node.Text, connDst, Nothing, DirectCast(DirectCast(node.Tag, NodeInfo).Tag, DataTable))
            w.ShowDialog(Me)
        End If
    End Sub

    Private Sub mnuWebConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWebConnect.Click
        WebConnect()
    End Sub

    Private Sub mnuConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuConnect.Click
        Connect()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

End Class
