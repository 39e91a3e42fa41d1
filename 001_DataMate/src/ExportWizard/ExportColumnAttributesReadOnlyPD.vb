' Wraps a column property descriptor for the export wizard and forces some properties to
' read-only. The target name is always read-only, and the text file name is read-only when step 1
' chose a delimited file. Every other property keeps the wrapped descriptor's own setting.
Namespace ExportWizard
Friend Class ExportColumnAttributesReadOnlyPD
    Inherits ColumnAttributesPropertyDescriptor

    Private _step1 As ExportStep1

    Friend Sub New(ByVal pd As System.ComponentModel.PropertyDescriptor, ByVal step1 As ExportStep1)
        MyBase.New(pd)
        _step1 = step1
    End Sub

    '--------------------------------------------------------
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        '--------------------------------------------------------
        Get
            ' Display names are matched against the resource headers without regard to case.
            If String.Compare(_pd.DisplayName, My.Resources.TARGET_NAME_HEADER, True) = 0 Then
                Return True

            ElseIf String.Compare(_pd.DisplayName, My.Resources.TEXT_FILE_NAME_HEADER, True) = 0 AndAlso _
                            _step1.FileType = FileTypeEnum.Delimited Then
                Return True
            End If

            Return _pd.IsReadOnly
        End Get
    End Property
End Class  ' class ExportColumnAttributesReadOnlyPD
End Namespace
