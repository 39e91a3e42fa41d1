' Lets the user keep named web database connections, each stored as a registry subkey under the
' web connections path, and open one through WebConn. Choosing a name in the combo loads that
' subkey into m_curConnInfo, and SetUIArgs copies it to the boxes and to m_boxConnInfo. GetUIArgs
' reads the boxes into a new WebConnectionInfo, which the Connect, Save, New and Close handlers
' compare with m_curConnInfo to decide whether to save through InternalAdd. The same registry also
' keeps whether this dialog opens at startup: OnLoad_Frm reads it into m_StartupCB and
' OnClosing_Frm writes it back.
Imports System.Text
Imports RegDbLib

Public Class WebConnectFrm

    ''' <summary>
    ''' Wraps m_SqlWebConn. OnClick_ConnBtn opens it with the values in the boxes before it closes
    ''' the dialog with OK.
    ''' </summary>
    Friend WebConn As WebDbConn

    Private m_SqlWebConn As SqlWeb.Connection

    ''' <summary>
    ''' True only while OnClick_DeleteBtn runs. Moving the combo to index 0 after a delete then
    ''' skips the save in OnSelChange_ConnComboBox, so the deleted entry is not written back.
    ''' </summary>
    Private m_busy As Boolean

    ''' <summary>
    ''' Index of the last selection that was handled. A selection event for this index returns at
    ''' once; -1 makes the next selection always load.
    ''' </summary>
    Private m_lastConnIndex As Integer

    ''' <summary>
    ''' Combo text stored by OnCommit_ConnCB. OnSelChange_ConnComboBox saves pending edits under
    ''' this name, because by then the combo shows the new choice.
    ''' </summary>
    Private m_prevConnItem As String

    ''' <summary>
    ''' Values as last loaded from or saved to the registry. A negative ID means no registry key has
    ''' been stored yet; otherwise ID holds the key as an integer.
    ''' </summary>
    Private m_curConnInfo As WebConnectionInfo = New WebConnectionInfo(Nothing)

    ''' <summary>
    ''' Follows the database, server, user and password boxes as they are typed, for BuildConnStr.
    ''' SetUIArgs starts it from m_curConnInfo, which keeps the loaded values.
    ''' </summary>
    Private m_boxConnInfo As WebConnectionInfo = New WebConnectionInfo(Nothing)

    ''' <summary>
    ''' Buffer used again on every BuildConnStr call, which sets its length back to zero first.
    ''' </summary>
    Private m_infoStr As StringBuilder = New StringBuilder()

    Public Sub New()
        InitializeComponent()

        m_SqlWebConn = New SqlWeb.Connection(My.Resources.SQLWEB_VersionNumber)
        WebConn = New WebDbConn(m_SqlWebConn)
        ' -1 means the first selection change always loads its entry.
        m_lastConnIndex = -1
    End Sub

    Private Sub OnLoad_Frm( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            ' When no saved connection exists, the dialog starts from defaults: ASP, 10 rows and
            ' an empty name, host and connection string. SetUIArgs(True) writes these into the
            ' boxes and the combo text.
            Dim found As Boolean = Me.InitConnNamesCombo()
            If (Not found) Then
                m_curConnInfo.UseAsp = True
                m_curConnInfo.ConnName = ""
                m_curConnInfo.ConnStr = ""
                m_curConnInfo.Hostname = ""
                m_curConnInfo.ServerPath = ""
                m_curConnInfo.MaxRows = 10
                Me.SetUIArgs(True)
            End If

            ' The startup box is checked only when the stored value equals WebConnection. A
            ' missing value leaves it unchecked.
            Dim rdb As RegDb = MainFrm.GetOpenRegDb()
            Dim rse As RegKeyEnum = rdb.OpenKey(RegKeyEnum.HKEY_CURRENT_CONFIG, My.Resources.REGPATH_Core, True)
            Dim d As Object = rdb.GetValue(rse, My.Resources.REGENTRY_StartupDialog)
            If (d IsNot Nothing) Then
                Dim di As StartupDialog = CType(d, StartupDialog)
                If (di = StartupDialog.WebConnection) Then
                    m_StartupCB.Checked = True
                End If
            End If

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )
        End Try
    End Sub

    ''' <summary>
    ''' Adds one combo item for each subkey under the web connections path and returns True if it
    ''' added at least one. A missing path (NONE) jumps past the enumeration, but the database is
    ''' still closed.
    ''' </summary>
    Private Function InitConnNamesCombo() As Boolean

        Dim re As Boolean = False

        Dim rdb As RegDb = MainFrm.GetOpenRegDb()

        Dim rse As RegKeyEnum = rdb.OpenKey(RegKeyEnum.HKEY_CURRENT_CONFIG, My.Resources.REGPATH_WebConnections, True)
        If (rse = RegKeyEnum.NONE) Then
            GoTo _e
        End If

        Dim dic As IDictionary(Of RegKeyEnum, String) = rdb.EnumKeys(rse)

        For Each kvp As KeyValuePair(Of RegKeyEnum, String) In dic
            re = True
            m_ConnCB.Items.Add(kvp.Value)
        Next

