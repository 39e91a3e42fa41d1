' Runs the last step of an export wizard, which writes the DataTable given to the constructor to a
' delimited or fixed-length text file. ShowStep caches the table and column steps and shows a
' summary of their choices. UpdateSettingsObject then gathers those choices into an ExportSettings
' object. OnFinish exports from that object, and Serialize saves its fields to a definition
' stream. ExportFileDef reads a saved definition back, in the same field order, and runs the same
' export without the wizard pages. Serialize and OnFinish rely on ShowStep having run first.
Imports System.IO
Imports System.Text
Imports DataMate.Utility

Namespace ExportWizard
Friend Class ExportStep4

    ''' <summary>
    ''' dt supplies the rows for every export from this step, including exports started through
    ''' ExportFileDef.
    ''' </summary>
    Friend Sub New(ByVal dt As DataTable)
        InitializeComponent()
        tblExp = dt
    End Sub

    ''' <summary>
    ''' The field order here must match the reads in ExportFileDef exactly. The enums are written as
    ''' Int32 values, and the column count is written before the columns so the reader can size its
    ''' loop.
    ''' </summary>
    Public Overrides Sub Serialize(ByVal writer As BinaryWriter, ByVal nVersion As Integer)
        Dim settings As New ExportSettings()
        Me.UpdateSettingsObject(settings)
        writer.Write(settings.ExportFileName)
        writer.Write(settings.DelimChar)
        writer.Write(settings.QuoteChar)
        writer.Write(settings.CodePage)
        writer.Write(CType(settings.Encoding, Integer))
        writer.Write(CType(settings.FileType, Integer))
        writer.Write(settings.WriteBOM)
        writer.Write(settings.WriteColNamesOn1stLine)
        writer.Write(settings.ColumnQuoted)
        writer.Write(settings.ExportCols.Count)
        For Each col As ExportColumnAttributes In settings.ExportCols
            col.Serialize(writer)
        Next
    End Sub

    Private Sub step_ShowStep(ByVal sender As Object, ByVal e As TSWizards.ShowStepEventArgs) Handles MyBase.ShowStep

        ' These references are kept for UpdateSettingsObject. Until this step has been shown they
        ' are Nothing, and saving or finishing would fail.
        Me._tableStep = CType(Me.Wizard.GetStep(EXPORT_SELECTTABLE_STEP_ID), ExportStep1)
        Me._colsStep = CType(Me.Wizard.GetStep(EXPORT_SETCOLDEF_STEP_ID), ExportStep2)
        Me.lvProfile.Items.Clear()
        Dim lvi As ListViewItem = Me.lvProfile.Items.Add([PROPERTY])
        lvi.SubItems.Add(Me._tableStep.FileName)
        lvi = Me.lvProfile.Items.Add(FILETYPE)
        lvi.SubItems.Add(Me._tableStep.FileType.ToString())
        lvi = Me.lvProfile.Items.Add(QUOTE)
        lvi.SubItems.Add(If(Me._tableStep.QuoteChar.Length > 0, Me._tableStep.QuoteChar, BLANK))
        lvi = Me.lvProfile.Items.Add(DELIMETER)
        Dim sTemp As String = Me._tableStep.DelimChar
        ' A tab delimiter is shown as the TAB label and an empty one as BLANK, because neither
        ' would be visible in the list. For example, a DelimChar of vbTab displays TAB.
        If sTemp.Length > 0 AndAlso sTemp(0) = ControlChars.Tab Then
            sTemp = TAB
        ElseIf sTemp.Length = 0 Then
            sTemp = BLANK
        End If
        lvi.SubItems.Add(sTemp)
        Dim cols As ListView.ColumnHeaderCollection = Me.lvColumns.Columns
        ' The step can be shown many times, so the headers are added only on the first showing,
        ' while the items are rebuilt every time.
        If (cols.Count = 0) Then
            cols.Add(SOURCE_COLUMN)
            cols.Add(EXPORT_NAME)
            cols.Add(EXPORT_TYPE)
        End If
        Me.lvColumns.Items.Clear()
        For Each col As ExportColumnAttributes In Me._colsStep.ExportCols
            lvi = Me.lvColumns.Items.Add(col.Name)
            lvi.SubItems.Add(col.ExportName)
            lvi.SubItems.Add(col.DataType.ToString())
        Next
        ' Each column is sized to fit its header text.
        For Each header As ColumnHeader In cols
            header.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        Next
    End Sub

    ''' <summary>
    ''' Any failure, such as a file that cannot be created or an unknown code page, is shown to the
    ''' user. The wizard then stays open. It is marked OK and closed only after the file has been
    ''' written.
    ''' </summary>
    Protected Overrides Sub OnFinish()
        Try
            Dim settings As New ExportSettings()

            Me.UpdateSettingsObject(settings)

            Me.ExportFile(settings, False)

            Me.Wizard.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Wizard.Close()
        Catch e As Exception
            MessageBox.Show(Me.Wizard, e.Message, Nothing, MessageBoxButtons.OK)
        End Try

    End Sub


    ''' <summary>
    ''' Reads a definition written after an Int16 version, then the fields in the order Serialize
    ''' writes them, and exports directly. The StreamReader is used only for its underlying stream,
    ''' which is closed when the BinaryReader is disposed. Errors are not caught here; they go to
    ''' the caller.
    ''' </summary>
    Friend Sub ExportFileDef(ByVal sExportFileDef As String, ByVal bSilent As Boolean)
        Dim stream As New StreamReader(sExportFileDef, False)
        Using reader As BinaryReader = New BinaryReader(stream.BaseStream)
            Dim version As Short = reader.ReadInt16()
            Dim settings As New ExportSettings()
            settings.ExportFileName = reader.ReadString()
            settings.DelimChar = reader.ReadString()
            settings.QuoteChar = reader.ReadString()
            settings.CodePage = reader.ReadInt32()
            settings.Encoding = CType(reader.ReadInt32(), EncodingEnum)
            settings.FileType = CType(reader.ReadInt32(), FileTypeEnum)
            settings.WriteBOM = reader.ReadBoolean()
            settings.WriteColNamesOn1stLine = reader.ReadBoolean()
            settings.ColumnQuoted = reader.ReadBoolean()
            Dim nCols As Integer = reader.ReadInt32()
            ' The stored count sizes the list. A negative count would make the List constructor
            ' throw.
            settings.ExportCols = New List(Of ExportColumnAttributes)(nCols)
            For n As Integer = 0 To nCols - 1
                ' Each column is created empty and then filled from the stream by Deserialize.
                Dim col As New ExportColumnAttributes("", Nothing, Nothing)
                col.Deserialize(reader)
                settings.ExportCols.Add(col)
            Next
            Me.ExportFile(settings, bSilent)
        End Using
    End Sub

    ''' <summary>
    ''' With bSilent False, the user is asked after a successful export whether to open the file.
    ''' The shell then opens it with the program associated with its type.
    ''' </summary>
    Private Sub ExportFile(ByVal settings As ExportSettings, ByVal bSilent As Boolean)
        Me.ExportFile(settings)
        If Not bSilent AndAlso MessageBox.Show(Me, "Would you like to view the output file?", "Export Successful!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            System.Diagnostics.Process.Start(settings.ExportFileName)
        End If
    End Sub

    ''' <summary>
    ''' Copies the current choices from the table step and the column step into the settings object.
    ''' This is shared by Serialize and OnFinish so that both see the same values.
    ''' </summary>
    Private Sub UpdateSettingsObject(ByVal ExportSettings As ExportSettings)
        ExportSettings.ExportFileName = Me._tableStep.FileName
        ExportSettings.Encoding = Me._tableStep.Encoding
        ExportSettings.WriteBOM = Me._tableStep.WriteBOM
        ExportSettings.WriteColNamesOn1stLine = Me._colsStep.WriteColNamesOn1stLine
        ExportSettings.FileType = Me._tableStep.FileType
        ExportSettings.CodePage = Me._tableStep.CodePage
        ExportSettings.DelimChar = Me._tableStep.DelimChar
        ExportSettings.QuoteChar = Me._tableStep.QuoteChar
        ExportSettings.ColumnQuoted = Me._tableStep.ColumnQuoted
        ExportSettings.ExportCols = Me._colsStep.ExportCols
    End Sub


    Private Sub ExportFile(ByVal settings As ExportSettings)
        Dim stream As FileStream = Nothing
        Dim writer As StreamWriter = Nothing

        Try
            ' FileMode.Create replaces an existing file of the same name.
            stream = New FileStream(settings.ExportFileName, FileMode.Create, FileAccess.Write)
            Dim eEncoding As EncodingEnum = settings.Encoding
            Dim encod As Encoding = Nothing
            ' The Unicode encodings are built without a preamble, so a byte order mark appears
            ' only when WriteBOM asks for it below.
            If eEncoding = EncodingEnum.UTF8 Then
                encod = New UTF8Encoding(False)
            ElseIf eEncoding = EncodingEnum.UTF16 Then
                encod = New UnicodeEncoding(False, False)
            ElseIf eEncoding = EncodingEnum.UTF16BE Then
                encod = New UnicodeEncoding(True, False)
            ElseIf eEncoding = EncodingEnum.ASCII Then
                encod = Encoding.ASCII
            ElseIf eEncoding = EncodingEnum.CodePage Then
                encod = Encoding.GetEncoding(settings.CodePage)
            End If

            '// Write the BOM
            If settings.WriteBOM Then
                ' The standard marks are used: 239,187,191 (EF BB BF) for UTF-8, FF FE for
                ' little-endian UTF-16 and FE FF for big-endian UTF-16. For ASCII and code-page
                ' output, WriteBOM has no effect.
                If eEncoding = EncodingEnum.UTF8 OrElse eEncoding = EncodingEnum.UTF16 _
                 OrElse eEncoding = EncodingEnum.UTF16BE Then
                    Dim abBOM As Byte() = Nothing
                    Select Case eEncoding
                        Case EncodingEnum.UTF8
                            'This is the UTF-8 BOM
                            abBOM = New Byte() {239, 187, 191}
                        Case EncodingEnum.UTF16
                            abBOM = New Byte() {255, 254}
                        Case EncodingEnum.UTF16BE
                            abBOM = New Byte() {254, 255}
                    End Select
                    ' The mark is written straight to the stream before the StreamWriter exists,
                    ' so it comes before any text.
                    stream.Write(abBOM, 0, abBOM.Length)
                End If
            End If

            writer = New StreamWriter(stream, encod)

            '// Now export the rows based upon desired export file type
            If settings.FileType = FileTypeEnum.Delimited Then
                ExportDelimitedFile(writer, settings)
            Else
                ExportFixedLengthFile(writer, settings)
            End If
        Finally
            ' Closing the writer also closes the stream. The stream is closed directly only when a
            ' failure happened before the writer was created.
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            ElseIf stream IsNot Nothing Then
                ' Failed before the writer existed, so the stream is closed on its own.
                stream.Close()
            End If
        End Try


    End Sub

    '// Export code
    Private Sub ExportDelimitedFile(ByVal writer As StreamWriter, ByVal settings As ExportSettings)
        Dim cols As List(Of ExportColumnAttributes) = settings.ExportCols
        Dim bFirstColumn As Boolean
        ' The header line uses the export names and the same delimiter and quoting as the data.
        ' For example, columns A and B with "," and a double quote give "A","B".
        If settings.WriteColNamesOn1stLine Then
            bFirstColumn = True
            For Each col As ExportColumnAttributes In cols
                If Not bFirstColumn Then
                    writer.Write(settings.DelimChar)
                Else
                    bFirstColumn = False
                End If
                If settings.ColumnQuoted Then
                    writer.Write(settings.QuoteChar)
                End If
                writer.Write(col.ExportName)
                If settings.ColumnQuoted Then
                    writer.Write(settings.QuoteChar)
                End If
            Next col
            writer.WriteLine()
        End If

        '// Now we'll export the data
        Dim nRows As Integer = tblExp.Rows.Count
            ' Without a license only the first 20 rows are exported. For example, a 150-row table
            ' gives 20 lines.
            nRows = If(MainFrm.TheAppWnd.LicenseInfo.IsLicensed, nRows, Math.Min(nRows, 20))
            For iRow As Integer = 0 To nRows - 1
                Dim row As DataRow = tblExp.Rows(iRow)

                bFirstColumn = True


                For Each col As ExportColumnAttributes In cols
                    Dim sColVal As String = ""
                    Dim objValue As Object = row(col.Name)
                    ' Values are looked up by source column name. A database null is not Nothing,
                    ' so its ToString produces an empty field. Byte arrays are written as Base64
                    ' (bytes 1,2,3 give AQID), and DateTime values use the column's format when
                    ' one is set.
                    If objValue IsNot Nothing Then
                        If objValue.GetType() Is GetType(System.Byte()) Then
                            sColVal = Convert.ToBase64String(CType(objValue, Byte()))
                        ElseIf objValue.GetType() Is GetType(System.DateTime) AndAlso Not String.IsNullOrEmpty(col.DateTimeFormat) Then
                            sColVal = CType(objValue, DateTime).ToString(col.DateTimeFormat)
                        Else
                            sColVal = objValue.ToString()
                        End If
                    End If

                    If Not bFirstColumn Then
                        writer.Write(settings.DelimChar)
                    Else
                        bFirstColumn = False
                    End If
                    If settings.ColumnQuoted Then
                        writer.Write(settings.QuoteChar)
                    End If
                    writer.Write(sColVal)
                    If settings.ColumnQuoted Then
                        writer.Write(settings.QuoteChar)
                    End If
                Next col
                writer.WriteLine()

            Next iRow
    End Sub

    '// Export code
    Private Sub ExportFixedLengthFile(ByVal writer As StreamWriter, ByVal settings As ExportSettings)
        Dim cols As List(Of ExportColumnAttributes) = settings.ExportCols
        Dim nLineLength As UInteger = 0

        ' Fields are written side by side with no delimiter, so each header name is cut or padded
        ' to its column's FixedLength.
        If settings.WriteColNamesOn1stLine Then
            For Each col As ExportColumnAttributes In cols
                Dim sTemp As String = col.ExportName

                '// Pad or truncate each name to the field length
                If sTemp.Length > col.FixedLength Then
                    sTemp = sTemp.Substring(0, CType(col.FixedLength, Integer))
                ElseIf sTemp.Length < col.FixedLength Then
                    sTemp = sTemp.PadRight(CType(col.FixedLength, Integer))
                End If

                nLineLength += col.FixedLength
                writer.Write(sTemp)
            Next col

            writer.WriteLine()
        End If

        '// Now we'll export the data
        Dim nRows As Integer = tblExp.Rows.Count
            nRows = If(MainFrm.TheAppWnd.LicenseInfo.IsLicensed, nRows, Math.Min(nRows, 20))
            For iRow As Integer = 0 To nRows - 1
                Dim row As DataRow = tblExp.Rows(iRow)

                For Each col As ExportColumnAttributes In cols
                    Dim sColVal As String = ""
                    Dim objValue As Object = row(col.Name)
                    If objValue IsNot Nothing Then
                        If objValue.GetType() Is GetType(System.Byte()) Then
                            sColVal = Convert.ToBase64String(CType(objValue, Byte()))
                        ElseIf objValue.GetType() Is GetType(System.DateTime) AndAlso Not String.IsNullOrEmpty(col.DateTimeFormat) Then
                            sColVal = CType(objValue, DateTime).ToString(col.DateTimeFormat)
                        Else
                            sColVal = objValue.ToString()
                        End If
                    End If

                    '// Pad or truncate each value to the field length
                    If sColVal.Length > col.FixedLength Then
                        ' For example, with a FixedLength of 5, "Customer" becomes "Custo" and
                        ' "Id" becomes "Id" followed by three spaces. Every line therefore has the
                        ' same width.
                        sColVal = sColVal.Substring(0, CType(col.FixedLength, Integer))
                    ElseIf sColVal.Length < col.FixedLength Then
                        sColVal = sColVal.PadRight(CType(col.FixedLength, Integer))
                    End If

                    writer.Write(sColVal)
                Next col
                writer.WriteLine()


            Next iRow
    End Sub


    ''' <summary>
    ''' Reports that this step's settings can be saved, which Serialize provides.
    ''' </summary>
    Public Overrides ReadOnly Property CanSaveSettings() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The two step references are filled in by ShowStep. tblExp is set once, in the constructor.
    ''' </summary>
    Private _tableStep As ExportStep1
    Private _colsStep As ExportStep2
    Private tblExp As System.Data.DataTable

End Class
End Namespace
