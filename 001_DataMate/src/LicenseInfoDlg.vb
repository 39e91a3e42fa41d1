' Builds a pipe-delimited string from the version given to the constructor, this machine's MAC
' addresses, its computer name and two registry values. It then encrypts the string and shows it
' as hex text. The constructor must set the version before the load handler reads it. Clicking the
' link opens a URL carrying that hex code.
Imports System.Text

Public Class LicenseInfoDlg

    Private m_sVer As String

    Public Sub New(ByVal sVer As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_sVer = sVer

    End Sub

    Private Sub LicenseInfoDlg_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sMacs() As String = MacAddr.GetMacs()
        Dim sb As StringBuilder = New StringBuilder()
        ' Field order is version, MAC count, each MAC, computer name, then the two registry
        ' values, so two MACs give seven fields.
        sb.Append(m_sVer) : sb.Append("|"c)
        sb.Append(sMacs.Length.ToString()) : sb.Append("|"c)
        For Each sMac As String In sMacs
            sb.Append(sMac) : sb.Append("|"c)
        Next
        sb.Append(System.Windows.Forms.SystemInformation.ComputerName)

        Dim s As String
        Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(My.Resources.RTLicSubKey, True)
        With rk
            If (rk IsNot Nothing) Then
                s = TryCast(.GetValue(My.Resources.LicInstIdValueName), String)
                sb.Append("|"c) : sb.Append(s)
                s = TryCast(.GetValue(My.Resources.LicInstCodeValueName), String)
                sb.Append("|"c) : sb.Append(s)
            Else
                ' Adds two pipes, keeping the same field count as when the key exists.
                sb.Append(" | | ")
            End If
        End With
        ' Encrypt the info.
        s = sb.ToString()
        Dim enc As System.Security.Cryptography.Rijndael = Utils.Encryption.GetEncryptor()
        Dim by() As Byte = Utils.Encryption.EncryptString(enc, s)
        s = Utils.HexEncoding.ToString(by)

        ' And render it in the textbox.
        txtCode.Text = s

        ' Set user name and expiry date.
        If (Not String.IsNullOrEmpty(MainFrm.TheAppWnd.LicenseInfo.LicName)) Then
            lblUser.Text = MainFrm.TheAppWnd.LicenseInfo.LicName
        End If
        ' An expiry of Date.MinValue counts as unset, so the label keeps its designer text.
        If (MainFrm.TheAppWnd.LicenseInfo.ExpiryDate > Date.MinValue) Then
            lblExpiry.Text = MainFrm.TheAppWnd.LicenseInfo.ExpiryDate.ToShortDateString()
        End If

    End Sub

    Private Sub lnkLic_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' The link's Tag and the hex code are format arguments 0 and 1.
        Dim s As String = String.Format(My.Resources.ApplyLicUrl, lnkLic.Tag.ToString(), txtCode.Text)
        System.Diagnostics.Process.Start(s)
    End Sub

End Class
