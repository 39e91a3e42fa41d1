' Builds a read-only preview of the export by filling a ListView with up to ten rows of the table,
' using the column list and header option from the second step and the file type from the first.
' The preview is rebuilt from scratch each time the step is shown, so later changes in the earlier
' steps appear in it. Any error during the build is shown in a message box.
Namespace ExportWizard
Friend Class ExportStep3
    Inherits TSWizards.BaseInteriorStep

    Private dtData As System.Data.DataTable

    Friend Sub New(ByVal dt As DataTable)
        InitializeComponent()
        dtData = dt
    End Sub

#Region "Initialization"

    Private Sub ExportStep3_ShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs)
        Try
            ' The first step supplies the file type; the second supplies the column list and the
            ' header-line option.
            Dim step1 As ExportStep1 = Wizard.GetStep(ChrW(13713))
            Dim step2 As ExportStep2 = Wizard.GetStep(ChrW(13716))

            Dim columns As List(Of ExportColumnAttributes) = step2.ExportCols

            ' Clear removes both columns and items, so showing the step again does not stack
            ' previews.
            lvwPreview.Clear()

            Dim headers As ListView.ColumnHeaderCollection = lvwPreview.Columns

            For Each col As ExportColumnAttributes In columns
                ' When names are off, a blank header is still added so each column keeps its
                ' position for subitems.
                headers.Add(If(step2.WriteColNamesOn1stLine, col.ExportName, ""))
            Next

            Dim maxRows As Integer = 10
            For i As Integer = 0 To maxRows - 1
                If i >= dtData.Rows.Count Then
                    Exit For
                End If

                Dim row As DataRow = dtData.Rows(i)
                Dim item As ListViewItem = Nothing

                For Each col As ExportColumnAttributes In columns
                    Dim text As String = ""

                    Dim value As Object = row(col.Name)
                    If value IsNot Nothing Then
                        ' For a 25-byte array, only the first 10 bytes are encoded and "..." is
                        ' appended.
                        If value.GetType Is GetType(Byte()) Then
                            'Show first 10 bytes of array in base64
                            Dim bytes As Byte() = DirectCast(value, Byte())
                            text = String.Format("{0}...", Convert.ToBase64String(bytes, 0, Math.Min(10, bytes.Length), Base64FormattingOptions.None))
                        Else
                            text = value.ToString
                        End If
                    End If

                    ' In fixed-length files, text longer than the column width is cut, e.g.
                    ' "abcdefgh" with width 5 shows "abcde".
                    If step1.FileType = FileTypeEnum.FixedLength AndAlso
                       text.Length > col.FixedLength Then

                        text = text.Substring(0, CInt(col.FixedLength))
                    End If

                    ' The first column creates the row's item and later columns become its
                    ' subitems, in column order.
                    If item Is Nothing Then
                        item = lvwPreview.Items.Add(text)
                    Else
                        item.SubItems.Add(text)
                    End If
                Next
            Next

            For Each ch As ColumnHeader In headers
                ch.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Next
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ExportStep3_ResetStep(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ExportStep3_ValidateStep(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

#End Region

End Class
End Namespace
