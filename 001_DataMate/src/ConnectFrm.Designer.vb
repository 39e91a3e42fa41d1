Imports System.ComponentModel
Partial Class ConnectFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectFrm))
		Me.lblDatabase = New System.Windows.Forms.Label
		Me.txtDatabase = New System.Windows.Forms.TextBox
		Me.txtUsername = New System.Windows.Forms.TextBox
		Me.lblUsername = New System.Windows.Forms.Label
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.lblPassword = New System.Windows.Forms.Label
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOpenFileDialog = New System.Windows.Forms.Button
		Me.txtServer = New System.Windows.Forms.TextBox
		Me.lblServer = New System.Windows.Forms.Label
		Me.gbxDbType = New System.Windows.Forms.GroupBox
		Me.rdbctlODBC = New System.Windows.Forms.RadioButton
		Me.rdbctlOLEDB = New System.Windows.Forms.RadioButton
		Me.rdbctlSqlServer = New System.Windows.Forms.RadioButton
		Me.rdbctlSqlCE = New System.Windows.Forms.RadioButton
		Me.rdbctlSqlite = New System.Windows.Forms.RadioButton
		Me.gbxSqliteEnc = New System.Windows.Forms.GroupBox
		Me.rdbctlUtf16 = New System.Windows.Forms.RadioButton
		Me.rdbctlUtf8 = New System.Windows.Forms.RadioButton
		Me.txtConnectionString = New System.Windows.Forms.TextBox
		Me.lblConnectionString = New System.Windows.Forms.Label
		Me.lblTimeout = New System.Windows.Forms.Label
		Me.btnDelConn = New System.Windows.Forms.Button
		Me.btnSaveConn = New System.Windows.Forms.Button
		Me.cboConnName = New System.Windows.Forms.ComboBox
		Me.lblConnName = New System.Windows.Forms.Label
		Me.btnAddConn = New System.Windows.Forms.Button
		Me.txtTimeout = New DataMate.NumericTextBox
		Me.chkOpenAtStartup = New System.Windows.Forms.CheckBox
		Me.gbxDbType.SuspendLayout()
		Me.gbxSqliteEnc.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblDatabase
		'
		Me.lblDatabase.AutoSize = True
		Me.lblDatabase.Location = New System.Drawing.Point(23, 80)
		Me.lblDatabase.Name = "lblDatabase"
		Me.lblDatabase.Size = New System.Drawing.Size(151, 17)
		Me.lblDatabase.TabIndex = 5
		Me.lblDatabase.Text = "&Datenbank (Dateiname)"
		'
		'txtDatabase
		'
		Me.txtDatabase.Location = New System.Drawing.Point(23, 100)
		Me.txtDatabase.Name = "txtDatabase"
		Me.txtDatabase.Size = New System.Drawing.Size(569, 22)
		Me.txtDatabase.TabIndex = 6
		'
		'txtUsername
		'
		Me.txtUsername.Location = New System.Drawing.Point(23, 208)
		Me.txtUsername.Name = "txtUsername"
		Me.txtUsername.Size = New System.Drawing.Size(182, 22)
		Me.txtUsername.TabIndex = 13
		'
		'lblUsername
		'
		Me.lblUsername.AutoSize = True
		Me.lblUsername.Location = New System.Drawing.Point(23, 188)
		Me.lblUsername.Name = "lblUsername"
		Me.lblUsername.Size = New System.Drawing.Size(73, 17)
		Me.lblUsername.TabIndex = 12
		Me.lblUsername.Text = "&Benutzer"
		'
		'txtPassword
		'
		Me.txtPassword.Location = New System.Drawing.Point(237, 208)
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.Size = New System.Drawing.Size(182, 22)
		Me.txtPassword.TabIndex = 15
		'
		'lblPassword
		'
		Me.lblPassword.AutoSize = True
		Me.lblPassword.Location = New System.Drawing.Point(234, 188)
		Me.lblPassword.Name = "lblPassword"
		Me.lblPassword.Size = New System.Drawing.Size(69, 17)
		Me.lblPassword.TabIndex = 14
		Me.lblPassword.Text = "&Kennwort"
		'
		'btnOK
		'
		Me.btnOK.Location = New System.Drawing.Point(166, 363)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(110, 53)
		Me.btnOK.TabIndex = 30
		Me.btnOK.Text = "Verbindung herstellen"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(303, 363)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(110, 53)
		Me.btnCancel.TabIndex = 31
		Me.btnCancel.Text = "Abbrechen"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnOpenFileDialog
		'
		Me.btnOpenFileDialog.Location = New System.Drawing.Point(596, 99)
		Me.btnOpenFileDialog.Name = "btnOpenFileDialog"
		Me.btnOpenFileDialog.Size = New System.Drawing.Size(29, 23)
		Me.btnOpenFileDialog.TabIndex = 7
		Me.btnOpenFileDialog.Text = "..."
		Me.btnOpenFileDialog.UseVisualStyleBackColor = True
		'
		'txtServer
		'
		Me.txtServer.Enabled = False
		Me.txtServer.Location = New System.Drawing.Point(23, 157)
		Me.txtServer.Name = "txtServer"
		Me.txtServer.Size = New System.Drawing.Size(182, 22)
		Me.txtServer.TabIndex = 9
		'
		'lblServer
		'
		Me.lblServer.AutoSize = True
		Me.lblServer.Location = New System.Drawing.Point(23, 137)
		Me.lblServer.Name = "lblServer"
		Me.lblServer.Size = New System.Drawing.Size(50, 17)
		Me.lblServer.TabIndex = 8
		Me.lblServer.Text = "&Server"
		'
		'gbxDbType
		'
		Me.gbxDbType.Controls.Add(Me.rdbctlODBC)
		Me.gbxDbType.Controls.Add(Me.rdbctlOLEDB)
		Me.gbxDbType.Controls.Add(Me.rdbctlSqlServer)
		Me.gbxDbType.Controls.Add(Me.rdbctlSqlCE)
		Me.gbxDbType.Controls.Add(Me.rdbctlSqlite)
		Me.gbxDbType.Controls.Add(Me.gbxSqliteEnc)
		Me.gbxDbType.Location = New System.Drawing.Point(443, 138)
		Me.gbxDbType.Name = "gbxDbType"
		Me.gbxDbType.Size = New System.Drawing.Size(215, 238)
		Me.gbxDbType.TabIndex = 20
		Me.gbxDbType.TabStop = False
		Me.gbxDbType.Text = "Datenbanktyp"
		'
		'rdbctlODBC
		'
		Me.rdbctlODBC.AutoSize = True
		Me.rdbctlODBC.Location = New System.Drawing.Point(22, 110)
		Me.rdbctlODBC.Name = "rdbctlODBC"
		Me.rdbctlODBC.Size = New System.Drawing.Size(68, 21)
		Me.rdbctlODBC.TabIndex = 24
		Me.rdbctlODBC.Text = "ODBC"
		Me.rdbctlODBC.UseVisualStyleBackColor = True
		'
		'rdbctlOLEDB
		'
		Me.rdbctlOLEDB.AutoSize = True
		Me.rdbctlOLEDB.Location = New System.Drawing.Point(22, 83)
		Me.rdbctlOLEDB.Name = "rdbctlOLEDB"
		Me.rdbctlOLEDB.Size = New System.Drawing.Size(76, 21)
		Me.rdbctlOLEDB.TabIndex = 23
		Me.rdbctlOLEDB.Text = "OLE DB"
		Me.rdbctlOLEDB.UseVisualStyleBackColor = True
		'
		'rdbctlSqlServer
		'
		Me.rdbctlSqlServer.AutoSize = True
		Me.rdbctlSqlServer.Location = New System.Drawing.Point(22, 56)
		Me.rdbctlSqlServer.Name = "rdbctlSqlServer"
		Me.rdbctlSqlServer.Size = New System.Drawing.Size(103, 21)
		Me.rdbctlSqlServer.TabIndex = 22
		Me.rdbctlSqlServer.Text = "SQL Server"
		Me.rdbctlSqlServer.UseVisualStyleBackColor = True
		'
		'rdbctlSqlCE
		'
		Me.rdbctlSqlCE.AutoSize = True
		Me.rdbctlSqlCE.Location = New System.Drawing.Point(22, 29)
		Me.rdbctlSqlCE.Name = "rdbctlSqlCE"
		Me.rdbctlSqlCE.Size = New System.Drawing.Size(162, 21)
		Me.rdbctlSqlCE.TabIndex = 21
		Me.rdbctlSqlCE.Text = "SQL Server Compact"
		Me.rdbctlSqlCE.UseVisualStyleBackColor = True
		'
		'rdbctlSqlite
		'
		Me.rdbctlSqlite.AutoSize = True
		Me.rdbctlSqlite.Location = New System.Drawing.Point(22, 137)
		Me.rdbctlSqlite.Name = "rdbctlSqlite"
		Me.rdbctlSqlite.Size = New System.Drawing.Size(72, 21)
		Me.rdbctlSqlite.TabIndex = 25
		Me.rdbctlSqlite.Text = "SQLite"
		Me.rdbctlSqlite.UseVisualStyleBackColor = True
		'
		'gbxSqliteEnc
		'
		Me.gbxSqliteEnc.Controls.Add(Me.rdbctlUtf16)
		Me.gbxSqliteEnc.Controls.Add(Me.rdbctlUtf8)
		Me.gbxSqliteEnc.Location = New System.Drawing.Point(37, 155)
		Me.gbxSqliteEnc.Name = "gbxSqliteEnc"
		Me.gbxSqliteEnc.Size = New System.Drawing.Size(102, 71)
		Me.gbxSqliteEnc.TabIndex = 26
		Me.gbxSqliteEnc.TabStop = False
		'
		'rdbctlUtf16
		'
		Me.rdbctlUtf16.AutoSize = True
		Me.rdbctlUtf16.Enabled = False
		Me.rdbctlUtf16.Font = New System.Drawing.Font("Arial Narrow", 7.6!)
		Me.rdbctlUtf16.Location = New System.Drawing.Point(13, 41)
		Me.rdbctlUtf16.Name = "rdbctlUtf16"
		Me.rdbctlUtf16.Size = New System.Drawing.Size(71, 20)
		Me.rdbctlUtf16.TabIndex = 28
		Me.rdbctlUtf16.Text = "UTF-16"
		Me.rdbctlUtf16.UseVisualStyleBackColor = True
		'
		'rdbctlUtf8
		'
		Me.rdbctlUtf8.AutoSize = True
		Me.rdbctlUtf8.Checked = True
		Me.rdbctlUtf8.Enabled = False
		Me.rdbctlUtf8.Font = New System.Drawing.Font("Arial Narrow", 7.6!)
		Me.rdbctlUtf8.Location = New System.Drawing.Point(13, 15)
		Me.rdbctlUtf8.Name = "rdbctlUtf8"
		Me.rdbctlUtf8.Size = New System.Drawing.Size(64, 20)
		Me.rdbctlUtf8.TabIndex = 27
		Me.rdbctlUtf8.TabStop = True
		Me.rdbctlUtf8.Text = "UTF-8"
		Me.rdbctlUtf8.UseVisualStyleBackColor = True
		'
		'txtConnectionString
		'
		Me.txtConnectionString.Location = New System.Drawing.Point(23, 267)
		Me.txtConnectionString.Multiline = True
		Me.txtConnectionString.Name = "txtConnectionString"
		Me.txtConnectionString.Size = New System.Drawing.Size(397, 72)
		Me.txtConnectionString.TabIndex = 17
		'
		'lblConnectionString
		'
		Me.lblConnectionString.AutoSize = True
		Me.lblConnectionString.Location = New System.Drawing.Point(23, 247)
		Me.lblConnectionString.Name = "lblConnectionString"
		Me.lblConnectionString.Size = New System.Drawing.Size(120, 17)
		Me.lblConnectionString.TabIndex = 16
		Me.lblConnectionString.Text = "Verbindungstext"
		'
		'lblTimeout
		'
		Me.lblTimeout.AutoSize = True
		Me.lblTimeout.Location = New System.Drawing.Point(234, 137)
		Me.lblTimeout.Name = "lblTimeout"
		Me.lblTimeout.Size = New System.Drawing.Size(59, 17)
		Me.lblTimeout.TabIndex = 10
		Me.lblTimeout.Text = "T&imeout"
		'
		'btnDelConn
		'
		Me.btnDelConn.Image = CType(resources.GetObject("btnDelConn.Image"), System.Drawing.Image)
		Me.btnDelConn.Location = New System.Drawing.Point(374, 40)
		Me.btnDelConn.Name = "btnDelConn"
		Me.btnDelConn.Size = New System.Drawing.Size(27, 22)
		Me.btnDelConn.TabIndex = 4
		Me.btnDelConn.UseVisualStyleBackColor = True
		'
		'btnSaveConn
		'
		Me.btnSaveConn.Image = CType(resources.GetObject("btnSaveConn.Image"), System.Drawing.Image)
		Me.btnSaveConn.Location = New System.Drawing.Point(303, 40)
		Me.btnSaveConn.Name = "btnSaveConn"
		Me.btnSaveConn.Size = New System.Drawing.Size(27, 22)
		Me.btnSaveConn.TabIndex = 2
		Me.btnSaveConn.UseVisualStyleBackColor = True
		'
		'cboConnName
		'
		Me.cboConnName.FormattingEnabled = True
		Me.cboConnName.Location = New System.Drawing.Point(23, 40)
		Me.cboConnName.Name = "cboConnName"
		Me.cboConnName.Size = New System.Drawing.Size(271, 24)
		Me.cboConnName.Sorted = True
		Me.cboConnName.TabIndex = 1
		'
		'lblConnName
		'
		Me.lblConnName.AutoSize = True
		Me.lblConnName.Location = New System.Drawing.Point(23, 20)
		Me.lblConnName.Name = "lblConnName"
		Me.lblConnName.Size = New System.Drawing.Size(120, 17)
		Me.lblConnName.TabIndex = 0
		Me.lblConnName.Text = "Verbindungsname"
		'
		'btnAddConn
		'
		Me.btnAddConn.Image = CType(resources.GetObject("btnAddConn.Image"), System.Drawing.Image)
		Me.btnAddConn.Location = New System.Drawing.Point(337, 40)
		Me.btnAddConn.Name = "btnAddConn"
		Me.btnAddConn.Size = New System.Drawing.Size(27, 22)
		Me.btnAddConn.TabIndex = 3
		Me.btnAddConn.UseVisualStyleBackColor = True
		'
		'txtTimeout
		'
		Me.txtTimeout.Location = New System.Drawing.Point(234, 157)
		Me.txtTimeout.Name = "txtTimeout"
		Me.txtTimeout.Size = New System.Drawing.Size(50, 22)
		Me.txtTimeout.TabIndex = 11
		'
		'chkOpenAtStartup
		'
		Me.chkOpenAtStartup.AutoSize = True
		Me.chkOpenAtStartup.Location = New System.Drawing.Point(12, 383)
		Me.chkOpenAtStartup.Name = "chkOpenAtStartup"
		Me.chkOpenAtStartup.Size = New System.Drawing.Size(128, 21)
		Me.chkOpenAtStartup.TabIndex = 32
		Me.chkOpenAtStartup.Text = "Nicht mehr anzeigen"
		Me.chkOpenAtStartup.UseVisualStyleBackColor = True
		'
		'ConnectFrm
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(678, 432)
		Me.Controls.Add(Me.chkOpenAtStartup)
		Me.Controls.Add(Me.btnAddConn)
		Me.Controls.Add(Me.btnDelConn)
		Me.Controls.Add(Me.btnSaveConn)
		Me.Controls.Add(Me.cboConnName)
		Me.Controls.Add(Me.lblConnName)
		Me.Controls.Add(Me.txtTimeout)
		Me.Controls.Add(Me.lblTimeout)
		Me.Controls.Add(Me.txtConnectionString)
		Me.Controls.Add(Me.lblConnectionString)
		Me.Controls.Add(Me.gbxDbType)
		Me.Controls.Add(Me.txtServer)
		Me.Controls.Add(Me.lblServer)
		Me.Controls.Add(Me.btnOpenFileDialog)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.txtPassword)
		Me.Controls.Add(Me.lblPassword)
		Me.Controls.Add(Me.txtUsername)
		Me.Controls.Add(Me.lblUsername)
		Me.Controls.Add(Me.txtDatabase)
		Me.Controls.Add(Me.lblDatabase)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ConnectFrm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Mit Datenbank verbinden"
		Me.gbxDbType.ResumeLayout(False)
		Me.gbxDbType.PerformLayout()
		Me.gbxSqliteEnc.ResumeLayout(False)
		Me.gbxSqliteEnc.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Private WithEvents lblDatabase As System.Windows.Forms.Label
    Private WithEvents txtDatabase As System.Windows.Forms.TextBox
    Private WithEvents txtUsername As System.Windows.Forms.TextBox
    Private WithEvents lblUsername As System.Windows.Forms.Label
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents lblPassword As System.Windows.Forms.Label
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOpenFileDialog As System.Windows.Forms.Button
    Private WithEvents txtServer As System.Windows.Forms.TextBox
    Private WithEvents lblServer As System.Windows.Forms.Label
    Private WithEvents gbxDbType As System.Windows.Forms.GroupBox
    Private WithEvents rdbctlODBC As System.Windows.Forms.RadioButton
    Private WithEvents rdbctlOLEDB As System.Windows.Forms.RadioButton
    Private WithEvents rdbctlSqlServer As System.Windows.Forms.RadioButton
    Private WithEvents rdbctlSqlCE As System.Windows.Forms.RadioButton
    Private WithEvents rdbctlSqlite As System.Windows.Forms.RadioButton
    Private WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Private WithEvents lblConnectionString As System.Windows.Forms.Label
    Private WithEvents gbxSqliteEnc As System.Windows.Forms.GroupBox
    Private WithEvents rdbctlUtf16 As System.Windows.Forms.RadioButton
    Private WithEvents rdbctlUtf8 As System.Windows.Forms.RadioButton
    Private WithEvents txtTimeout As NumericTextBox
    Private WithEvents lblTimeout As System.Windows.Forms.Label
    Private WithEvents btnDelConn As System.Windows.Forms.Button
    Private WithEvents btnSaveConn As System.Windows.Forms.Button
    Private WithEvents cboConnName As System.Windows.Forms.ComboBox
    Private WithEvents lblConnName As System.Windows.Forms.Label
    Private WithEvents btnAddConn As System.Windows.Forms.Button
    Private WithEvents chkOpenAtStartup As System.Windows.Forms.CheckBox
End Class
