Namespace My.Resources

    '''<summary>
    '''  Strongly-typed access to the strings of Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DataMate.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property AddInFilter() As String
            Get
                Return ResourceManager.GetString("AddInFilter")
            End Get
        End Property

        Friend ReadOnly Property AddInPickClass() As String
            Get
                Return ResourceManager.GetString("AddInPickClass")
            End Get
        End Property

        Friend ReadOnly Property ApplyLicUrl() As String
            Get
                Return ResourceManager.GetString("ApplyLicUrl")
            End Get
        End Property

        Friend ReadOnly Property btnMoveDownCol() As String
            Get
                Return ResourceManager.GetString("btnMoveDownCol")
            End Get
        End Property

        Friend ReadOnly Property btnMoveUpImportCol() As String
            Get
                Return ResourceManager.GetString("btnMoveUpImportCol")
            End Get
        End Property

        Friend ReadOnly Property btnRefreshTargets() As String
            Get
                Return ResourceManager.GetString("btnRefreshTargets")
            End Get
        End Property

        Friend ReadOnly Property CDLG_FLTR_CE() As String
            Get
                Return ResourceManager.GetString("CDLG_FLTR_CE")
            End Get
        End Property

        Friend ReadOnly Property CDLG_FLTR_SQLITE() As String
            Get
                Return ResourceManager.GetString("CDLG_FLTR_SQLITE")
            End Get
        End Property

        Friend ReadOnly Property chkIdentityInsert() As String
            Get
                Return ResourceManager.GetString("chkIdentityInsert")
            End Get
        End Property

        Friend ReadOnly Property cmbDstTable() As String
            Get
                Return ResourceManager.GetString("cmbDstTable")
            End Get
        End Property

        Friend ReadOnly Property ColumnAttributes() As String
            Get
                Return ResourceManager.GetString("ColumnAttributes")
            End Get
        End Property

        Friend ReadOnly Property ColumnName() As String
            Get
                Return ResourceManager.GetString("ColumnName")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1Desc() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1Desc")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1Names() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1Names")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1Select() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1Select")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1SelectCol() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1SelectCol")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep1Src() As String
            Get
                Return ResourceManager.GetString("CopyTableStep1Src")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep2() As String
            Get
                Return ResourceManager.GetString("CopyTableStep2")
            End Get
        End Property

        Friend ReadOnly Property CopyTableStep3() As String
            Get
                Return ResourceManager.GetString("CopyTableStep3")
            End Get
        End Property

        Friend ReadOnly Property CopyTblStep1Name() As String
            Get
                Return ResourceManager.GetString("CopyTblStep1Name")
            End Get
        End Property

        Friend ReadOnly Property CopyTblStep2Name() As String
            Get
                Return ResourceManager.GetString("CopyTblStep2Name")
            End Get
        End Property

        Friend ReadOnly Property CopyTblStep3Name() As String
            Get
                Return ResourceManager.GetString("CopyTblStep3Name")
            End Get
        End Property

        Friend ReadOnly Property CopyTblWizardName() As String
            Get
                Return ResourceManager.GetString("CopyTblWizardName")
            End Get
        End Property

        Friend ReadOnly Property CopyTblWizardTitle() As String
            Get
                Return ResourceManager.GetString("CopyTblWizardTitle")
            End Get
        End Property

        Friend ReadOnly Property COULD_NOT_CREATE_CMD_BUILDER() As String
            Get
                Return ResourceManager.GetString("COULD_NOT_CREATE_CMD_BUILDER")
            End Get
        End Property

        Friend ReadOnly Property DbBinary() As String
            Get
                Return ResourceManager.GetString("DbBinary")
            End Get
        End Property

        Friend ReadOnly Property DbBoolean() As String
            Get
                Return ResourceManager.GetString("DbBoolean")
            End Get
        End Property

        Friend ReadOnly Property DbChar() As String
            Get
                Return ResourceManager.GetString("DbChar")
            End Get
        End Property

        Friend ReadOnly Property DbDateTime() As String
            Get
                Return ResourceManager.GetString("DbDateTime")
            End Get
        End Property

        Friend ReadOnly Property DbDecimal() As String
            Get
                Return ResourceManager.GetString("DbDecimal")
            End Get
        End Property

        Friend ReadOnly Property DbDouble() As String
            Get
                Return ResourceManager.GetString("DbDouble")
            End Get
        End Property

        Friend ReadOnly Property DbImage() As String
            Get
                Return ResourceManager.GetString("DbImage")
            End Get
        End Property

        Friend ReadOnly Property DbInt16() As String
            Get
                Return ResourceManager.GetString("DbInt16")
            End Get
        End Property

        Friend ReadOnly Property DbInt32() As String
            Get
                Return ResourceManager.GetString("DbInt32")
            End Get
        End Property

        Friend ReadOnly Property DbInt64() As String
            Get
                Return ResourceManager.GetString("DbInt64")
            End Get
        End Property

        Friend ReadOnly Property DbNChar() As String
            Get
                Return ResourceManager.GetString("DbNChar")
            End Get
        End Property

        Friend ReadOnly Property DbNText() As String
            Get
                Return ResourceManager.GetString("DbNText")
            End Get
        End Property

        Friend ReadOnly Property DbNumeric() As String
            Get
                Return ResourceManager.GetString("DbNumeric")
            End Get
        End Property

        Friend ReadOnly Property DbNVarChar() As String
            Get
                Return ResourceManager.GetString("DbNVarChar")
            End Get
        End Property

        Friend ReadOnly Property DbText() As String
            Get
                Return ResourceManager.GetString("DbText")
            End Get
        End Property

        Friend ReadOnly Property DbTinyInt() As String
            Get
                Return ResourceManager.GetString("DbTinyInt")
            End Get
        End Property

        Friend ReadOnly Property DbTypeReq_1() As String
            Get
                Return ResourceManager.GetString("DbTypeReq_1")
            End Get
        End Property

        Friend ReadOnly Property DbUniqueIdentifier() As String
            Get
                Return ResourceManager.GetString("DbUniqueIdentifier")
            End Get
        End Property

        Friend ReadOnly Property DbVarBinary() As String
            Get
                Return ResourceManager.GetString("DbVarBinary")
            End Get
        End Property

        Friend ReadOnly Property DbVarChar() As String
            Get
                Return ResourceManager.GetString("DbVarChar")
            End Get
        End Property

        Friend ReadOnly Property DbVariant() As String
            Get
                Return ResourceManager.GetString("DbVariant")
            End Get
        End Property

        Friend ReadOnly Property DstTableNameReq() As String
            Get
                Return ResourceManager.GetString("DstTableNameReq")
            End Get
        End Property

        Friend ReadOnly Property ExportStep2_ValFixedLengthReq() As String
            Get
                Return ResourceManager.GetString("ExportStep2_ValFixedLengthReq")
            End Get
        End Property

        Friend ReadOnly Property ExportStep2_ValReqd() As String
            Get
                Return ResourceManager.GetString("ExportStep2_ValReqd")
            End Get
        End Property

        Friend ReadOnly Property ExportWizardTitle() As String
            Get
                Return ResourceManager.GetString("ExportWizardTitle")
            End Get
        End Property

        Friend ReadOnly Property FontLabel() As String
            Get
                Return ResourceManager.GetString("FontLabel")
            End Get
        End Property

        Friend ReadOnly Property IfTargetTableDoesnt() As String
            Get
                Return ResourceManager.GetString("IfTargetTableDoesnt")
            End Get
        End Property

        Friend ReadOnly Property ImportColumns() As String
            Get
                Return ResourceManager.GetString("ImportColumns")
            End Get
        End Property

        Friend ReadOnly Property ImportWizardTitle() As String
            Get
                Return ResourceManager.GetString("ImportWizardTitle")
            End Get
        End Property

        Friend ReadOnly Property KEY_APP_BASE() As String
            Get
                Return ResourceManager.GetString("KEY_APP_BASE")
            End Get
        End Property

        Friend ReadOnly Property KEY_CNN() As String
            Get
                Return ResourceManager.GetString("KEY_CNN")
            End Get
        End Property

        Friend ReadOnly Property lblColAttr() As String
            Get
                Return ResourceManager.GetString("lblColAttr")
            End Get
        End Property

        Friend ReadOnly Property lblImportCols() As String
            Get
                Return ResourceManager.GetString("lblImportCols")
            End Get
        End Property

        Friend ReadOnly Property lblSourceTable() As String
            Get
                Return ResourceManager.GetString("lblSourceTable")
            End Get
        End Property

        Friend ReadOnly Property lblSrcTable() As String
            Get
                Return ResourceManager.GetString("lblSrcTable")
            End Get
        End Property

        Friend ReadOnly Property lblTargetTable() As String
            Get
                Return ResourceManager.GetString("lblTargetTable")
            End Get
        End Property

        Friend ReadOnly Property LicInstCodeValueName() As String
            Get
                Return ResourceManager.GetString("LicInstCodeValueName")
            End Get
        End Property

        Friend ReadOnly Property LicInstIdValueName() As String
            Get
                Return ResourceManager.GetString("LicInstIdValueName")
            End Get
        End Property

        Friend ReadOnly Property listImportCols() As String
            Get
                Return ResourceManager.GetString("listImportCols")
            End Get
        End Property

        Friend ReadOnly Property Microsoft_Sans_Serif() As String
            Get
                Return ResourceManager.GetString("Microsoft_Sans_Serif")
            End Get
        End Property

        Friend ReadOnly Property Microsoft_Sans_Serif1() As String
            Get
                Return ResourceManager.GetString("Microsoft_Sans_Serif1")
            End Get
        End Property

        Friend ReadOnly Property Msg_DbNoExist() As String
            Get
                Return ResourceManager.GetString("Msg_DbNoExist")
            End Get
        End Property

        Friend ReadOnly Property NodeConnections() As String
            Get
                Return ResourceManager.GetString("NodeConnections")
            End Get
        End Property

        Friend ReadOnly Property NodeTables() As String
            Get
                Return ResourceManager.GetString("NodeTables")
            End Get
        End Property

        Friend ReadOnly Property NodeViews() As String
            Get
                Return ResourceManager.GetString("NodeViews")
            End Get
        End Property

        Friend ReadOnly Property propAttributes() As String
            Get
                Return ResourceManager.GetString("propAttributes")
            End Get
        End Property

        Friend ReadOnly Property RegDbFile() As String
            Get
                Return ResourceManager.GetString("RegDbFile")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ConnStr() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ConnStr")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_DBName() As String
            Get
                Return ResourceManager.GetString("REGENTRY_DBName")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_Hostname() As String
            Get
                Return ResourceManager.GetString("REGENTRY_Hostname")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_HostPassword() As String
            Get
                Return ResourceManager.GetString("REGENTRY_HostPassword")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_HostUsername() As String
            Get
                Return ResourceManager.GetString("REGENTRY_HostUsername")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_MaxRows() As String
            Get
                Return ResourceManager.GetString("REGENTRY_MaxRows")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_Password() As String
            Get
                Return ResourceManager.GetString("REGENTRY_Password")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ProxyAddress() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ProxyAddress")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ProxyPassword() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ProxyPassword")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ProxyPort() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ProxyPort")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ProxyUsername() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ProxyUsername")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_Server() As String
            Get
                Return ResourceManager.GetString("REGENTRY_Server")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ServerPath() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ServerPath")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_ServerPort() As String
            Get
                Return ResourceManager.GetString("REGENTRY_ServerPort")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_StartupDialog() As String
            Get
                Return ResourceManager.GetString("REGENTRY_StartupDialog")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_Timeout() As String
            Get
                Return ResourceManager.GetString("REGENTRY_Timeout")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_UseAsp() As String
            Get
                Return ResourceManager.GetString("REGENTRY_UseAsp")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_UseProxy() As String
            Get
                Return ResourceManager.GetString("REGENTRY_UseProxy")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_Username() As String
            Get
                Return ResourceManager.GetString("REGENTRY_Username")
            End Get
        End Property

        Friend ReadOnly Property REGENTRY_UseSSL() As String
            Get
                Return ResourceManager.GetString("REGENTRY_UseSSL")
            End Get
        End Property

        Friend ReadOnly Property REGPATH_Core() As String
            Get
                Return ResourceManager.GetString("REGPATH_Core")
            End Get
        End Property

        Friend ReadOnly Property REGPATH_WebConnections() As String
            Get
                Return ResourceManager.GetString("REGPATH_WebConnections")
            End Get
        End Property

        Friend ReadOnly Property RTLicSubKey() As String
            Get
                Return ResourceManager.GetString("RTLicSubKey")
            End Get
        End Property

        Friend ReadOnly Property SchemaAllowDBNull() As String
            Get
                Return ResourceManager.GetString("SchemaAllowDBNull")
            End Get
        End Property

        Friend ReadOnly Property SchemaColumnName() As String
            Get
                Return ResourceManager.GetString("SchemaColumnName")
            End Get
        End Property

        Friend ReadOnly Property SchemaColumnSize() As String
            Get
                Return ResourceManager.GetString("SchemaColumnSize")
            End Get
        End Property

        Friend ReadOnly Property SchemaDataType() As String
            Get
                Return ResourceManager.GetString("SchemaDataType")
            End Get
        End Property

        Friend ReadOnly Property SchemaDataTypeName() As String
            Get
                Return ResourceManager.GetString("SchemaDataTypeName")
            End Get
        End Property

        Friend ReadOnly Property SchemaIsAutoIncrement() As String
            Get
                Return ResourceManager.GetString("SchemaIsAutoIncrement")
            End Get
        End Property

        Friend ReadOnly Property SchemaIsIdentity() As String
            Get
                Return ResourceManager.GetString("SchemaIsIdentity")
            End Get
        End Property

        Friend ReadOnly Property SchemaIsKey() As String
            Get
                Return ResourceManager.GetString("SchemaIsKey")
            End Get
        End Property

        Friend ReadOnly Property SchemaIsUnique() As String
            Get
                Return ResourceManager.GetString("SchemaIsUnique")
            End Get
        End Property

        Friend ReadOnly Property SchemaProviderType() As String
            Get
                Return ResourceManager.GetString("SchemaProviderType")
            End Get
        End Property

        Friend ReadOnly Property SchemaWebColumnName() As String
            Get
                Return ResourceManager.GetString("SchemaWebColumnName")
            End Get
        End Property

        Friend ReadOnly Property SchemaWebDataType() As String
            Get
                Return ResourceManager.GetString("SchemaWebDataType")
            End Get
        End Property

        Friend ReadOnly Property SchemaWebFlags() As String
            Get
                Return ResourceManager.GetString("SchemaWebFlags")
            End Get
        End Property

        Friend ReadOnly Property SchemaWebIsNullable() As String
            Get
                Return ResourceManager.GetString("SchemaWebIsNullable")
            End Get
        End Property

        Friend ReadOnly Property SchemaWebMaxLength() As String
            Get
                Return ResourceManager.GetString("SchemaWebMaxLength")
            End Get
        End Property

        Friend ReadOnly Property SetPropertyIDENTITY_INSERTOff() As String
            Get
                Return ResourceManager.GetString("SetPropertyIDENTITY_INSERTOff")
            End Get
        End Property

        Friend ReadOnly Property SourceTable() As String
            Get
                Return ResourceManager.GetString("SourceTable")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_AUTOINCREMENT() As String
            Get
                Return ResourceManager.GetString("SQLITE_AUTOINCREMENT")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_COMMA() As String
            Get
                Return ResourceManager.GetString("SQLITE_COMMA")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_CREATE_TABLE() As String
            Get
                Return ResourceManager.GetString("SQLITE_CREATE_TABLE")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_CRLF() As String
            Get
                Return ResourceManager.GetString("SQLITE_CRLF")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_GET_COLUMN_SCHEMA() As String
            Get
                Return ResourceManager.GetString("SQLITE_GET_COLUMN_SCHEMA")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_GET_TABLE_NAMES() As String
            Get
                Return ResourceManager.GetString("SQLITE_GET_TABLE_NAMES")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_GET_VIEW_NAMES() As String
            Get
                Return ResourceManager.GetString("SQLITE_GET_VIEW_NAMES")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_INTEGER() As String
            Get
                Return ResourceManager.GetString("SQLITE_INTEGER")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_INTEGER_TYPE() As String
            Get
                Return ResourceManager.GetString("SQLITE_INTEGER_TYPE")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_NEWLINE() As String
            Get
                Return ResourceManager.GetString("SQLITE_NEWLINE")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_NOT_NULL() As String
            Get
                Return ResourceManager.GetString("SQLITE_NOT_NULL")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_PAREN() As String
            Get
                Return ResourceManager.GetString("SQLITE_PAREN")
            End Get
        End Property

        Friend ReadOnly Property SQLITE_PRIMARY_KEY() As String
            Get
                Return ResourceManager.GetString("SQLITE_PRIMARY_KEY")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_ConnStrTag() As String
            Get
                Return ResourceManager.GetString("SQLWEB_ConnStrTag")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_DbnTag() As String
            Get
                Return ResourceManager.GetString("SQLWEB_DbnTag")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_Provider() As String
            Get
                Return ResourceManager.GetString("SQLWEB_Provider")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_PwdTag() As String
            Get
                Return ResourceManager.GetString("SQLWEB_PwdTag")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_RowsAffected() As String
            Get
                Return ResourceManager.GetString("SQLWEB_RowsAffected")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_UidTag() As String
            Get
                Return ResourceManager.GetString("SQLWEB_UidTag")
            End Get
        End Property

        Friend ReadOnly Property SQLWEB_VersionNumber() As String
            Get
                Return ResourceManager.GetString("SQLWEB_VersionNumber")
            End Get
        End Property

        Friend ReadOnly Property StepDescriptionFor() As String
            Get
                Return ResourceManager.GetString("StepDescriptionFor")
            End Get
        End Property

        Friend ReadOnly Property STR_AskDeleteConn() As String
            Get
                Return ResourceManager.GetString("STR_AskDeleteConn")
            End Get
        End Property

        Friend ReadOnly Property STR_DeleteConn() As String
            Get
                Return ResourceManager.GetString("STR_DeleteConn")
            End Get
        End Property

        Friend ReadOnly Property STR_NewConn() As String
            Get
                Return ResourceManager.GetString("STR_NewConn")
            End Get
        End Property

        Friend ReadOnly Property STR_NoConnName() As String
            Get
                Return ResourceManager.GetString("STR_NoConnName")
            End Get
        End Property

        Friend ReadOnly Property STR_NoConnStr() As String
            Get
                Return ResourceManager.GetString("STR_NoConnStr")
            End Get
        End Property

        Friend ReadOnly Property STR_NoServer() As String
            Get
                Return ResourceManager.GetString("STR_NoServer")
            End Get
        End Property

        Friend ReadOnly Property STR_SaveMsg() As String
            Get
                Return ResourceManager.GetString("STR_SaveMsg")
            End Get
        End Property

        Friend ReadOnly Property STR_WontSaveWarn() As String
            Get
                Return ResourceManager.GetString("STR_WontSaveWarn")
            End Get
        End Property

        Friend ReadOnly Property table_name() As String
            Get
                Return ResourceManager.GetString("table_name")
            End Get
        End Property

        Friend ReadOnly Property TARGET_NAME_HEADER() As String
            Get
                Return ResourceManager.GetString("TARGET_NAME_HEADER")
            End Get
        End Property

        Friend ReadOnly Property TargetTable() As String
            Get
                Return ResourceManager.GetString("TargetTable")
            End Get
        End Property

        Friend ReadOnly Property TargetTableImportColumns() As String
            Get
                Return ResourceManager.GetString("TargetTableImportColumns")
            End Get
        End Property

        Friend ReadOnly Property tblName() As String
            Get
                Return ResourceManager.GetString("tblName")
            End Get
        End Property

        Friend ReadOnly Property TEXT_FILE_NAME_HEADER() As String
            Get
                Return ResourceManager.GetString("TEXT_FILE_NAME_HEADER")
            End Get
        End Property

        Friend ReadOnly Property TgtColNameReqForCol_1() As String
            Get
                Return ResourceManager.GetString("TgtColNameReqForCol_1")
            End Get
        End Property

        Friend ReadOnly Property TgtTypeReqForCol_1() As String
            Get
                Return ResourceManager.GetString("TgtTypeReqForCol_1")
            End Get
        End Property

        Friend ReadOnly Property TrialTitle() As String
            Get
                Return ResourceManager.GetString("TrialTitle")
            End Get
        End Property

        Friend ReadOnly Property val_ConnDatabase() As String
            Get
                Return ResourceManager.GetString("val_ConnDatabase")
            End Get
        End Property

        Friend ReadOnly Property val_ConnDbType() As String
            Get
                Return ResourceManager.GetString("val_ConnDbType")
            End Get
        End Property

        Friend ReadOnly Property val_ConnInfo() As String
            Get
                Return ResourceManager.GetString("val_ConnInfo")
            End Get
        End Property

        Friend ReadOnly Property val_ConnPwd() As String
            Get
                Return ResourceManager.GetString("val_ConnPwd")
            End Get
        End Property

        Friend ReadOnly Property val_ConnServer() As String
            Get
                Return ResourceManager.GetString("val_ConnServer")
            End Get
        End Property

        Friend ReadOnly Property val_ConnSqliteEnc() As String
            Get
                Return ResourceManager.GetString("val_ConnSqliteEnc")
            End Get
        End Property

        Friend ReadOnly Property val_ConnTimeout() As String
            Get
                Return ResourceManager.GetString("val_ConnTimeout")
            End Get
        End Property

        Friend ReadOnly Property val_ConnUser() As String
            Get
                Return ResourceManager.GetString("val_ConnUser")
            End Get
        End Property
    End Module
End Namespace
