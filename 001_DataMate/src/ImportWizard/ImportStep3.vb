' Shows a preview of the file being imported each time this step is displayed. It reads the
' settings chosen in ImportStep1 and ImportStep2 from the wizard, builds a delimited or
' fixed-length importer over the file, skips leading lines and fills a list view with up to 14
' rows under headers named after the import columns. Any error is shown in a warning box, and the
' importer is closed in Finally whenever one was created.
Namespace ImportWizard
Partial Class ImportStep3
    Inherits TSWizards.BaseInteriorStep

    Private m_dbConn As DbConn

    Friend Sub New(ByVal conn As DbConn)
        InitializeComponent()
        m_dbConn = conn
    End Sub

    Public Overrides Sub Serialize(ByVal bWriter As System.IO.BinaryWriter, ByVal nVersion As Integer)
    End Sub

    Private Sub ImportStep3_ShowStep(ByVal sender As System.Object, ByVal e As TSWizards.ShowStepEventArgs)
        Dim importer As FileImporter = Nothing
        Try
            Dim step1 As ImportStep1 = CType(Wizard.GetStep("ImportStep1"), ImportStep1)
            Dim step2 As ImportStep2 = CType(Wizard.GetStep("ImportStep2"), ImportStep2)
            Dim cols As List(Of ColumnAttributes) = step2.ImportCols

            ' Clear removes both columns and items, so headers left from an earlier showing are
            ' rebuilt from the current column list.
            lvwData.Clear()
            Dim colHeaders As ListView.ColumnHeaderCollection = lvwData.Columns
            For Each ica As ImportColumnAttributes In cols
                colHeaders.Add(ica.Name)
            Next

            If step1.FileType = FileTypeEnum.Delimited Then
                importer = New DelimitedFileImporter(step1.FileName, cols, step1.DelimChar, step1.QuoteChar)
            Else
                importer = New FixedLengthFileImporter(step1.FileName, cols)
            End If

            ' Example: SkipLines 2 with column names on the first line skips 3 lines before the
            ' preview rows start.
            Dim nSkip As Integer = step1.SkipLines
            If step2.UseColNamesFrom1stLine Then
                nSkip += 1
            End If

            importer.SkipLines(nSkip)

            Dim row() As String
            Dim items As ListView.ListViewItemCollection = lvwData.Items
            items.Clear()

            Dim i As Integer
            Dim item As ListViewItem
            ' At most 14 rows are previewed; a Nothing row means the file ended early. The first
            ' field becomes the item text and the rest become subitems.
            For lines As Integer = 1 To 14
                row = importer.ReadLine()
                If row Is Nothing Then
                    Exit For
                End If
                item = items.Add(row(0))
                For i = 1 To row.Length - 1
                    item.SubItems.Add(row(i))
                Next
            Next

            For Each colHeader As ColumnHeader In colHeaders
                ' Widths follow the header text, not the row data.
                colHeader.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Next
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If importer IsNot Nothing Then importer.Close()
        End Try
    End Sub

    Private Sub ImportStep3_ResetStep(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ImportStep3_ValidateStep(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

End Class
End Namespace
