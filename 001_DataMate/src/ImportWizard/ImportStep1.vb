' Implements the first import wizard step, where the user picks the source file, whether it is
' delimited or fixed length, the quote and delimiter characters and how many lines to skip. The
' Friend fields hold these choices: LoadData copies them into the controls and SaveData copies the
' controls back, trimming text entries. Validation calls SaveData before checking, so the fields
' are refreshed from the screen before they are tested. Choosing a file previews its first lines
' and may preselect the comma delimiter, and the radio-button handlers enable only the inputs that
' apply.
Imports System.ComponentModel
Imports TSWizards
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace ImportWizard

    Friend Class ImportStep1
        Inherits BaseInteriorStep

        Friend Const STEP_KEY As String = "ImportStep1"

        ''' <summary> 
        ''' The selected Import File. 
        ''' </summary> 
        Friend FileName As String
        Friend FileType As FileTypeEnum
        Friend ColumnQuoted As Boolean
        Friend QuoteChar As String
        Friend DelimChar As String
        Friend SkipLines As Integer

        Private _db As DbConn

        Friend Sub New(ByVal db As DbConn)
            InitializeComponent()
            _db = db
        End Sub


        ''' <summary> 
        ''' Serialize something 
        ''' </summary> 
        ''' <param name="writer">The <see cref="BinaryWriter" /> to write to</param> 
        ''' <param name="nVersion">Version of serialization being done</param> 
        Public Overrides Sub Serialize(ByVal writer As System.IO.BinaryWriter, ByVal nVersion As Integer)
            'This is not serialized 
        End Sub

        Private Sub LoadData()
            Me.txtFileName.Text = Me.FileName
            ' The radio states below are derived from the stored characters rather than stored
            ' separately.
            Me.rdoDelimited.Checked = (Me.FileType = FileTypeEnum.Delimited)
            Me.rdoQuoteNone.Checked = Not Me.ColumnQuoted
            Me.rdoQuoteDouble.Checked = (Me.QuoteChar = ControlChars.Quote)
            Me.rdoQuoteSingle.Checked = (Me.QuoteChar = "'")
            ' Other is chosen only for a non-empty character that is neither quote mark. For
            ' example, QuoteChar "|" checks Other and puts "|" in the text box, while an empty
            ' QuoteChar leaves all three options unchecked.
            Me.rdoQuoteOther.Checked = (Not String.IsNullOrEmpty(Me.QuoteChar) AndAlso Not (Me.rdoQuoteSingle.Checked OrElse Me.rdoQuoteDouble.Checked))
            If Me.rdoQuoteOther.Checked Then Me.txtQuoteChar.Text = Me.QuoteChar
            Me.rdoDelimTab.Checked = (Me.DelimChar = ControlChars.Tab)
            Me.rdoDelimComma.Checked = (Me.DelimChar = ",")
            Me.rdoDelimOther.Checked = (Not String.IsNullOrEmpty(Me.DelimChar) AndAlso Not (Me.rdoDelimTab.Checked OrElse Me.rdoDelimComma.Checked))
            If Me.rdoDelimOther.Checked Then Me.txtDelimChar.Text = Me.DelimChar
            ' NumericUpDown throws if the value lies outside its Minimum to Maximum range.
            Me.numSkipLines.Value = SkipLines
        End Sub

        Private Sub SaveData()
            Me.FileName = Me.txtFileName.Text.Trim
            Me.FileType = If(Me.rdoDelimited.Checked, FileTypeEnum.Delimited, FileTypeEnum.FixedLength)
            ' With no quoting the quote character is cleared; with quoting but none of the three
            ' options checked, QuoteChar keeps its previous value.
            If Me.rdoQuoteNone.Checked Then
                Me.ColumnQuoted = False
                Me.QuoteChar = ""
            Else
                Me.ColumnQuoted = True
                If Me.rdoQuoteDouble.Checked Then
                    Me.QuoteChar = ControlChars.Quote
                ElseIf Me.rdoQuoteSingle.Checked Then
                    Me.QuoteChar = "'"
                ElseIf Me.rdoQuoteOther.Checked Then
                    Me.QuoteChar = Me.txtQuoteChar.Text.Trim
                End If
            End If
            ' If no delimiter option is checked, DelimChar keeps its previous value.
            If Me.rdoDelimTab.Checked Then
                Me.DelimChar = ControlChars.Tab
            ElseIf Me.rdoDelimComma.Checked Then
                Me.DelimChar = ","
            ElseIf Me.rdoDelimOther.Checked Then
                ' Because of Trim, a space typed as the delimiter becomes an empty string, which
                ' the validation then rejects.
                Me.DelimChar = Me.txtDelimChar.Text.Trim
            End If
            ' Decimal.ToInt32 drops any fractional part of the control value.
            Me.SkipLines = Decimal.ToInt32(numSkipLines.Value)
        End Sub

        Private Sub ImportStep1_ValidateStep(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            ' Each failed check throws, so a single Catch handles all of them. Any exception,
            ' including one from SaveData, cancels leaving the step and shows its message.
            Try
                SaveData()
                ' The empty test comes first, so File.Exists is never consulted for a blank name.
                If Me.FileName.Length = 0 Then Throw New Exception(ImportText.ImportStep1_Error_EmptyFile)
                If Not File.Exists(Me.FileName) Then Throw New Exception(ImportText.ImportStep1_Error_FileNotFound)
                ' Only the Other options need these checks, because the fixed choices always
                ' supply a character.
                If Me.rdoQuoteOther.Checked AndAlso Me.QuoteChar.Length = 0 Then Throw New Exception(ImportText.ImportStep1_Error_NoQuoteChar)
                If Me.rdoDelimOther.Checked AndAlso Me.DelimChar.Length = 0 Then Throw New Exception(ImportText.ImportStep1_Error_NoDelimChar)
            Catch ex As Exception
                e.Cancel = True
                MessageBox.Show(Me, ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Sub

        Private Sub btnSelectFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Using dlgOpen As New OpenFileDialog
                dlgOpen.Title = ImportText.ImportStep1_FileDialogTitle
                ' Only a confirmed selection updates the text box and the preview; Cancel leaves
                ' both unchanged.
                If dlgOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.txtFileName.Text = dlgOpen.FileName
                    ShowData(dlgOpen.FileName)
                End If
            End Using
        End Sub


        Private Sub ShowData(ByVal fname As String)
            ' True lets the reader detect the encoding from a byte order mark.
            Using sr As New StreamReader(fname, True)
                Dim sb As New StringBuilder()
                ' Reads at most ten lines, 0 through 9, and stops early when ReadLine returns
                ' Nothing at the end of the file.
                For lines As Integer = 0 To 9
                    Dim sLine As String = sr.ReadLine()
                    If sLine Is Nothing Then Exit For
                    ' Only the first line is inspected, and a comma there checks the comma
                    ' delimiter; without one the current delimiter choice is left alone.
                    If lines = 0 AndAlso sLine.IndexOf(","c) > -1 Then Me.rdoDelimComma.Checked = True
                    sb.Append(sLine)
                    ' ReadLine strips line endings, so each preview line gets CrLf regardless of
                    ' how the file ends its lines.
                    sb.Append(ControlChars.CrLf)
                Next
                Me.textData.Text = sb.ToString
            End Using
        End Sub

        Private Sub rdoQuoteOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The custom quote box is editable only while its Other option is checked.
            Me.txtQuoteChar.Enabled = Me.rdoQuoteOther.Checked
        End Sub

        Private Sub rdoDelimOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The custom delimiter box is editable only while its Other option is checked.
            Me.txtDelimChar.Enabled = Me.rdoDelimOther.Checked
        End Sub

        Private Sub rdoFixedLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Reads the delimited option directly, so the quote and delimiter groups are enabled
            ' when the file is delimited and disabled for fixed length.
            Dim bEnabled As Boolean = Me.rdoDelimited.Checked
            Me.grpColumnQuote.Enabled = bEnabled
            Me.grpDelimChar.Enabled = bEnabled
        End Sub

    End Class
End Namespace
