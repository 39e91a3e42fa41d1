Imports System.Reflection

''' <summary>
''' Lets the user pick an add-in view: an assembly, then one of its Control classes that implements
''' ISqlView. SelectedAddIn holds the choice after OK.
''' </summary>
Public Class SelectAddInFrm

    Friend Class AddIn
        Friend Asm As Assembly
        Friend ClassName As String
    End Class

    Friend SelectedAddIn As AddIn
    Private m_asm As Assembly

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog()
        dlg.Filter = My.Resources.AddInFilter
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            txtAssembly.Text = dlg.FileName
            btnLoad.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Lists the assembly's public, creatable Control classes that implement ISqlView.
    ''' </summary>
    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        lstClasses.Items.Clear()
        Try
            m_asm = Assembly.LoadFrom(txtAssembly.Text.Trim())
            For Each t As Type In m_asm.GetExportedTypes()
                If GetType(Control).IsAssignableFrom(t) AndAlso GetType(ISqlView).IsAssignableFrom(t) AndAlso Not t.IsAbstract Then
                    lstClasses.Items.Add(t.FullName)
                End If
            Next
            If lstClasses.Items.Count > 0 Then lstClasses.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Without a picked class the dialog stays open; with one it closes with OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If lstClasses.SelectedItem Is Nothing Then
            MessageBox.Show(Me, My.Resources.AddInPickClass, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        SelectedAddIn = New AddIn With {.Asm = m_asm, .ClassName = CStr(lstClasses.SelectedItem)}
        DialogResult = DialogResult.OK
    End Sub

End Class
