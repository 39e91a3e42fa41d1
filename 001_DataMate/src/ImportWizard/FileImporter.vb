Imports System.IO

Namespace ImportWizard
Friend MustInherit Class FileImporter

    Friend MustOverride Function ReadLine() As String()
    ''' <summary>
    ''' Stops early at end of stream, so asking for more lines than remain is harmless. Zero or a
    ''' negative count reads nothing.
    ''' </summary>
    Friend Sub SkipLines(ByVal nLines As Integer)
        Do While nLines > 0
            nLines -= 1
            If (_reader.ReadLine() Is Nothing) Then
                Return
            End If
        Loop

    End Sub
    Protected _sFileName As String
    Protected _reader As StreamReader
    Protected _importCols As List(Of ColumnAttributes)

    ''' <summary>
    ''' Opens the file to read; StreamReader takes its encoding from a byte order mark.
    ''' </summary>
    Protected Sub New(ByVal sFileName As String, ByVal importCols As List(Of ColumnAttributes))
        _sFileName = sFileName
        _importCols = importCols
        _reader = New StreamReader(sFileName, True)
    End Sub

    ''' <summary>
    ''' Closes the file, so it is not held open after the preview or the import.
    ''' </summary>
    Friend Sub Close()
        _reader.Close()
    End Sub


End Class


Friend Class DelimitedFileImporter
    Inherits FileImporter

    Friend Sub New(ByVal sFileName As String, ByVal importCols As List(Of ColumnAttributes), ByVal sDelimChar As String, ByVal sQuoteChar As String)
        MyBase.New(sFileName, importCols)
        _sDelimChar = sDelimChar
        _sQuoteChar = sQuoteChar
    End Sub

    ''' <summary>
    ''' Returns Nothing at end of stream. Every character of _sDelimChar acts as a separator.
    ''' </summary>
    Friend Overrides Function ReadLine() As String()
        Dim sLine As String = Me._reader.ReadLine()
        Dim rgs() As String = Nothing
        Dim bHasQuote As Boolean = Not String.IsNullOrEmpty(_sQuoteChar)
        Dim rgQuoteChar As Char() = Nothing
        If bHasQuote Then
            rgQuoteChar = Me._sQuoteChar.ToCharArray()
        End If

        If sLine IsNot Nothing Then
            rgs = sLine.Split(Me._sDelimChar.ToCharArray(), StringSplitOptions.None)

            If bHasQuote Then
                ' With a quote character, each field keeps only the text between its first and
                ' second quote. For example, "ab" gives ab, and a field with no quote at all is
                ' kept as it is.
                For i As Integer = 0 To rgs.Length - 1
                    Dim sTemp As String = rgs(i)
                    Dim rgTemp() As String = sTemp.Split(rgQuoteChar)
                    If rgTemp.Length > 1 Then
                        rgs(i) = rgTemp(1)
                    Else
                        rgs(i) = sTemp
                    End If
                Next

            End If
        End If
        Return rgs

    End Function

    Private _sDelimChar As String
    Private _sQuoteChar As String


End Class


Friend Class FixedLengthFileImporter
    Inherits FileImporter

    Friend Sub New(ByVal sFileName As String, ByVal importCols As List(Of ColumnAttributes))
        MyBase.New(sFileName, importCols)
    End Sub

    ''' <summary>
    ''' Cuts fields by each column's FixedLength, in list order. For example, widths 3,4 on "abcde"
    ''' give "abc","de". On "ab" they give "ab", and the second slot stays Nothing.
    ''' </summary>
    Friend Overrides Function ReadLine() As String()
        Dim sLine As String = Me._reader.ReadLine()
        Dim rgs() As String = Nothing

        'Do we have a line read?
        If sLine IsNot Nothing Then
            Dim iStart As Integer = 0
            Dim iCurrCol As Integer = 0
            Dim nLineLength As Integer = sLine.Length

            rgs = New String(Me._importCols.Count - 1) {}

            'Read each field based on column attributes
            For Each col As ImportColumnAttributes In Me._importCols
                '//  Are we at the end of the line?
                If iStart > nLineLength Then
                    Exit For
                End If

                Dim nFieldLength As Integer = CType(col.FixedLength, Integer)

                '//  Ensure that length doesn't go over the total length of the line.
                If iStart + nFieldLength > nLineLength Then
                    nFieldLength = nLineLength - iStart
                End If

                Dim sTemp As String = sLine.Substring(iStart, nFieldLength)

                If sTemp IsNot Nothing Then
                    '// Remove any padded spaces
                    sTemp = sTemp.TrimEnd(Nothing)
                End If

                '//  Copy field value from line into a string buffer and put
                '//  it in the row.
                rgs(iCurrCol) = sTemp
                iCurrCol += 1


                ' Advances by the declared width, not by the clipped length, so the end-of-line
                ' check above stops at the first column past the end.
                iStart += CType(col.FixedLength, Integer)

            Next

        End If

        Return rgs
    End Function

End Class
End Namespace
