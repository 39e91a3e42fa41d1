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

    Private Sub MainFrm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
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
        If val IsNot Nothing AndAlso DirectCast(val, StartupDialog) = StartupDialog.Connection Then
            Connect()
        End If
    End Sub

    ''' <summary>
    ''' Opens the Connect dialog; the connection it opens joins the tree.
    ''' </summary>
    Private Sub Connect()
        Dim dlg As New ConnectFrm()
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            AddConnection(dlg.DbConn)
        End If
    End Sub

    Private Sub AddConnection(ByVal conn As DbConn)
        Try
            DbView.AddConnection(conn)
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub mnuConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuConnect.Click
        Connect()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

End Class
