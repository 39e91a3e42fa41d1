Namespace My.Resources

    '''<summary>
    '''  Strongly-typed access to the strings of DataSources.resx.
    '''</summary>
    Friend Class DataSources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DataMate.DataSources", GetType(DataSources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnColDown_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnColDown_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnColDown_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnColDown_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnColUp_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnColUp_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnColUp_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnColUp_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselect_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselect_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselect_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselect_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselect_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselect_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselectAll_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselectAll_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselectAll_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselectAll_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnDeselectAll_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnDeselectAll_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelect_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelect_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelect_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelect_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelect_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelect_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelectAll_Image() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelectAll_Image")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelectAll_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelectAll_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_btnSelectAll_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_btnSelectAll_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_chkColNamesOn1stLine_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_chkColNamesOn1stLine_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_chkColNamesOn1stLine_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_chkColNamesOn1stLine_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_Description() As String
            Get
                Return ResourceManager.GetString("ExportStep2_Description")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_grdExportProperties_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_grdExportProperties_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblAvailableCols_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblAvailableCols_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblAvailableCols_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblAvailableCols_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblProperties_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblProperties_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblProperties_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblProperties_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblSourceColumns_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblSourceColumns_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lblSourceColumns_Text() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lblSourceColumns_Text")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lstExportCols_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lstExportCols_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_lstSourceColumns_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_lstSourceColumns_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_Name() As String
            Get
                Return ResourceManager.GetString("ExportStep2_Name")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_NextStep() As String
            Get
                Return ResourceManager.GetString("ExportStep2_NextStep")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_PreviousStep() As String
            Get
                Return ResourceManager.GetString("ExportStep2_PreviousStep")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_StepDescription() As String
            Get
                Return ResourceManager.GetString("ExportStep2_StepDescription")
            End Get
        End Property

        Friend Shared ReadOnly Property ExportStep2_StepTitle() As String
            Get
                Return ResourceManager.GetString("ExportStep2_StepTitle")
            End Get
        End Property
    End Class
End Namespace
