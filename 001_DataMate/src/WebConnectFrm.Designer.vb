Partial Class WebConnectFrm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private m_GBParams As System.Windows.Forms.GroupBox
    Private m_ConnTypeGB As System.Windows.Forms.GroupBox
    Private m_PhpRB As System.Windows.Forms.RadioButton
    Private m_AspRB As System.Windows.Forms.RadioButton
    Private m_HostnameTB As System.Windows.Forms.TextBox
    Private m_HostnameL As System.Windows.Forms.Label
    Private m_HostnameL2 As System.Windows.Forms.Label
    Private m_ServerPathTB As System.Windows.Forms.TextBox
    Private m_URLL3 As System.Windows.Forms.Label
    Private m_LoginNameL As System.Windows.Forms.Label
    Private m_URLL2 As System.Windows.Forms.Label
    Private m_TimeoutTB As System.Windows.Forms.TextBox
    Private m_PortTB As System.Windows.Forms.TextBox
    Private m_ConnNameL As System.Windows.Forms.Label
    Private m_MaxRowsTB As System.Windows.Forms.TextBox
    Private m_ConnNameL2 As System.Windows.Forms.Label
    Private m_LoginNameL2 As System.Windows.Forms.Label
    Private m_ServerSettingsGB As System.Windows.Forms.GroupBox
    Private m_ConnStrTB As System.Windows.Forms.TextBox
    Private m_ConnStrL As System.Windows.Forms.Label
    Private m_ServerLsb As System.Windows.Forms.Label
    Private m_UsernameL As System.Windows.Forms.Label
    Private m_DatabaseTB As System.Windows.Forms.TextBox
    Private m_PasswordL As System.Windows.Forms.Label
    Private m_ConnBtn As System.Windows.Forms.Button
    Private m_CloseBtn As System.Windows.Forms.Button
    Private m_HostAccountL As System.Windows.Forms.Label
    Private m_WebSiteL As System.Windows.Forms.Label
    Private m_StartupCB As System.Windows.Forms.CheckBox
    Private m_ServerTB As System.Windows.Forms.TextBox
    Private m_ServerL As System.Windows.Forms.Label
    Private m_NewBtn As System.Windows.Forms.Button
    Private m_DeleteBtn As System.Windows.Forms.Button
    Private m_SaveBtn As System.Windows.Forms.Button
    Private m_ConnCB As System.Windows.Forms.ComboBox
    Private m_ConnsL As System.Windows.Forms.Label
    Private m_HostPasswordTB As System.Windows.Forms.TextBox
    Private m_HostUsernameTB As System.Windows.Forms.TextBox
    Private m_PasswordTB As System.Windows.Forms.TextBox
    Private m_UsernameTB As System.Windows.Forms.TextBox
    Private m_UseSSLCB As System.Windows.Forms.CheckBox

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WebConnectFrm))
        Me.m_GBParams = New System.Windows.Forms.GroupBox()
        Me.m_HostPasswordTB = New System.Windows.Forms.TextBox()
        Me.m_HostUsernameTB = New System.Windows.Forms.TextBox()
        Me.m_HostAccountL = New System.Windows.Forms.Label()
        Me.m_WebSiteL = New System.Windows.Forms.Label()
        Me.m_PortTB = New System.Windows.Forms.TextBox()
        Me.m_ConnNameL = New System.Windows.Forms.Label()
        Me.m_MaxRowsTB = New System.Windows.Forms.TextBox()
        Me.m_ConnNameL2 = New System.Windows.Forms.Label()
        Me.m_LoginNameL2 = New System.Windows.Forms.Label()
        Me.m_TimeoutTB = New System.Windows.Forms.TextBox()
        Me.m_LoginNameL = New System.Windows.Forms.Label()
        Me.m_URLL2 = New System.Windows.Forms.Label()
        Me.m_ServerPathTB = New System.Windows.Forms.TextBox()
        Me.m_URLL3 = New System.Windows.Forms.Label()
        Me.m_HostnameTB = New System.Windows.Forms.TextBox()
        Me.m_HostnameL = New System.Windows.Forms.Label()
        Me.m_HostnameL2 = New System.Windows.Forms.Label()
        Me.m_ConnTypeGB = New System.Windows.Forms.GroupBox()
        Me.m_PhpRB = New System.Windows.Forms.RadioButton()
        Me.m_AspRB = New System.Windows.Forms.RadioButton()
        Me.m_ServerSettingsGB = New System.Windows.Forms.GroupBox()
        Me.m_PasswordTB = New System.Windows.Forms.TextBox()
        Me.m_UsernameTB = New System.Windows.Forms.TextBox()
        Me.m_ServerTB = New System.Windows.Forms.TextBox()
        Me.m_ServerL = New System.Windows.Forms.Label()
        Me.m_ServerLsb = New System.Windows.Forms.Label()
        Me.m_UsernameL = New System.Windows.Forms.Label()
        Me.m_DatabaseTB = New System.Windows.Forms.TextBox()
        Me.m_PasswordL = New System.Windows.Forms.Label()
        Me.m_ConnStrTB = New System.Windows.Forms.TextBox()
        Me.m_ConnStrL = New System.Windows.Forms.Label()
        Me.m_ConnBtn = New System.Windows.Forms.Button()
        Me.m_CloseBtn = New System.Windows.Forms.Button()
        Me.m_StartupCB = New System.Windows.Forms.CheckBox()
        Me.m_NewBtn = New System.Windows.Forms.Button()
        Me.m_DeleteBtn = New System.Windows.Forms.Button()
        Me.m_SaveBtn = New System.Windows.Forms.Button()
        Me.m_ConnCB = New System.Windows.Forms.ComboBox()
        Me.m_ConnsL = New System.Windows.Forms.Label()
        Me.m_UseSSLCB = New System.Windows.Forms.CheckBox()
        Me.m_GBParams.SuspendLayout()
        Me.m_ConnTypeGB.SuspendLayout()
        Me.m_ServerSettingsGB.SuspendLayout()
        Me.SuspendLayout()
        '
        'm_GBParams
        '
        Me.m_GBParams.Controls.Add(Me.m_HostPasswordTB)
        Me.m_GBParams.Controls.Add(Me.m_HostUsernameTB)
        Me.m_GBParams.Controls.Add(Me.m_HostAccountL)
        Me.m_GBParams.Controls.Add(Me.m_WebSiteL)
        Me.m_GBParams.Controls.Add(Me.m_PortTB)
        Me.m_GBParams.Controls.Add(Me.m_ConnNameL)
        Me.m_GBParams.Controls.Add(Me.m_MaxRowsTB)
        Me.m_GBParams.Controls.Add(Me.m_ConnNameL2)
        Me.m_GBParams.Controls.Add(Me.m_LoginNameL2)
        Me.m_GBParams.Controls.Add(Me.m_TimeoutTB)
        Me.m_GBParams.Controls.Add(Me.m_LoginNameL)
        Me.m_GBParams.Controls.Add(Me.m_URLL2)
        Me.m_GBParams.Controls.Add(Me.m_ServerPathTB)
        Me.m_GBParams.Controls.Add(Me.m_URLL3)
        Me.m_GBParams.Controls.Add(Me.m_HostnameTB)
        Me.m_GBParams.Controls.Add(Me.m_HostnameL)
        Me.m_GBParams.Controls.Add(Me.m_HostnameL2)
        Me.m_GBParams.Controls.Add(Me.m_UseSSLCB)
        Me.m_GBParams.Controls.Add(Me.m_ConnTypeGB)
        Me.m_GBParams.Location = New System.Drawing.Point(12, 65)
        Me.m_GBParams.Name = "m_GBParams"
        Me.m_GBParams.Size = New System.Drawing.Size(569, 205)
        Me.m_GBParams.TabIndex = 6
        Me.m_GBParams.TabStop = False
        Me.m_GBParams.Text = "Parâmetros do Web Service"
        '
        'm_HostPasswordTB
        '
        Me.m_HostPasswordTB.Location = New System.Drawing.Point(163, 167)
        Me.m_HostPasswordTB.Name = "m_HostPasswordTB"
        Me.m_HostPasswordTB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.m_HostPasswordTB.Size = New System.Drawing.Size(123, 22)
        Me.m_HostPasswordTB.TabIndex = 19
        '
        'm_HostUsernameTB
        '
        Me.m_HostUsernameTB.Location = New System.Drawing.Point(15, 167)
        Me.m_HostUsernameTB.Name = "m_HostUsernameTB"
        Me.m_HostUsernameTB.Size = New System.Drawing.Size(139, 22)
        Me.m_HostUsernameTB.TabIndex = 17
        '
        'm_HostAccountL
        '
        Me.m_HostAccountL.AutoSize = True
        Me.m_HostAccountL.Location = New System.Drawing.Point(160, 147)
        Me.m_HostAccountL.Name = "m_HostAccountL"
        Me.m_HostAccountL.Size = New System.Drawing.Size(69, 17)
        Me.m_HostAccountL.TabIndex = 18
        Me.m_HostAccountL.Text = "Senha do login:"
        '
        'm_WebSiteL
        '
        Me.m_WebSiteL.AutoSize = True
        Me.m_WebSiteL.Location = New System.Drawing.Point(12, 147)
        Me.m_WebSiteL.Name = "m_WebSiteL"
        Me.m_WebSiteL.Size = New System.Drawing.Size(73, 17)
        Me.m_WebSiteL.TabIndex = 16
        Me.m_WebSiteL.Text = "Login Host:"
        '
        'm_PortTB
        '
        Me.m_PortTB.Location = New System.Drawing.Point(493, 167)
        Me.m_PortTB.Name = "m_PortTB"
        Me.m_PortTB.Size = New System.Drawing.Size(57, 22)
        Me.m_PortTB.TabIndex = 27
        Me.m_PortTB.Visible = False
        '
        'm_ConnNameL
        '
        Me.m_ConnNameL.AutoSize = True
        Me.m_ConnNameL.Location = New System.Drawing.Point(490, 147)
        Me.m_ConnNameL.Name = "m_ConnNameL"
        Me.m_ConnNameL.Size = New System.Drawing.Size(34, 17)
        Me.m_ConnNameL.TabIndex = 26
        Me.m_ConnNameL.Text = "Porta:"
        Me.m_ConnNameL.Visible = False
        '
        'm_MaxRowsTB
        '
        Me.m_MaxRowsTB.Location = New System.Drawing.Point(396, 167)
        Me.m_MaxRowsTB.MaxLength = 4
        Me.m_MaxRowsTB.Name = "m_MaxRowsTB"
        Me.m_MaxRowsTB.Size = New System.Drawing.Size(39, 22)
        Me.m_MaxRowsTB.TabIndex = 25
        '
        'm_ConnNameL2
        '
        Me.m_ConnNameL2.AutoSize = True
        Me.m_ConnNameL2.Location = New System.Drawing.Point(393, 147)
        Me.m_ConnNameL2.Name = "m_ConnNameL2"
        Me.m_ConnNameL2.Size = New System.Drawing.Size(62, 17)
        Me.m_ConnNameL2.TabIndex = 24
        Me.m_ConnNameL2.Text = "MaxRows:"
        '
        'm_LoginNameL2
        '
        Me.m_LoginNameL2.AutoSize = True
        Me.m_LoginNameL2.Location = New System.Drawing.Point(393, 130)
        Me.m_LoginNameL2.Name = "m_LoginNameL2"
        Me.m_LoginNameL2.Size = New System.Drawing.Size(71, 17)
        Me.m_LoginNameL2.TabIndex = 23
        Me.m_LoginNameL2.Text = "Time Limit:"
        '
        'm_TimeoutTB
        '
        Me.m_TimeoutTB.Location = New System.Drawing.Point(307, 167)
        Me.m_TimeoutTB.MaxLength = 3
        Me.m_TimeoutTB.Name = "m_TimeoutTB"
        Me.m_TimeoutTB.Size = New System.Drawing.Size(38, 22)
        Me.m_TimeoutTB.TabIndex = 22
        '
        'm_LoginNameL
        '
        Me.m_LoginNameL.AutoSize = True
        Me.m_LoginNameL.Location = New System.Drawing.Point(304, 147)
        Me.m_LoginNameL.Name = "m_LoginNameL"
        Me.m_LoginNameL.Size = New System.Drawing.Size(71, 17)
        Me.m_LoginNameL.TabIndex = 21
        Me.m_LoginNameL.Text = "Nome login:"
        '
        'm_URLL2
        '
        Me.m_URLL2.AutoSize = True
        Me.m_URLL2.Location = New System.Drawing.Point(304, 130)
        Me.m_URLL2.Name = "m_URLL2"
        Me.m_URLL2.Size = New System.Drawing.Size(59, 17)
        Me.m_URLL2.TabIndex = 20
        Me.m_URLL2.Text = "Tempo (s):"
        '
        'm_ServerPathTB
        '
        Me.m_ServerPathTB.Location = New System.Drawing.Point(15, 116)
        Me.m_ServerPathTB.Name = "m_ServerPathTB"
        Me.m_ServerPathTB.Size = New System.Drawing.Size(271, 22)
        Me.m_ServerPathTB.TabIndex = 15
        '
        'm_URLL3
        '
        Me.m_URLL3.AutoSize = True
        Me.m_URLL3.Location = New System.Drawing.Point(12, 96)
        Me.m_URLL3.Name = "m_URLL3"
        Me.m_URLL3.Size = New System.Drawing.Size(168, 17)
        Me.m_URLL3.TabIndex = 14
        Me.m_URLL3.Text = "Endereço do Web Service:"
        '
        'm_HostnameTB
        '
        Me.m_HostnameTB.Location = New System.Drawing.Point(15, 64)
        Me.m_HostnameTB.Name = "m_HostnameTB"
        Me.m_HostnameTB.Size = New System.Drawing.Size(271, 22)
        Me.m_HostnameTB.TabIndex = 9
        '
        'm_HostnameL
        '
        Me.m_HostnameL.AutoSize = True
        Me.m_HostnameL.Location = New System.Drawing.Point(12, 44)
        Me.m_HostnameL.Name = "m_HostnameL"
        Me.m_HostnameL.Size = New System.Drawing.Size(232, 17)
        Me.m_HostnameL.TabIndex = 8
        Me.m_HostnameL.Text = ""
        '
        'm_HostnameL2
        '
        Me.m_HostnameL2.AutoSize = True
        Me.m_HostnameL2.Location = New System.Drawing.Point(12, 27)
        Me.m_HostnameL2.Name = "m_HostnameL2"
        Me.m_HostnameL2.Size = New System.Drawing.Size(151, 17)
        Me.m_HostnameL2.TabIndex = 7
        Me.m_HostnameL2.Text = ""
        '
        'm_ConnTypeGB
        '
        Me.m_ConnTypeGB.Controls.Add(Me.m_PhpRB)
        Me.m_ConnTypeGB.Controls.Add(Me.m_AspRB)
        Me.m_ConnTypeGB.Location = New System.Drawing.Point(310, 30)
        Me.m_ConnTypeGB.Name = "m_ConnTypeGB"
        Me.m_ConnTypeGB.Size = New System.Drawing.Size(160, 56)
        Me.m_ConnTypeGB.TabIndex = 11
        Me.m_ConnTypeGB.TabStop = False
        Me.m_ConnTypeGB.Text = "Tipo da linguagem"
        '
        'm_PhpRB
        '
        Me.m_PhpRB.AutoSize = True
        Me.m_PhpRB.Location = New System.Drawing.Point(80, 24)
        Me.m_PhpRB.Name = "m_PhpRB"
        Me.m_PhpRB.Size = New System.Drawing.Size(57, 21)
        Me.m_PhpRB.TabIndex = 13
        Me.m_PhpRB.TabStop = True
        Me.m_PhpRB.Text = "PHP"
        Me.m_PhpRB.UseVisualStyleBackColor = True
        '
        'm_AspRB
        '
        Me.m_AspRB.AutoSize = True
        Me.m_AspRB.Checked = True
        Me.m_AspRB.Location = New System.Drawing.Point(15, 24)
        Me.m_AspRB.Name = "m_AspRB"
        Me.m_AspRB.Size = New System.Drawing.Size(56, 21)
        Me.m_AspRB.TabIndex = 12
        Me.m_AspRB.TabStop = True
        Me.m_AspRB.Text = "ASP"
        Me.m_AspRB.UseVisualStyleBackColor = True
        '
        'm_ServerSettingsGB
        '
        Me.m_ServerSettingsGB.Controls.Add(Me.m_PasswordTB)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_UsernameTB)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_ServerTB)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_ServerL)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_ServerLsb)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_UsernameL)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_DatabaseTB)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_PasswordL)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_ConnStrTB)
        Me.m_ServerSettingsGB.Controls.Add(Me.m_ConnStrL)
        Me.m_ServerSettingsGB.Location = New System.Drawing.Point(11, 281)
        Me.m_ServerSettingsGB.Name = "m_ServerSettingsGB"
        Me.m_ServerSettingsGB.Size = New System.Drawing.Size(570, 210)
        Me.m_ServerSettingsGB.TabIndex = 30
        Me.m_ServerSettingsGB.TabStop = False
        Me.m_ServerSettingsGB.Text = "Configurações do servidor"
        '
        'm_PasswordTB
        '
        Me.m_PasswordTB.Location = New System.Drawing.Point(266, 99)
        Me.m_PasswordTB.Name = "m_PasswordTB"
        Me.m_PasswordTB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.m_PasswordTB.Size = New System.Drawing.Size(205, 22)
        Me.m_PasswordTB.TabIndex = 38
        AddHandler Me.m_PasswordTB.TextChanged, AddressOf Me.OnTextChanged_Password
        '
        'm_UsernameTB
        '
        Me.m_UsernameTB.Location = New System.Drawing.Point(16, 99)
        Me.m_UsernameTB.Name = "m_UsernameTB"
        Me.m_UsernameTB.Size = New System.Drawing.Size(214, 22)
        Me.m_UsernameTB.TabIndex = 36
        AddHandler Me.m_UsernameTB.TextChanged, AddressOf Me.OnTextChanged_Username
        '
        'm_ServerTB
        '
        Me.m_ServerTB.Location = New System.Drawing.Point(266, 48)
        Me.m_ServerTB.Name = "m_ServerTB"
        Me.m_ServerTB.Size = New System.Drawing.Size(205, 22)
        Me.m_ServerTB.TabIndex = 34
        AddHandler Me.m_ServerTB.TextChanged, AddressOf Me.OnTextChanged_Server
        '
        'm_ServerL
        '
        Me.m_ServerL.AutoSize = True
        Me.m_ServerL.Location = New System.Drawing.Point(263, 28)
        Me.m_ServerL.Name = "m_ServerL"
        Me.m_ServerL.Size = New System.Drawing.Size(50, 17)
        Me.m_ServerL.TabIndex = 33
        Me.m_ServerL.Text = "Servidor"
        '
        'm_ServerLsb
        '
        Me.m_ServerLsb.AutoSize = True
        Me.m_ServerLsb.Location = New System.Drawing.Point(263, 82)
        Me.m_ServerLsb.Name = "m_ServerLsb"
        Me.m_ServerLsb.Size = New System.Drawing.Size(69, 17)
        Me.m_ServerLsb.TabIndex = 37
        Me.m_ServerLsb.Text = "Sub-domínio"
        '
        'm_UsernameL
        '
        Me.m_UsernameL.AutoSize = True
        Me.m_UsernameL.Location = New System.Drawing.Point(13, 79)
        Me.m_UsernameL.Name = "m_UsernameL"
        Me.m_UsernameL.Size = New System.Drawing.Size(73, 17)
        Me.m_UsernameL.TabIndex = 35
        Me.m_UsernameL.Text = "Usuário  :"
        '
        'm_DatabaseTB
        '
        Me.m_DatabaseTB.Location = New System.Drawing.Point(16, 48)
        Me.m_DatabaseTB.Name = "m_DatabaseTB"
        Me.m_DatabaseTB.Size = New System.Drawing.Size(214, 22)
        Me.m_DatabaseTB.TabIndex = 32
        AddHandler Me.m_DatabaseTB.TextChanged, AddressOf Me.OnTextChanged_Datasource
        '
        'm_PasswordL
        '
        Me.m_PasswordL.AutoSize = True
        Me.m_PasswordL.Location = New System.Drawing.Point(13, 28)
        Me.m_PasswordL.Name = "m_PasswordL"
        Me.m_PasswordL.Size = New System.Drawing.Size(69, 17)
        Me.m_PasswordL.TabIndex = 31
        Me.m_PasswordL.Text = "Domínio :"
        '
        'm_ConnStrTB
        '
        Me.m_ConnStrTB.Location = New System.Drawing.Point(16, 147)
        Me.m_ConnStrTB.Multiline = True
        Me.m_ConnStrTB.Name = "m_ConnStrTB"
        Me.m_ConnStrTB.Size = New System.Drawing.Size(535, 54)
        Me.m_ConnStrTB.TabIndex = 40
        '
        'm_ConnStrL
        '
        Me.m_ConnStrL.AutoSize = True
        Me.m_ConnStrL.Location = New System.Drawing.Point(13, 127)
        Me.m_ConnStrL.Name = "m_ConnStrL"
        Me.m_ConnStrL.Size = New System.Drawing.Size(341, 17)
        Me.m_ConnStrL.TabIndex = 39
        Me.m_ConnStrL.Text = "String de conexão (gerada automaticamente ou personalizada):"
        '
        'm_ConnBtn
        '
        Me.m_ConnBtn.Location = New System.Drawing.Point(337, 501)
        Me.m_ConnBtn.Name = "m_ConnBtn"
        Me.m_ConnBtn.Size = New System.Drawing.Size(110, 50)
        Me.m_ConnBtn.TabIndex = 51
        Me.m_ConnBtn.Text = "&Conectar"
        Me.m_ConnBtn.UseVisualStyleBackColor = True
        AddHandler Me.m_ConnBtn.Click, AddressOf Me.OnClick_ConnBtn
        '
        'm_CloseBtn
        '
        Me.m_CloseBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.m_CloseBtn.Location = New System.Drawing.Point(469, 501)
        Me.m_CloseBtn.Name = "m_CloseBtn"
        Me.m_CloseBtn.Size = New System.Drawing.Size(103, 50)
        Me.m_CloseBtn.TabIndex = 52
        Me.m_CloseBtn.Text = "&Fechar"
        Me.m_CloseBtn.UseVisualStyleBackColor = True
        AddHandler Me.m_CloseBtn.Click, AddressOf Me.OnClick_CloseBtn
        '
        'm_StartupCB
        '
        Me.m_StartupCB.AutoSize = True
        Me.m_StartupCB.Location = New System.Drawing.Point(39, 520)
        Me.m_StartupCB.Name = "m_StartupCB"
        Me.m_StartupCB.Size = New System.Drawing.Size(128, 21)
        Me.m_StartupCB.TabIndex = 50
        Me.m_StartupCB.Text = "Conexão segura"
        Me.m_StartupCB.UseVisualStyleBackColor = True
        '
        'm_NewBtn
        '
        Me.m_NewBtn.Image = CType(resources.GetObject("m_DeleteBtn.Image"), System.Drawing.Image)
        Me.m_NewBtn.Location = New System.Drawing.Point(330, 35)
        Me.m_NewBtn.Name = "m_NewBtn"
        Me.m_NewBtn.Size = New System.Drawing.Size(27, 22)
        Me.m_NewBtn.TabIndex = 4
        Me.m_NewBtn.UseVisualStyleBackColor = True
        AddHandler Me.m_NewBtn.Click, AddressOf Me.OnClick_NewBtn
        '
        'm_DeleteBtn
        '
        Me.m_DeleteBtn.Image = CType(resources.GetObject("m_RefreshBtn.Image"), System.Drawing.Image)
        Me.m_DeleteBtn.Location = New System.Drawing.Point(365, 35)
        Me.m_DeleteBtn.Name = "m_DeleteBtn"
        Me.m_DeleteBtn.Size = New System.Drawing.Size(27, 22)
        Me.m_DeleteBtn.TabIndex = 5
        Me.m_DeleteBtn.UseVisualStyleBackColor = True
        AddHandler Me.m_DeleteBtn.Click, AddressOf Me.OnClick_DeleteBtn
        '
        'm_SaveBtn
        '
        Me.m_SaveBtn.Image = CType(resources.GetObject("m_SaveBtn.Image"), System.Drawing.Image)
        Me.m_SaveBtn.Location = New System.Drawing.Point(297, 35)
        Me.m_SaveBtn.Name = "m_SaveBtn"
        Me.m_SaveBtn.Size = New System.Drawing.Size(27, 22)
        Me.m_SaveBtn.TabIndex = 3
        Me.m_SaveBtn.UseVisualStyleBackColor = True
        AddHandler Me.m_SaveBtn.Click, AddressOf Me.OnClick_SaveBtn
        '
        'm_ConnCB
        '
        Me.m_ConnCB.FormattingEnabled = True
        Me.m_ConnCB.Location = New System.Drawing.Point(20, 35)
        Me.m_ConnCB.Name = "m_ConnCB"
        Me.m_ConnCB.Size = New System.Drawing.Size(271, 24)
        Me.m_ConnCB.Sorted = True
        Me.m_ConnCB.TabIndex = 2
        AddHandler Me.m_ConnCB.SelectionChangeCommitted, AddressOf Me.OnCommit_ConnCB
        AddHandler Me.m_ConnCB.SelectedIndexChanged, AddressOf Me.OnSelChange_ConnComboBox
        AddHandler Me.m_ConnCB.Click, AddressOf Me.OnSelChange_ConnComboBox
        '
        'm_ConnsL
        '
        Me.m_ConnsL.AutoSize = True
        Me.m_ConnsL.Location = New System.Drawing.Point(17, 15)
        Me.m_ConnsL.Name = "m_ConnsL"
        Me.m_ConnsL.Size = New System.Drawing.Size(120, 17)
        Me.m_ConnsL.TabIndex = 1
        Me.m_ConnsL.Text = "Conexões salvas:"
        '
        'm_UseSSLCB
        '
        Me.m_UseSSLCB.AutoSize = True
        Me.m_UseSSLCB.Location = New System.Drawing.Point(494, 30)
        Me.m_UseSSLCB.Name = "m_UseSSLCB"
        Me.m_UseSSLCB.Size = New System.Drawing.Size(56, 21)
        Me.m_UseSSLCB.TabIndex = 10
        Me.m_UseSSLCB.Text = ""
        Me.m_UseSSLCB.UseVisualStyleBackColor = True
        Me.m_UseSSLCB.Visible = False
        '
        'WebConnectFrm
        '
        Me.AcceptButton = Me.m_ConnBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.m_CloseBtn
        Me.ClientSize = New System.Drawing.Size(594, 559)
        Me.Controls.Add(Me.m_NewBtn)
        Me.Controls.Add(Me.m_DeleteBtn)
        Me.Controls.Add(Me.m_SaveBtn)
        Me.Controls.Add(Me.m_ConnCB)
        Me.Controls.Add(Me.m_ConnsL)
        Me.Controls.Add(Me.m_StartupCB)
        Me.Controls.Add(Me.m_CloseBtn)
        Me.Controls.Add(Me.m_ConnBtn)
        Me.Controls.Add(Me.m_ServerSettingsGB)
        Me.Controls.Add(Me.m_GBParams)
        Me.Name = "WebConnectFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conectar à uma fonte de dados usando um Web Service"
        AddHandler Me.Load, AddressOf Me.OnLoad_Frm
        AddHandler Me.FormClosing, AddressOf Me.OnClosing_Frm
        Me.m_GBParams.ResumeLayout(False)
        Me.m_GBParams.PerformLayout()
        Me.m_ConnTypeGB.ResumeLayout(False)
        Me.m_ConnTypeGB.PerformLayout()
        Me.m_ServerSettingsGB.ResumeLayout(False)
        Me.m_ServerSettingsGB.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
