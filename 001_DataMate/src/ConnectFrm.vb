' Lets the user pick, edit, save, delete and open named database connections, kept as registry
' keys through RegDb and listed in the name combo box. Choosing a type radio button replaces
' DbConn with a matching connection object, and each field edit is pushed into it so the
' connection-string box shows the result at once. mConnInfo holds the stored state of the current
' entry. The form's fields are compiled into a fresh ConnectionInfo and compared against it to
' decide when to offer or perform a save. Selecting a name saves pending edits to the previously
' committed entry, then reloads the chosen entry's values from the registry into the controls; OK
' saves when needed and opens DbConn.
Imports System.IO
Imports RegDbLib

Public Class ConnectFrm
    ''' <summary>
    ''' Connection object for the checked type, rebuilt by each type handler and opened by OK; the
    ''' text-changed handlers skip their update while it is Nothing.
    ''' </summary>
    Friend DbConn As DbConn
    ''' <summary>
    ''' Stored state of the current entry, the baseline for change detection. An ID below zero marks
    ''' an entry with no registry key yet; otherwise the ID is the key handle returned by RegDb.
    ''' </summary>
    Private mConnInfo As New ConnectionInfo(Nothing)
    ''' <summary>
    ''' Set while a deletion reselects an item, so the selection handler does not save the form's
    ''' fields, which still belong to the deleted entry.
    ''' </summary>
    Private mSelectingConnection As Boolean
    ''' <summary>
    ''' Index the selection handler last acted on; -1 makes the next selection load even if it
    ''' repeats an index.
    ''' </summary>
    Private mOldSelectedItemIdx As Integer
    ''' <summary>
    ''' Combo text captured at the last committed user selection; the selection handler saves
    ''' pending edits under this name.
    ''' </summary>
    Private mOldSelectedConn As String
    ''' <summary>
    ''' Shared, so the last folder picked in the file dialog carries over to later instances of this
    ''' form.
    ''' </summary>
    Private Shared mInitialDir As String

    Public Sub New()
        InitializeComponent()
        ' No item has been handled yet, so selecting index 0 during load still counts as a change.
        mOldSelectedItemIdx = -1
    End Sub