_e:
        rdb.Close()

        ' Index 0 is selected after the items exist and the registry is closed, so the first saved
        ' entry becomes current.
        If re Then
            m_ConnCB.SelectedIndex = 0
        End If

        Return re
    End Function

    ''' <summary>
    ''' Clears info, then fills it from the boxes with every text trimmed. An empty number box
    ''' leaves that field as Clear set it. A non-numeric one makes Integer.Parse throw, and each
    ''' caller catches this and shows the message. No proxy field is read from the boxes.
    ''' </summary>
    Private Sub GetUIArgs( _
        info As WebConnectionInfo _
    )
        info.Clear(True)

        info.ConnName = m_ConnCB.Text.Trim()
        info.Hostname = m_HostnameTB.Text.Trim()
        info.ServerPath = m_ServerPathTB.Text.Trim()
        info.ConnStr = m_ConnStrTB.Text.Trim()
        info.Database = m_DatabaseTB.Text.Trim()
        info.Server = m_ServerTB.Text.Trim()
        info.Username = m_UsernameTB.Text.Trim()
        info.Password = m_PasswordTB.Text.Trim()
        info.HostUsername = m_HostUsernameTB.Text.Trim()
        info.HostPassword = m_HostPasswordTB.Text.Trim()

        ' The variable timeoutStr is reused for the max rows and port boxes.
        Dim timeoutStr As String = m_TimeoutTB.Text.Trim()
        If (Not String.IsNullOrEmpty(timeoutStr)) Then
            info.Timeout = Integer.Parse(timeoutStr)
        End If

        timeoutStr = m_MaxRowsTB.Text.Trim()
        If (Not String.IsNullOrEmpty(timeoutStr)) Then
            info.MaxRows = Integer.Parse(timeoutStr)
        End If

        timeoutStr = m_PortTB.Text.Trim()
        If (Not String.IsNullOrEmpty(timeoutStr)) Then
            info.ServerPort = Integer.Parse(timeoutStr)
        End If

        info.UseAsp = m_AspRB.Checked
        info.UseSSL = m_UseSSLCB.Checked
    End Sub

    ''' <summary>
    ''' Saves info as the current connection. An empty name throws. A negative ID creates the key
    ''' under the connection name and keeps it as ID; otherwise the stored key is reused. Each field
    ''' is then written to that key, and the combo and key name are updated when the name changed.
    ''' </summary>
    Private Sub InternalAdd( _
        info As WebConnectionInfo _
    )
        ' Kept before Assign overwrites it, so a rename can be detected. Example: entry "A" is
        ' loaded and saved as "B". "B" is not yet listed, so it is added, "A" is removed and the
        ' key is renamed to "B".
        Dim prevName As String = m_curConnInfo.ConnName
        If (info.ConnName.Length = 0) Then
            Throw New Exception(My.Resources.STR_NoConnName)
        End If

        m_curConnInfo.Assign(info)

        Dim rdb As RegDb = MainFrm.GetOpenRegDb()
        Dim rse As RegKeyEnum

        If (m_curConnInfo.ID < 0) Then
            rse = rdb.OpenKey(RegKeyEnum.HKEY_CURRENT_CONFIG, My.Resources.REGPATH_WebConnections, True)
            rse = rdb.OpenKey(rse, m_curConnInfo.ConnName, True)
            m_curConnInfo.ID = CType(rse, Integer)
        Else
            rse = CType(m_curConnInfo.ID, RegKeyEnum)
        End If

        ' Recording this index lets a selection event that the combo edits below might raise for
        ' it return at once.
        m_lastConnIndex = m_ConnCB.SelectedIndex
        rdb.SetValue(rse, My.Resources.REGENTRY_Hostname, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.Hostname)
        rdb.SetValue(rse, My.Resources.REGENTRY_ServerPath, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.ServerPath)
        rdb.SetValue(rse, My.Resources.REGENTRY_ConnStr, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.ConnStr)
        rdb.SetValue(rse, My.Resources.REGENTRY_DBName, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.Database)
        rdb.SetValue(rse, My.Resources.REGENTRY_Server, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.Server)
        rdb.SetValue(rse, My.Resources.REGENTRY_Username, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.Username)
        rdb.SetValue(rse, My.Resources.REGENTRY_Password, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.Password)
        rdb.SetValue(rse, My.Resources.REGENTRY_HostUsername, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.HostUsername)
        rdb.SetValue(rse, My.Resources.REGENTRY_HostPassword, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.HostPassword)
        rdb.SetValue(rse, My.Resources.REGENTRY_ProxyUsername, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.ProxyUsername)
        rdb.SetValue(rse, My.Resources.REGENTRY_ProxyPassword, RegDataTypeEnum.REG_SZ, False, m_curConnInfo.ProxyPassword)
        ' The proxy values are whatever Assign copied from info. The dialog has no boxes for them.
        rdb.SetValue(rse, My.Resources.REGENTRY_ProxyAddress, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.ProxyAddress)
        rdb.SetValue(rse, My.Resources.REGENTRY_ProxyPort, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.ProxyPort)
        rdb.SetValue(rse, My.Resources.REGENTRY_UseProxy, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.UseProxy)
        rdb.SetValue(rse, My.Resources.REGENTRY_Timeout, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.Timeout)
        rdb.SetValue(rse, My.Resources.REGENTRY_MaxRows, RegDataTypeEnum.REG_DWORD, False, m_curConnInfo.MaxRows)
        rdb.SetValue(rse, My.Resources.REGENTRY_ServerPort, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.ServerPort)
        rdb.SetValue(rse, My.Resources.REGENTRY_UseAsp, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.UseAsp)
        rdb.SetValue(rse, My.Resources.REGENTRY_UseSSL, RegDataTypeEnum.REG_BINARY, False, m_curConnInfo.UseSSL)

        ' FindStringExact ignores case, so only the same name counts as already listed and skips
        ' both the add and the rename.
        If (m_ConnCB.FindStringExact(m_curConnInfo.ConnName) < 0) Then
            m_ConnCB.Items.Add(m_curConnInfo.ConnName)
            If (Not String.IsNullOrEmpty(prevName)) AndAlso (String.Compare(prevName, m_curConnInfo.ConnName) <> 0) Then
                m_ConnCB.Items.Remove(prevName)
                rdb.RenameKey(rse, m_curConnInfo.ConnName)
            End If
        End If

        rdb.Close()
    End Sub

    ''' <summary>
    ''' Reads the boxes and requires a connection string. A changed or never-saved entry is saved,
    ''' unless it has no name: then the user is asked whether to go on without saving, and No keeps
    ''' the dialog open. Then it opens the connection and closes with OK.
    ''' </summary>
    Private Sub OnClick_ConnBtn( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            Dim cinfo As WebConnectionInfo = New WebConnectionInfo("")

            Me.GetUIArgs(cinfo)
            ' Carrying the ID over makes a save reuse the stored key instead of creating a new
            ' one.
            cinfo.ID = m_curConnInfo.ID

            Dim connStr As String = cinfo.ConnStr
            If (String.IsNullOrEmpty(connStr)) Then
                Throw New Exception((DataMate.Properties.Resources.STR_NoConnStr))
            End If

            ' An ID below zero forces a save even when the values match.
            If (Not m_curConnInfo.Equals(cinfo)) OrElse (cinfo.ID < 0) Then
                If (cinfo.ConnName.Length = 0) Then
                    If (MessageBox.Show( _
                        Me, _
                        (DataMate.Properties.Resources.STR_WontSaveWarn), _
                        (DataMate.Properties.Resources.STR_NoConnName), _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Exclamation _
                    ) = DialogResult.No) Then
                        Return
                    End If
                Else
                    Me.InternalAdd(cinfo)
                End If
            End If

            ' Open uses the values just read from the dialog, saved or not. Using disposes the wait
            ' cursor even if Open throws.
            Using New Utils.WaitCursor()
                WebConn.Open( _
                    cinfo, _
                    False _
                )
            End Using

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As SqlWeb.ConnectionException
            MessageBox.Show( _
                Me, _
                (ex.Message), _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        End Try
    End Sub

    ''' <summary>
    ''' Shows m_curConnInfo in the boxes. m_boxConnInfo is set first because each box assignment can
    ''' run a TextChanged handler that rebuilds the connection string from m_boxConnInfo. Those
    ''' rebuilds then use the loaded values, not the previous entry's.
    ''' </summary>
    Private Sub SetUIArgs( _
        setConnName As Boolean _
    )
        m_boxConnInfo.Assign(m_curConnInfo)
        ' The selection handler passes False because the combo already shows the chosen name.
        If (setConnName) Then
            m_ConnCB.Text = m_curConnInfo.ConnName
        End If

        m_HostnameTB.Text = m_curConnInfo.Hostname
        m_ServerPathTB.Text = m_curConnInfo.ServerPath

        m_HostUsernameTB.Text = m_curConnInfo.HostUsername
        m_HostPasswordTB.Text = m_curConnInfo.HostPassword

        m_DatabaseTB.Text = m_curConnInfo.Database
        m_ServerTB.Text = m_curConnInfo.Server
        m_UsernameTB.Text = m_curConnInfo.Username
        m_PasswordTB.Text = m_curConnInfo.Password

        m_TimeoutTB.Text = m_curConnInfo.Timeout.ToString()
        m_MaxRowsTB.Text = m_curConnInfo.MaxRows.ToString()
        m_PortTB.Text = m_curConnInfo.ServerPort.ToString()

        m_AspRB.Checked = m_curConnInfo.UseAsp
        m_PhpRB.Checked = (Not m_curConnInfo.UseAsp)
        m_UseSSLCB.Checked = m_curConnInfo.UseSSL

        ' An empty stored string leaves the box as it is. With ASP selected, the server and
        ' database handlers above may already have rebuilt it.
        If (Not String.IsNullOrEmpty(m_curConnInfo.ConnStr)) Then
            m_ConnStrTB.Text = m_curConnInfo.ConnStr
        End If
    End Sub

    ''' <summary>
    ''' Handles a new combo selection. Unless a delete is running, edits made to the previous entry
    ''' are first saved under its name. The chosen entry is then read from the registry, and its
    ''' values are shown even if reading failed part way.
    ''' </summary>
    Private Sub OnSelChange_ConnComboBox( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            If (m_ConnCB.SelectedIndex = m_lastConnIndex) Then
                Return
            End If
            m_lastConnIndex = m_ConnCB.SelectedIndex

            If (Not m_busy) Then
                Dim cinfo As WebConnectionInfo = New WebConnectionInfo("")
                Me.GetUIArgs(cinfo)
                cinfo.ID = m_curConnInfo.ID
                cinfo.ConnName = m_prevConnItem
                ' Saves only when a previous name exists and the boxes differ from what was
                ' loaded.
                If (Not String.IsNullOrEmpty(cinfo.ConnName)) AndAlso (Not m_curConnInfo.Equals(cinfo)) Then
                    Me.InternalAdd(cinfo)
                End If
            End If

            ' Clear runs before loading, so a value missing from the registry keeps what Clear
            ' sets, not the previous entry's value.
            m_curConnInfo.Clear(False)

            Dim rdb As RegDb = MainFrm.GetOpenRegDb()
            Dim rse As RegKeyEnum = rdb.OpenKey(RegKeyEnum.HKEY_CURRENT_CONFIG, My.Resources.REGPATH_WebConnections, True)
            ' The key is found by the combo's text, and its handle is kept as ID for later saves
            ' and deletes.
            rse = rdb.OpenKey(rse, m_ConnCB.Text, True)

            m_curConnInfo.ConnName = m_ConnCB.Text
            m_curConnInfo.ID = CType(rse, Integer)

            Dim obj As Object = rdb.GetValue(rse, My.Resources.REGENTRY_Hostname)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Hostname = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ServerPath)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ServerPath = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_HostUsername)
            If (obj IsNot Nothing) Then
                m_curConnInfo.HostUsername = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_HostPassword)
            If (obj IsNot Nothing) Then
                m_curConnInfo.HostPassword = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ConnStr)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ConnStr = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_DBName)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Database = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_Server)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Server = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_Username)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Username = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_Password)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Password = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ProxyUsername)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ProxyUsername = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ProxyPassword)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ProxyPassword = DirectCast(obj, String)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ProxyAddress)
            If (obj IsNot Nothing) Then
                ' Numbers go through Convert, and each flag below is True for any value other than
                ' zero. Example: a stored 1 loads as True, a stored 0 as False.
                m_curConnInfo.ProxyAddress = Convert.ToUInt32(obj)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ProxyPort)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ProxyPort = Convert.ToInt32(obj)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_UseProxy)
            If (obj IsNot Nothing) Then
                Dim n As Integer = Convert.ToInt32(obj)
                m_curConnInfo.UseProxy = (n <> 0)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_Timeout)
            If (obj IsNot Nothing) Then
                m_curConnInfo.Timeout = Convert.ToInt32(obj)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_MaxRows)
            If (obj IsNot Nothing) Then
                m_curConnInfo.MaxRows = Convert.ToInt32(obj)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_ServerPort)
            If (obj IsNot Nothing) Then
                m_curConnInfo.ServerPort = Convert.ToInt32(obj)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_UseAsp)
            If (obj IsNot Nothing) Then
                Dim n As Integer = Convert.ToInt32(obj)
                m_curConnInfo.UseAsp = (n <> 0)
            End If

            obj = rdb.GetValue(rse, My.Resources.REGENTRY_UseSSL)
            If (obj IsNot Nothing) Then
                Dim n As Integer = Convert.ToInt32(obj)
                m_curConnInfo.UseSSL = (n <> 0)
            End If

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )
        End Try

        ' This runs outside the Try, so the boxes show whatever was loaded even after an error.
        Me.SetUIArgs(False)
    End Sub

    ''' <summary>
    ''' An entry that was never saved (negative ID) is just cleared, with no prompt. A saved one is
    ''' deleted after the user confirms. Its name is removed, and the first remaining item is then
    ''' selected and loaded, or the boxes are emptied if none is left.
    ''' </summary>
    Private Sub OnClick_DeleteBtn( _
        sender As Object, _
        e As EventArgs _
    )
        If (m_curConnInfo.ID < 0) Then
            m_curConnInfo.Clear(False)
            Me.SetUIArgs(True)
            Return
        End If

        If (MessageBox.Show( _
            (DataMate.Properties.Resources.STR_AskDeleteConn), _
            (DataMate.Properties.Resources.STR_DeleteConn), _
            MessageBoxButtons.YesNo _
        ) = DialogResult.No) Then
            Return
        End If

        Try
            ' Keeps the selection handler from saving the deleted entry back when SelectedIndex is
            ' set below.
            m_busy = True

            Dim rdb As RegDb = MainFrm.GetOpenRegDb()
            Dim rse As RegKeyEnum = CType(m_curConnInfo.ID, RegKeyEnum)

            rdb.DeleteKey(rse)
            rdb.Close()

            m_ConnCB.Items.Remove(m_curConnInfo.ConnName)
            ' -1 makes the selection of index 0 below load that item, even if index 0 was already
            ' selected.
            m_lastConnIndex = -1

            m_curConnInfo.Clear(False)

            If (m_ConnCB.Items.Count > 0) Then
                m_ConnCB.SelectedIndex = 0
            Else
                Me.SetUIArgs(True)
            End If

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        End Try

        ' Reset after the Try, so a failed delete also clears the flag.
        m_busy = False
    End Sub

    ''' <summary>
    ''' Always writes the boxes through InternalAdd, with no comparison first. The current ID makes
    ''' it reuse the stored key.
    ''' </summary>
    Private Sub OnClick_SaveBtn( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            Dim cinfo As WebConnectionInfo = New WebConnectionInfo("")
            Me.GetUIArgs(cinfo)
            cinfo.ID = m_curConnInfo.ID
            Me.InternalAdd(cinfo)

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        End Try
    End Sub

    Private Sub OnClick_NewBtn( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            Dim cinfo As WebConnectionInfo = New WebConnectionInfo("")
            Me.GetUIArgs(cinfo)
            cinfo.ID = m_curConnInfo.ID

            ' Yes saves the edits, No drops them and Cancel keeps everything as it is.
            If (Not m_curConnInfo.Equals(cinfo)) Then
                Dim ret As DialogResult = MessageBox.Show( _
                    Me, _
                    (DataMate.Properties.Resources.STR_SaveMsg), _
                    Nothing, _
                    MessageBoxButtons.YesNoCancel, _
                    MessageBoxIcon.Exclamation _
                )

                If (ret = DialogResult.Yes) Then
                    Me.InternalAdd(cinfo)
                ElseIf (ret = DialogResult.Cancel) Then
                    Return
                End If
            End If

            ' After this reset the boxes are empty, and the next selection of any index loads it.
            m_lastConnIndex = -1
            m_curConnInfo.Clear(False)
            Me.SetUIArgs(True)

        Catch ex As System.Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        End Try
    End Sub

    ''' <summary>
    ''' Stores the combo text as the name that OnSelChange_ConnComboBox saves pending edits under.
    ''' </summary>
    Private Sub OnCommit_ConnCB( _
        sender As Object, _
        e As EventArgs _
    )
        m_prevConnItem = m_ConnCB.Text
    End Sub

    ''' <summary>
    ''' Writes the startup choice only when it changes something. Checked with WebConnection stored
    ''' writes nothing. Checked otherwise writes WebConnection. Unchecked with WebConnection stored
    ''' writes None. Unchecked with another stored value writes that value again. Unchecked with
    ''' nothing stored writes nothing.
    ''' </summary>
    Private Sub OnClosing_Frm( _
        sender As Object, _
        e As FormClosingEventArgs _
    )
        Try
            Dim rdb As RegDb = MainFrm.GetOpenRegDb()
            Dim showAtStartup As Boolean = m_StartupCB.Checked
            Dim rse As RegKeyEnum = rdb.OpenKey(RegKeyEnum.HKEY_CURRENT_CONFIG, My.Resources.REGPATH_Core, True)
            Dim d As Object = rdb.GetValue(rse, My.Resources.REGENTRY_StartupDialog)
            If (showAtStartup OrElse (d IsNot Nothing)) Then
                Dim di As StartupDialog = StartupDialog.None
                Dim v As Integer

                If (d IsNot Nothing) Then
                    di = CType(d, StartupDialog)
                    If (di = StartupDialog.WebConnection) Then
                        If (showAtStartup) Then
                            Return
                        End If
                        di = StartupDialog.None
                    End If
                End If

                v = CInt((If(showAtStartup, StartupDialog.WebConnection, di)))
                rdb.SetValue(rse, My.Resources.REGENTRY_StartupDialog, RegDataTypeEnum.REG_DWORD, False, v)

            End If

        Catch ex As Exception
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )
        End Try
    End Sub

    ''' <summary>
    ''' Builds the text from the tag, the provider and the server, or STR_NoServer when there is no
    ''' server. Database, user and password are each added with their tag only when not empty.
    ''' Example: server "s1", no database, user "u" gives tag + provider + "s1" + UidTag + "u".
    ''' </summary>
    Private Function BuildConnStr() As String
        m_infoStr.Length = 0
        m_infoStr.Append(My.Resources.SQLWEB_ConnStrTag)
        m_infoStr.Append(My.Resources.SQLWEB_Provider)

        If (Not String.IsNullOrEmpty(m_boxConnInfo.Server)) Then
            m_infoStr.Append(m_boxConnInfo.Server)
        Else
            m_infoStr.Append(My.Resources.STR_NoServer)
        End If

        If (Not String.IsNullOrEmpty(m_boxConnInfo.Database)) Then
            m_infoStr.Append(My.Resources.SQLWEB_DbnTag)
            m_infoStr.Append(m_boxConnInfo.Database)
        End If

        If (Not String.IsNullOrEmpty(m_boxConnInfo.Username)) Then
            m_infoStr.Append(My.Resources.SQLWEB_UidTag)
            m_infoStr.Append(m_boxConnInfo.Username)
        End If

        If (Not String.IsNullOrEmpty(m_boxConnInfo.Password)) Then
            m_infoStr.Append(My.Resources.SQLWEB_PwdTag)
            m_infoStr.Append(m_boxConnInfo.Password)
        End If

        Return m_infoStr.ToString()
    End Function

    Private Sub OnTextChanged_Datasource( _
        sender As Object, _
        e As EventArgs _
    )
        ' These handlers write into m_boxConnInfo, so it follows these boxes as they are typed,
        ' while m_curConnInfo keeps what was loaded or saved.
        m_boxConnInfo.Database = m_DatabaseTB.Text.Trim()
        ' The string is built only for ASP. In PHP mode the connection string box keeps what was
        ' typed.
        If (m_AspRB.Checked) Then
            m_ConnStrTB.Text = Me.BuildConnStr()
        End If
    End Sub

    Private Sub OnTextChanged_Server( _
        sender As Object, _
        e As EventArgs _
    )
        m_boxConnInfo.Server = m_ServerTB.Text.Trim()
        If (m_AspRB.Checked) Then
            m_ConnStrTB.Text = Me.BuildConnStr()
        End If
    End Sub

    Private Sub OnTextChanged_Username( _
        sender As Object, _
        e As EventArgs _
    )
        ' These two handlers do not rebuild the string, so user and password changes show up in it
        ' at the next server or database edit.
        m_boxConnInfo.Username = m_UsernameTB.Text.Trim()
    End Sub

    Private Sub OnTextChanged_Password( _
        sender As Object, _
        e As EventArgs _
    )
        m_boxConnInfo.Password = m_PasswordTB.Text.Trim()
    End Sub

    ''' <summary>
    ''' Asks as OnClick_NewBtn does when the boxes differ from what was loaded, then closes. Cancel
    ''' sets DialogResult to None, so the form stays open.
    ''' </summary>
    Private Sub OnClick_CloseBtn( _
        sender As Object, _
        e As EventArgs _
    )
        Try
            Dim cinfo As WebConnectionInfo = New WebConnectionInfo("")
            Me.GetUIArgs(cinfo)
            cinfo.ID = m_curConnInfo.ID

            If (Not m_curConnInfo.Equals(cinfo)) Then
                Dim ret As DialogResult = MessageBox.Show( _
                    Me, _
                    (DataMate.Properties.Resources.STR_SaveMsg), _
                    Nothing, _
                    MessageBoxButtons.YesNoCancel, _
                    MessageBoxIcon.Exclamation _
                )

                If (ret = DialogResult.Yes) Then
                    Me.InternalAdd(cinfo)
                ElseIf (ret = DialogResult.Cancel) Then
                    Me.DialogResult = DialogResult.None
                    Return
                End If
            End If

            Me.Close()

        Catch ex As System.Exception
            ' A bad number or a failed save keeps the dialog open, as Cancel does.
            Me.DialogResult = DialogResult.None
            MessageBox.Show( _
                Me, _
                ex.Message, _
                Nothing, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )

        End Try
    End Sub

End Class
