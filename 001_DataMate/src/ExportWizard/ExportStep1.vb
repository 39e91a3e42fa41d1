' Gathers export settings for a DataTable on one wizard page: file name, delimited or fixed-length
' layout, quoting, delimiter and text encoding. The change handlers enable dependent controls only
' when their option applies, and the browse button fills in the file name. On validation, control
' values are copied into the Friend fields the caller reads afterward. A missing or unparsable
' value cancels the step and shows a warning.
Namespace ExportWizard
Friend Class ExportStep1

    Friend FileName As String
    Friend FileType As FileTypeEnum
    Friend ColumnQuoted As Boolean
    Friend QuoteChar As String
    Friend DelimChar As String
    Friend Encoding As EncodingEnum
    Friend CodePage As Integer
    Friend WriteBOM As Boolean

    Private dt As DataTable

    Friend Sub New(ByVal dt As DataTable)
        InitializeComponent()
        Me.dt = dt
    End Sub

    Private Sub ExportStep1_ShowStep(sender As Object, e As TSWizards.ShowStepEventArgs)
        ' Runs each time the step is shown, so a code page typed earlier is replaced by the system
        ' default code page.
        Me.numTextBox1.Text = System.Text.Encoding.Default.CodePage.ToString()
    End Sub

    Private Sub ExportStep1_ValidateStep(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Each failed check throws, so the single Catch below cancels the step and shows the
        ' message. Fields assigned before the failing check keep their new values.
        Try
            Me.FileName = Me.textBox2.Text.Trim()
            If (Me.FileName.Length = 0) Then _
                Throw New Exception(UiStrings.FileNameRequiredMessage)
            Me.FileType = If(Me.radioButton11.Checked, FileTypeEnum.Delimited, FileTypeEnum.FixedLength)
            If (Me.radioButton3.Checked) Then
                Me.ColumnQuoted = False
                Me.QuoteChar = ""
            Else
                Me.ColumnQuoted = True
                If (Me.radioButton4.Checked) Then
                    Me.QuoteChar = UiStrings.StandardQuoteChar
                ElseIf (Me.radioButton5.Checked) Then
                    Me.QuoteChar = "'"
                ElseIf (Me.radioButton6.Checked) Then
                    Dim quote As String = Me.textBox3.Text.Trim()
                    ' An empty custom quote is rejected only for delimited files. For fixed-length
                    ' files it is stored as an empty string.
                    If (quote.Length = 0) AndAlso Me.FileType = FileTypeEnum.Delimited Then _
                        Throw New Exception(UiStrings.QuoteCharRequiredMessage)
                    Me.QuoteChar = quote
                End If
            End If
            If (Me.radioButton7.Checked) Then
                Me.DelimChar = UiStrings.StandardDelimChar
            ElseIf (Me.radioButton8.Checked) Then
                Me.DelimChar = ","
            ElseIf (Me.radioButton9.Checked) Then
                Dim delim As String = Me.textBox4.Text.Trim()
                If (delim.Length = 0) AndAlso Me.FileType = FileTypeEnum.Delimited Then _
                    Throw New Exception(UiStrings.DelimCharRequiredMessage)
                Me.DelimChar = delim
            End If
            ' The options are tested in order and the first checked one wins. When none of the
            ' four is checked, the encoding falls back to CodePage.
            Me.Encoding = If(Me.radioButton10.Checked, EncodingEnum.ASCII, If(Me.radioButton1.Checked, EncodingEnum.UTF16, If(Me.radioButton12.Checked, EncodingEnum.UTF8, If(Me.radioButton13.Checked, EncodingEnum.UTF16BE, EncodingEnum.CodePage))))
            Me.WriteBOM = Me.checkBox2.Checked
            ' Every other encoding still gets the system default, so CodePage is always set to a
            ' value from this run.
            Me.CodePage = System.Text.Encoding.Default.CodePage
            If (Me.Encoding = EncodingEnum.CodePage) Then
                Dim codePageText As String = Me.numTextBox1.Text.Trim()
                If (codePageText.Length = 0) Then _
                    Throw New Exception(UiStrings.CodePageRequiredMessage)
                ' Non-numeric or out-of-range text makes Integer.Parse throw, which the Catch
                ' turns into a cancelled step showing the parser's message.
                Me.CodePage = Integer.Parse(codePageText)
            End If
        Catch ex As Exception
            e.Cancel = True
            MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub button1_Click(sender As Object, e As System.EventArgs)
        Dim dialog = New OpenFileDialog()
        dialog.Title = UiStrings.SelectFileDialogTitle
        ' Turned off so a file that does not exist yet can be chosen as the export target.
        dialog.CheckFileExists = False
        If (dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Me.textBox2.Text = dialog.FileName
        End If
    End Sub

    Private Sub radioButton11_CheckedChanged(sender As Object, e As System.EventArgs)
        Dim delimited As Boolean = Me.radioButton11.Checked
        Me.groupBox2.Enabled = delimited
        Me.groupBox1.Enabled = delimited
    End Sub

    ''' <summary>
    ''' The "Other" boxes take a character only while their option is chosen.
    ''' </summary>
    Private Sub radioButton6_CheckedChanged(sender As Object, e As System.EventArgs)
        Me.textBox3.Enabled = Me.radioButton6.Checked
    End Sub

    Private Sub radioButton9_CheckedChanged(sender As Object, e As System.EventArgs)
        Me.textBox4.Enabled = Me.radioButton9.Checked
    End Sub

    Private Sub radioButton16_CheckedChanged(sender As Object, e As System.EventArgs)
        Me.numTextBox1.Enabled = Me.radioButton16.Checked
    End Sub

    Private Sub checkBox1_CheckedChanged(sender As Object, e As System.EventArgs)
        Me.textBox1.Enabled = Me.checkBox1.Checked
    End Sub

    Private Sub radioButton13_CheckedChanged(sender As Object, e As System.EventArgs)
        ' checkBox2 is disabled while radioButton13 or radioButton16 is checked. Validation still
        ' reads its Checked value into WriteBOM.
        Me.checkBox2.Enabled = (Not Me.radioButton13.Checked AndAlso _
                                Not Me.radioButton16.Checked)
    End Sub

End Class
End Namespace