#Region "Form events"
    Private Sub ConnectFrm_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Load custom settings
            rdbctlSqlCE.Checked = True

            'Load connection names from registry
            Dim NoConn As Boolean = LoadConnectionNames()

            ' Defaults: a SQL CE file named Data.adt next to the executable, under the resource's
            ' new-connection name.
            If NoConn Then
                'No connection, load defaults 
                mConnInfo.ConnName = My.Resources.STR_NewConn
                mConnInfo.Database = String.Format("{0}\Data.adt", Application.StartupPath)
                mConnInfo.DbType = DbConnectionType.SqlServerCe

                ' True also writes the name into the combo text, since no list item supplies it
                ' here.
                LoadConnInfo(True)
            End If

            Dim reg As RegDb = MainFrm.GetOpenRegDb
            Dim keyident As RegKeyEnum = _
                reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, "Conns", True)
            Dim val As Object = _
                reg.GetValue(keyident, "StartupDialog")
            If val IsNot Nothing Then
                Dim defStartup As StartupDialog
                defStartup = DirectCast(val, StartupDialog)
                ' Load only ever checks the box, never clears it.
                If defStartup = StartupDialog.Connection Then
                    chkOpenAtStartup.Checked = True
                End If
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ConnectFrm_FormClosing(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            'Save custom settings
            Dim reg As RegDb = MainFrm.GetOpenRegDb
            Dim showAtStartup As Boolean = chkOpenAtStartup.Checked
            Dim keyident As RegKeyEnum = _
                reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, "Conns", True)
            Dim val As Object = _
                reg.GetValue(keyident, "StartupDialog")
            ' Writes only when needed. Stored Connection with the box checked returns without
            ' writing; stored Connection with the box cleared writes None; nothing stored with the
            ' box cleared writes nothing. Any other stored value is written back unchanged when
            ' the box is cleared and replaced by Connection when it is checked.
            If showAtStartup OrElse val IsNot Nothing Then
                Dim defStartup As StartupDialog = StartupDialog.None
                If val IsNot Nothing Then
                    defStartup = DirectCast(val, StartupDialog)
                    If defStartup = StartupDialog.Connection Then
                        If showAtStartup Then
                            Return
                        Else
                            defStartup = StartupDialog.None
                        End If
                    End If
                End If
                Dim regval As Integer = _
                    CInt(If(showAtStartup, StartupDialog.Connection, defStartup))
                ' Stored as a 32-bit integer, the form the load handler casts back to
                ' StartupDialog.
                reg.SetValue(keyident, "StartupDialog", _
                    RegDataTypeEnum.Int32, False, regval)
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The form is compiled into a fresh object and given the stored ID, so the ID cannot
            ' be what makes the two differ.
            Dim newConn As New ConnectionInfo("")
            CompileConnInfo(newConn)
            newConn.ID = mConnInfo.ID

            If Not mConnInfo.Equals(newConn) Then
                Dim res As DialogResult = _
                    MessageBox.Show(Me, My.Resources.STR_SaveMsg, vbNullString, _
                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                ' Yes saves then closes, No closes without saving, Cancel leaves the dialog open.
                If res = Windows.Forms.DialogResult.Yes Then
                    SaveConn(newConn)
                ElseIf res = Windows.Forms.DialogResult.Cancel Then
                    ' Clearing DialogResult keeps the form open should the button itself carry a
                    ' dialog result.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return
                End If
            End If

            Me.Close()
        Catch exp As Exception
            ' A failed save keeps the dialog open, as Cancel does.
            Me.DialogResult = Windows.Forms.DialogResult.None
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            Dim newConn As New ConnectionInfo("")
            CompileConnInfo(newConn)
            newConn.ID = mConnInfo.ID
            ' ConnStr was copied from the connection-string box, so an empty box stops OK before
            ' anything is saved or opened.
            Dim tmp As String = newConn.ConnStr

            If String.IsNullOrEmpty(tmp) Then
                Throw New Exception(My.Resources.STR_NoConnStr)
            End If

            ' An unsaved entry (ID below zero) counts as changed even when it matches the
            ' baseline. Without a name the user may still connect without saving; answering No
            ' aborts and keeps the dialog open.
            If Not mConnInfo.Equals(newConn) OrElse newConn.ID < 0 Then
                'Connection string has changed
                If newConn.ConnName.Length = 0 Then
                    If MessageBox.Show(Me, My.Resources.STR_WontSaveWarn, My.Resources.STR_NoConnName, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = _
                        Windows.Forms.DialogResult.No Then
                        Return
                    End If
                Else
                    SaveConn(newConn)
                End If
            End If

            ' Using restores the cursor even if Open throws; a failed open shows the error and
            ' leaves the dialog open.
            Using New Utils.WaitCursor
                DbConn.Open(newConn, False)
            End Using

            DbConn.ConnectionName = newConn.ConnName
            ' Set only after a successful open; every failure above skips it.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnOpenFileDialog_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnOpenFileDialog.Click

        ' Start folder: the folder of the typed path, else the last folder picked, which is the
        ' startup folder the first time. A bare file name yields an empty folder and so falls back
        ' as well.
        Dim ofd As New OpenFileDialog
        Dim tmp As String = txtDatabase.Text.Trim

        If String.IsNullOrEmpty(mInitialDir) Then
            mInitialDir = Application.StartupPath
        End If
        If Not String.IsNullOrEmpty(tmp) Then
            ofd.InitialDirectory = Path.GetDirectoryName(tmp)
        End If
        If String.IsNullOrEmpty(ofd.InitialDirectory) Then
            ofd.InitialDirectory = mInitialDir
        End If

        ' Only the two file-based types get a filter; for the other types the dialog keeps its
        ' default.
        If rdbctlSqlCE.Checked Then
            ofd.Filter = My.Resources.CDLG_FLTR_CE
        ElseIf rdbctlSqlite.Checked Then
            ofd.Filter = My.Resources.CDLG_FLTR_SQLITE
        End If

        If ofd.ShowDialog(Me) = DialogResult.OK Then
            txtDatabase.Text = ofd.FileName
            ' Remembered in the shared field for the next browse.
            mInitialDir = Path.GetDirectoryName(ofd.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Blank text gives -1; text that is not a whole number makes Integer.Parse throw, which the
    ''' callers catch and show. Example: " 30 " trims to "30" and gives 30.
    ''' </summary>
    Private Function GetTimeout() As Integer
        Dim timeout As Integer = -1
        Dim tmp As String = txtTimeout.Text.Trim
        If tmp.Length > 0 Then
            timeout = Integer.Parse(tmp)
        End If

        Return timeout
    End Function

    ''' <summary>
    ''' Pushes the current fields, untrimmed, into DbConn so a newly created connection object
    ''' starts from what the form shows. The overload taking a ConnectionInfo fills that object
    ''' instead.
    ''' </summary>
    Private Sub CompileConnInfo()
        DbConn.Server = txtServer.Text
        DbConn.DatabaseName = txtDatabase.Text
        DbConn.Username = txtUsername.Text
        DbConn.Password = txtPassword.Text
        DbConn.Timeout = GetTimeout()
    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck; only the newly checked type rebuilds DbConn, while the
    ''' uncheck side just adjusts which fields are enabled.
    ''' </summary>
    Private Sub rdbctlSqlite_CheckedChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles rdbctlSqlite.CheckedChanged
        Try
            Dim bEnableDlg As Boolean = rdbctlSqlite.Checked
            txtServer.Enabled = Not bEnableDlg

            If bEnableDlg Then
                txtUsername.Enabled = False
                txtPassword.Enabled = False
                txtTimeout.Enabled = False
                ' A fresh object each time, so settings from the previous type are gone until
                ' CompileConnInfo refills it from the fields.
                DbConn = New SqliteDbConn
                CompileConnInfo()
                ' Encoding follows the UTF-8 button: checked gives Utf8, unchecked Utf16. It is
                ' written into the baseline as well as into the connection object.
                mConnInfo.SqliteEncoding = _
                    If(rdbctlUtf8.Checked, SqliteEncodingEnum.Utf8, SqliteEncodingEnum.Utf16)

                Dim sqliteConn As SqliteDbConn = TryCast(DbConn, SqliteDbConn)
                sqliteConn.UtfVer = mConnInfo.SqliteEncoding
                txtConnectionString.Text = DbConn.ConnectionString
            End If

            ' Runs on uncheck too, so the encoding buttons are disabled whenever another type is
            ' chosen.
            rdbctlUtf16.Enabled = rdbctlSqlite.Checked
            rdbctlUtf8.Enabled = rdbctlSqlite.Checked
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub rdbctlSqlCE_CheckedChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles rdbctlSqlCE.CheckedChanged

        Try
            Dim bEnableDlg As Boolean = rdbctlSqlCE.Checked
            txtServer.Enabled = Not bEnableDlg

            If bEnableDlg Then
                txtUsername.Enabled = False
                ' For SQL CE the password stays enabled while user name and timeout do not.
                txtPassword.Enabled = True
                txtTimeout.Enabled = False
                DbConn = New SqlServerCeDbConn
                CompileConnInfo()
                txtConnectionString.Text = DbConn.ConnectionString
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub rdbctlSqlServer_CheckedChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles rdbctlSqlServer.CheckedChanged

        Try
            Dim bEnableDlg As Boolean = rdbctlSqlServer.Checked
            txtServer.Enabled = bEnableDlg

            If bEnableDlg Then
                txtUsername.Enabled = True
                txtPassword.Enabled = True
                txtTimeout.Enabled = True
                DbConn = New SqlServerDbConn
                CompileConnInfo()
                txtConnectionString.Text = DbConn.ConnectionString
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub rdbctlOLEDB_CheckedChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles rdbctlOLEDB.CheckedChanged

        Try
            Dim bEnableDlg As Boolean = rdbctlOLEDB.Checked
            txtServer.Enabled = bEnableDlg

            If bEnableDlg Then
                txtUsername.Enabled = True
                txtPassword.Enabled = True
                txtTimeout.Enabled = True
                DbConn = New OleDbConn
                CompileConnInfo()
                txtConnectionString.Text = DbConn.ConnectionString
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Handles only the UTF-8 button; a switch to UTF-16 reaches it through the UTF-8 button being
    ''' unchecked. Does nothing unless DbConn is a SQLite connection.
    ''' </summary>
    Private Sub OnSqliteEncoding(ByVal sender As Object, _
        ByVal e As EventArgs) Handles rdbctlUtf8.CheckedChanged
        Dim sqliteConn As SqliteDbConn = TryCast(DbConn, SqliteDbConn)
        If sqliteConn IsNot Nothing Then
            mConnInfo.SqliteEncoding = _
                If(rdbctlUtf8.Checked, SqliteEncodingEnum.Utf8, SqliteEncodingEnum.Utf16)

            sqliteConn.UtfVer = mConnInfo.SqliteEncoding
            txtConnectionString.Text = DbConn.ConnectionString
        End If
    End Sub

    Private Sub rdbctlODBC_CheckedChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles rdbctlODBC.CheckedChanged

        Try
            Dim bEnableDlg As Boolean = rdbctlODBC.Checked
            txtServer.Enabled = bEnableDlg

            If bEnableDlg Then
                txtUsername.Enabled = True
                txtPassword.Enabled = True
                txtTimeout.Enabled = True
                DbConn = New OdbcDbConn
                CompileConnInfo()
                txtConnectionString.Text = DbConn.ConnectionString
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtDatabase_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatabase.TextChanged
        ' Each field edit rewrites the connection-string box, so hand edits to that box are
        ' replaced by the next field change.
        If DbConn IsNot Nothing Then
            DbConn.DatabaseName = txtDatabase.Text.Trim

            txtConnectionString.Text = DbConn.ConnectionString
        End If
    End Sub

    Private Sub txtServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        If DbConn IsNot Nothing Then
            DbConn.Server = txtServer.Text.Trim

            txtConnectionString.Text = DbConn.ConnectionString
        End If
    End Sub

    Private Sub txtUsername_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsername.TextChanged
        If DbConn IsNot Nothing Then
            DbConn.Username = txtUsername.Text.Trim

            txtConnectionString.Text = DbConn.ConnectionString
        End If
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        If DbConn IsNot Nothing Then
            DbConn.Password = txtPassword.Text.Trim

            txtConnectionString.Text = DbConn.ConnectionString
        End If
    End Sub

    Private Sub txtTimeout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.TextChanged
        ' Typed letters are dropped, but pasted text can still fail to parse.
        Try
            If DbConn IsNot Nothing Then
                ' GetTimeout gives -1 when the box is blank.
                DbConn.Timeout = GetTimeout()

                txtConnectionString.Text = DbConn.ConnectionString
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fills the combo with the subkey names under the connections key and returns True when none
    ''' were found. Selecting index 0 raises the selection handler, which loads that entry;
    ''' mOldSelectedConn is still Nothing then, so nothing is saved back.
    ''' </summary>
    Private Function LoadConnectionNames() As Boolean
        Dim reg As RegDb = MainFrm.GetOpenRegDb
        Dim hasConn As Boolean = False
        Dim keyident As RegKeyEnum = _
            reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, My.Resources.KEY_CNN, False)
        If keyident <> RegKeyEnum.NullKey Then
            Dim subkeys As IDictionary(Of RegKeyEnum, String) = reg.EnumKeys(keyident)
            For Each entry As KeyValuePair(Of RegKeyEnum, String) In subkeys
                hasConn = True
                cboConnName.Items.Add(entry.Value)
            Next
        End If
        reg.Close()
        If hasConn Then
            cboConnName.SelectedIndex = 0
        End If
        Return (hasConn = False)
    End Function

    ''' <summary>
    ''' Copies mConnInfo into the controls. Text fields are set before the type radio so that, when
    ''' its check changes, its handler rebuilds DbConn from the values just loaded. fromUI True also
    ''' sets the combo text, which a selection has already set otherwise.
    ''' </summary>
    Private Sub LoadConnInfo(ByVal fromUI As Boolean)
        If fromUI Then
            cboConnName.Text = mConnInfo.ConnName
        End If
        txtDatabase.Text = mConnInfo.Database
        txtServer.Text = mConnInfo.Server
        txtUsername.Text = mConnInfo.Username
        txtPassword.Text = mConnInfo.Password
        txtTimeout.Text = mConnInfo.Timeout.ToString
        Select Case mConnInfo.DbType
            Case DbConnectionType.SqlServerCe
                rdbctlSqlCE.Checked = True
            Case DbConnectionType.SqlServer
                rdbctlSqlServer.Checked = True
            Case DbConnectionType.Sqlite
                rdbctlSqlite.Checked = True
            Case DbConnectionType.OLEDB
                rdbctlOLEDB.Checked = True
            Case DbConnectionType.ODBC
                rdbctlODBC.Checked = True
        End Select
        ' Both set explicitly so the buttons match the stored encoding even when neither was
        ' checked before.
        rdbctlUtf8.Checked = (mConnInfo.SqliteEncoding = SqliteEncodingEnum.Utf8)
        rdbctlUtf16.Checked = (mConnInfo.SqliteEncoding = SqliteEncodingEnum.Utf16)
        ' Set last, after the handlers have regenerated the string, so a stored connection string
        ' wins; an empty one leaves the generated string in place.
        If Not String.IsNullOrEmpty(mConnInfo.ConnStr) Then
            txtConnectionString.Text = mConnInfo.ConnStr
        End If
    End Sub

    ''' <summary>
    ''' Clears the object, then fills it from the controls with trimmed text. The type follows the
    ''' first checked radio in a fixed order, and ConnStr is the connection-string box as shown.
    ''' </summary>
    Private Sub CompileConnInfo(ByVal connInfo As ConnectionInfo)
        connInfo.Clear(True)
        connInfo.ConnName = cboConnName.Text.Trim
        connInfo.Server = txtServer.Text.Trim
        connInfo.Database = txtDatabase.Text.Trim
        connInfo.Username = txtUsername.Text.Trim
        connInfo.Password = txtPassword.Text.Trim
        ' A blank box means 15 here, unlike GetTimeout's -1. Example: "30" gives 30, "" gives 15.
        connInfo.Timeout = If(txtTimeout.Text.Length > 0, Integer.Parse(txtTimeout.Text.Trim), 15)
        If rdbctlSqlCE.Checked Then
            connInfo.DbType = DbConnectionType.SqlServerCe
        ElseIf rdbctlSqlServer.Checked Then
            connInfo.DbType = DbConnectionType.SqlServer
        ElseIf rdbctlSqlite.Checked Then
            connInfo.DbType = DbConnectionType.Sqlite
        ElseIf rdbctlOLEDB.Checked Then
            connInfo.DbType = DbConnectionType.OLEDB
        ElseIf rdbctlODBC.Checked Then
            connInfo.DbType = DbConnectionType.ODBC
        End If
        connInfo.SqliteEncoding = If(rdbctlUtf8.Checked, SqliteEncodingEnum.Utf8, SqliteEncodingEnum.Utf16)
        connInfo.ConnStr = txtConnectionString.Text
    End Sub

    ''' <summary>
    ''' Copies connInfo into the baseline and writes it to the registry; an empty name throws before
    ''' anything changes. A new entry (ID below zero) gets a key named after it under the
    ''' application key, and the key handle becomes its ID, so later saves reuse that key.
    ''' </summary>
    Private Sub SaveConn(ByVal connInfo As ConnectionInfo)
        Dim oldConnName As String = mConnInfo.ConnName
        If connInfo.ConnName.Length = 0 Then
            Throw New Exception(My.Resources.STR_NoConnName)
        End If

        mConnInfo.Assign(connInfo)
        Dim reg As RegDb = MainFrm.GetOpenRegDb
        Dim keyident As RegKeyEnum

        If mConnInfo.ID < 0 Then
            'Open key
            keyident = reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, My.Resources.KEY_APP_BASE, True)
            keyident = reg.OpenKey(keyident, mConnInfo.ConnName, True)
            mConnInfo.ID = CInt(keyident)
        Else
            keyident = CType(mConnInfo.ID, RegKeyEnum)
        End If

        ' Recording the current index makes the selection handler ignore an event for this same
        ' index.
        mOldSelectedItemIdx = cboConnName.SelectedIndex
        ' Each value goes under a fixed name; timeout, type and encoding are written as 32-bit
        ' integers.
        reg.SetValue(keyident, "Config", RegDataTypeEnum.[String], False, mConnInfo.ConnStr)
        reg.SetValue(keyident, "Server", RegDataTypeEnum.[String], False, mConnInfo.Server)
        reg.SetValue(keyident, "Datenbank", RegDataTypeEnum.[String], False, mConnInfo.Database)
        reg.SetValue(keyident, "Username", RegDataTypeEnum.[String], False, mConnInfo.Username)
        reg.SetValue(keyident, "Password", RegDataTypeEnum.[String], False, mConnInfo.Password)
        reg.SetValue(keyident, "Timeout", RegDataTypeEnum.Int32, False, mConnInfo.Timeout)
        reg.SetValue(keyident, "DBTYPE", RegDataTypeEnum.Int32, False, CInt(mConnInfo.DbType))
        reg.SetValue(keyident, "SQLITEENC", RegDataTypeEnum.Int32, False, CInt(mConnInfo.SqliteEncoding))

        ' An unlisted name is added. If the entry had a different earlier name, this is a rename:
        ' the old item is removed and the key renamed. Only the whole name, in any case, counts as
        ' listed.
        If cboConnName.FindStringExact(mConnInfo.ConnName) < 0 Then
            cboConnName.Items.Add(mConnInfo.ConnName)
            ' Example: saving entry "Test" as "Prod" adds "Prod", removes "Test" and renames the
            ' key; a first save with no earlier name only adds.
            If Not String.IsNullOrEmpty(oldConnName) AndAlso _
                (String.Compare(oldConnName, mConnInfo.ConnName) <> 0) Then
                'Rename
                cboConnName.Items.Remove(oldConnName)
                reg.RenameKey(keyident, mConnInfo.ConnName)
            End If
        End If

        reg.Close()
    End Sub

    Private Sub btnSaveConn_Click(ByVal sender As Object, _
        ByVal e As EventArgs) Handles btnSaveConn.Click
        Try
            ' Same compile-then-save path as OK, without opening; the stored ID makes this an
            ' update of the current key.
            Dim connInfo As New ConnectionInfo("")
            CompileConnInfo(connInfo)
            connInfo.ID = mConnInfo.ID
            SaveConn(connInfo)
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnAddConn_Click(ByVal sender As Object, _
        ByVal e As EventArgs) Handles btnAddConn.Click

        Try
            Dim newConn As New ConnectionInfo("")
            CompileConnInfo(newConn)
            newConn.ID = mConnInfo.ID
            ' Offers to save unsaved edits first; Cancel keeps them on screen and starts no new
            ' entry.
            If Not mConnInfo.Equals(newConn) Then
                'Connection string has changed
                Dim res As DialogResult = _
                    MessageBox.Show(Me, My.Resources.STR_SaveMsg, vbNullString, _
                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                If res = DialogResult.Yes Then
                    SaveConn(newConn)
                ElseIf res = DialogResult.Cancel Then
                    Return
                End If
            End If

            ' Resets to an empty unsaved entry; -1 lets a later selection of any index load again.
            mOldSelectedItemIdx = -1
            mConnInfo.Clear(False)
            LoadConnInfo(True)
            ' Cleared explicitly, since LoadConnInfo keeps the box when ConnStr is empty and a
            ' type handler may have written a generated string.
            txtConnectionString.Text = ""
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnDelConn_Click(ByVal sender As Object, _
        ByVal e As EventArgs) Handles btnDelConn.Click
        ' An entry never saved has no key to delete, so it is only reset.
        If mConnInfo.ID < 0 Then
            mConnInfo.Clear(False)
            LoadConnInfo(True)
            Return
        End If
        If _
            MessageBox.Show(My.Resources.STR_AskDeleteConn, My.Resources.STR_DeleteConn, _
                MessageBoxButtons.YesNo) = _
                DialogResult.No Then
                Return
        End If

        Try
            ' Set before the combo changes so the reselection below loads without saving the
            ' deleted entry's fields.
            mSelectingConnection = True
            Dim reg As RegDb = MainFrm.GetOpenRegDb()
            Dim keyident As RegKeyEnum = CType(mConnInfo.ID, RegKeyEnum)
            reg.DeleteKey(keyident)
            reg.Close()

            cboConnName.Items.Remove(mConnInfo.ConnName)

            mOldSelectedItemIdx = -1
            mConnInfo.Clear(False)

            ' Selecting index 0 loads the first remaining entry through the selection handler;
            ' with none left the form shows the cleared baseline.
            If cboConnName.Items.Count > 0 Then
                cboConnName.SelectedIndex = 0
            Else
                LoadConnInfo(True)
            End If
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Cleared outside the Try so a failure cannot leave saving on selection turned off.
        mSelectingConnection = False
    End Sub

    Private Sub cboConnName_SelectedIndexChanged(ByVal sender As Object, _
        ByVal e As EventArgs) Handles cboConnName.SelectedIndexChanged

        Try
            ' Repeats of the handled index are ignored; SaveConn and the resets set this field to
            ' steer which events load.
            If cboConnName.SelectedIndex = mOldSelectedItemIdx Then
                Return
            End If
            mOldSelectedItemIdx = cboConnName.SelectedIndex

            ' Saves edits to the previous entry first, under the name captured at the last
            ' committed selection. Skipped when that name is empty, as during the initial load.
            If Not mSelectingConnection Then
                Dim newConn As New ConnectionInfo("")
                CompileConnInfo(newConn)
                newConn.ID = mConnInfo.ID
                newConn.ConnName = mOldSelectedConn
                If Not String.IsNullOrEmpty(newConn.ConnName) AndAlso Not mConnInfo.Equals(newConn) Then
                    SaveConn(newConn)
                End If
            End If

            ' The baseline is rebuilt only from registry values; a value that is absent keeps the
            ' cleared default.
            mConnInfo.Clear(False)

            Dim reg As RegDb = MainFrm.GetOpenRegDb
            Dim keyident As RegKeyEnum = _
                reg.OpenKey(RegKeyEnum.HKEY_CURRENT_USER, My.Resources.KEY_APP_BASE, True)
            ' Opened with create set to True, so a name with no key gets an empty one, and its
            ' handle becomes the ID.
            keyident = reg.OpenKey(keyident, cboConnName.Text, True)
            mConnInfo.ConnName = cboConnName.Text
            mConnInfo.ID = CInt(keyident)
            Dim o As Object = reg.GetValue(keyident, My.Resources.val_ConnInfo)
            If o IsNot Nothing Then
                mConnInfo.ConnStr = DirectCast(o, String)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnServer)
            If o IsNot Nothing Then
                mConnInfo.Server = DirectCast(o, String)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnDatabase)
            If o IsNot Nothing Then
                mConnInfo.Database = DirectCast(o, String)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnUser)
            If o IsNot Nothing Then
                mConnInfo.Username = DirectCast(o, String)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnPwd)
            If o IsNot Nothing Then
                mConnInfo.Password = DirectCast(o, String)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnTimeout)
            If o IsNot Nothing Then
                ' Convert rather than DirectCast, so any numeric type read back is accepted.
                mConnInfo.Timeout = Convert.ToInt32(o)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnDbType)
            If o IsNot Nothing Then
                mConnInfo.DbType = DirectCast(o, DbConnectionType)
            End If
            o = reg.GetValue(keyident, My.Resources.val_ConnSqliteEnc)
            If o IsNot Nothing Then
                mConnInfo.SqliteEncoding = DirectCast(o, SqliteEncodingEnum)
            End If
            reg.Close()

            ' SQLite disables user name and password; SQL CE disables only the user name.
            txtUsername.Enabled = ((mConnInfo.DbType <> DbConnectionType.Sqlite) AndAlso _
                (mConnInfo.DbType <> DbConnectionType.SqlServerCe))
            txtPassword.Enabled = (mConnInfo.DbType <> DbConnectionType.Sqlite)
        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, vbNullString, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Outside the Try, so the controls are refreshed with whatever was loaded even after an
        ' error; False leaves the combo text as selected.
        LoadConnInfo(False)
    End Sub

    Private Sub cboConnName_SelectionChangeCommitted(ByVal sender As Object, _
        ByVal e As EventArgs) Handles cboConnName.SelectionChangeCommitted
        ' Raised only for user selections, not for indexes set in code, so the reselections done
        ' by the code leave this name unchanged.
        mOldSelectedConn = cboConnName.Text
    End Sub

End Class
