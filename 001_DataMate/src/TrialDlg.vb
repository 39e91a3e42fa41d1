' Dialog that shows a caller-supplied title and an evaluation message. Loading it calls SetNagged
' on the main window and stores a purchase address. Its link opens that address in the default
' handler, and its button opens LicenseInfoDlg with the running assembly's version.
Imports System.Windows.Forms
Imports System.Diagnostics

Public Class TrialDlg
   Public Sub New(ByVal sMsg As String)
      MyBase.New()

      InitializeComponent()

      m_titleLbl.Text = sMsg

      Return
   End Sub

   Private Sub OnLoad(ByVal sender As Object, ByVal e As System.EventArgs)
      MainFrm.TheAppWnd.SetNagged()
      Me.m_nagTextBox.Text = Properties.Resources.EvalMsg

      ' The address is kept in the Tag because OnBuyNowClicked reads it from there, so the link
      ' only works after Load has run.
      Me.m_buyNowLink.Tag = "https://www.evdabex.example/datamate/prices.htm"

      Return
   End Sub

   Private Sub OnBuyNowClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
      ' Launch the Purchase page.
      Process.Start(CStr(Me.m_buyNowLink.Tag))

      Return
   End Sub

   Private Sub m_viewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim dlg As LicenseInfoDlg
      Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
      Dim ObjName As System.Reflection.AssemblyName = asm.GetName()

      ' Version.ToString gives the dotted form, such as 1.2.3.4.
      dlg = New LicenseInfoDlg(ObjName.Version.ToString)
      dlg.ShowDialog(Me)

      Return
   End Sub
End Class
