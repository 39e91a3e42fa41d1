Namespace My.Resources.English

    '''<summary>
    '''  Strongly-typed access to the strings of Strings.resx.
    '''</summary>
    Friend Class Strings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DataMate.English.Strings", GetType(Strings).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property COL_ALLOW_NULLS() As String
            Get
                Return ResourceManager.GetString("COL_ALLOW_NULLS")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_AUTO_INCREMENT() As String
            Get
                Return ResourceManager.GetString("COL_AUTO_INCREMENT")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_DBTYPE() As String
            Get
                Return ResourceManager.GetString("COL_DBTYPE")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_DEFAULT_VALUE() As String
            Get
                Return ResourceManager.GetString("COL_DEFAULT_VALUE")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_IDENTITY() As String
            Get
                Return ResourceManager.GetString("COL_IDENTITY")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_IMPORT() As String
            Get
                Return ResourceManager.GetString("COL_IMPORT")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_NAME() As String
            Get
                Return ResourceManager.GetString("COL_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property COL_PRIMARY_KEY() As String
            Get
                Return ResourceManager.GetString("COL_PRIMARY_KEY")
            End Get
        End Property

        Friend Shared ReadOnly Property COLUMN_LIST_SEPARATOR() As String
            Get
                Return ResourceManager.GetString("COLUMN_LIST_SEPARATOR")
            End Get
        End Property

        Friend Shared ReadOnly Property COLUMNHEADER2_TEXT() As String
            Get
                Return ResourceManager.GetString("COLUMNHEADER2_TEXT")
            End Get
        End Property

        Friend Shared ReadOnly Property COLUMNHEADER4_TEXT() As String
            Get
                Return ResourceManager.GetString("COLUMNHEADER4_TEXT")
            End Get
        End Property

        Friend Shared ReadOnly Property COPY_TABLE_FAILED_FMT() As String
            Get
                Return ResourceManager.GetString("COPY_TABLE_FAILED_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property COPY_TABLE_SUCCEEDED() As String
            Get
                Return ResourceManager.GetString("COPY_TABLE_SUCCEEDED")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP1_NAME() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP1_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP2_NAME() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP2_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP3_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP3_DESCRIPTION")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP3_NAME() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP3_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP3_NEXTSTEP() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP3_NEXTSTEP")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP3_PREVIOUSSTEP() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP3_PREVIOUSSTEP")
            End Get
        End Property

        Friend Shared ReadOnly Property COPYTABLESTEP3_TITLE() As String
            Get
                Return ResourceManager.GetString("COPYTABLESTEP3_TITLE")
            End Get
        End Property

        Friend Shared ReadOnly Property CREATE_TABLE_FAILED_FMT() As String
            Get
                Return ResourceManager.GetString("CREATE_TABLE_FAILED_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property DESTINATION_TABLE() As String
            Get
                Return ResourceManager.GetString("DESTINATION_TABLE")
            End Get
        End Property

        Friend Shared ReadOnly Property DESTINATION_TABLE_FMT() As String
            Get
                Return ResourceManager.GetString("DESTINATION_TABLE_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property DROP_NEW_TABLE_QUESTION() As String
            Get
                Return ResourceManager.GetString("DROP_NEW_TABLE_QUESTION")
            End Get
        End Property

        Friend Shared ReadOnly Property DROP_TABLE_SQL_FMT() As String
            Get
                Return ResourceManager.GetString("DROP_TABLE_SQL_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property IDENTITY_INSERT_ON_FMT() As String
            Get
                Return ResourceManager.GetString("IDENTITY_INSERT_ON_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property INSERT_SQL_FMT() As String
            Get
                Return ResourceManager.GetString("INSERT_SQL_FMT")
            End Get
        End Property

        Friend Shared ReadOnly Property LABEL1_NAME() As String
            Get
                Return ResourceManager.GetString("LABEL1_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property LABEL1_TEXT() As String
            Get
                Return ResourceManager.GetString("LABEL1_TEXT")
            End Get
        End Property

        Friend Shared ReadOnly Property LIST_CONTAINS_COL_ATTR() As String
            Get
                Return ResourceManager.GetString("LIST_CONTAINS_COL_ATTR")
            End Get
        End Property

        Friend Shared ReadOnly Property LVCOLS_NAME() As String
            Get
                Return ResourceManager.GetString("LVCOLS_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property LVVIEW_NAME() As String
            Get
                Return ResourceManager.GetString("LVVIEW_NAME")
            End Get
        End Property

        Friend Shared ReadOnly Property NEW_TABLE() As String
            Get
                Return ResourceManager.GetString("NEW_TABLE")
            End Get
        End Property

        Friend Shared ReadOnly Property PARAM_LIST_SEPARATOR() As String
            Get
                Return ResourceManager.GetString("PARAM_LIST_SEPARATOR")
            End Get
        End Property

        Friend Shared ReadOnly Property SELECT_COLUMN_SEPARATOR() As String
            Get
                Return ResourceManager.GetString("SELECT_COLUMN_SEPARATOR")
            End Get
        End Property

        Friend Shared ReadOnly Property SELECT_SQL_FROM() As String
            Get
                Return ResourceManager.GetString("SELECT_SQL_FROM")
            End Get
        End Property

        Friend Shared ReadOnly Property SELECT_SQL_START() As String
            Get
                Return ResourceManager.GetString("SELECT_SQL_START")
            End Get
        End Property

        Friend Shared ReadOnly Property SOURCE_TABLE() As String
            Get
                Return ResourceManager.GetString("SOURCE_TABLE")
            End Get
        End Property
    End Class
End Namespace
