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

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

End Class
