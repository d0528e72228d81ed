<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFxSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.grbFenix = New System.Windows.Forms.GroupBox()
        Me.rbtSaveIniFile = New System.Windows.Forms.RadioButton()
        Me.rbtSaveRegistr = New System.Windows.Forms.RadioButton()
        Me.lblUkladatDo = New System.Windows.Forms.Label()
        Me.btnSelectProfilFx = New System.Windows.Forms.Button()
        Me.cboProvider = New System.Windows.Forms.ComboBox()
        Me.txtPwdFx = New System.Windows.Forms.TextBox()
        Me.lblDbPwd = New System.Windows.Forms.Label()
        Me.txtDatabaseFx = New System.Windows.Forms.TextBox()
        Me.lblProvider = New System.Windows.Forms.Label()
        Me.lblDatabaze = New System.Windows.Forms.Label()
        Me.txtLoginFx = New System.Windows.Forms.TextBox()
        Me.lblDbLogin = New System.Windows.Forms.Label()
        Me.txtServerFx = New System.Windows.Forms.TextBox()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.btnTestSpojeniFx = New System.Windows.Forms.Button()
        Me.grbHelios = New System.Windows.Forms.GroupBox()
        Me.chkUpravitHeG = New System.Windows.Forms.CheckBox()
        Me.txtDbProfil = New System.Windows.Forms.TextBox()
        Me.lblDbProfil = New System.Windows.Forms.Label()
        Me.txtPasswordHeg = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtLoginHeg = New System.Windows.Forms.TextBox()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.txtAppServer = New System.Windows.Forms.TextBox()
        Me.lblAppServer = New System.Windows.Forms.Label()
        Me.btnTestSpojeniHeg = New System.Windows.Forms.Button()
        Me.btnPouzit = New System.Windows.Forms.Button()
        Me.chkPouzivatGreen = New System.Windows.Forms.CheckBox()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.grbFenix.SuspendLayout()
        Me.grbHelios.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOk.Location = New System.Drawing.Point(451, 443)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 28)
        Me.btnOk.TabIndex = 21
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(667, 443)
        Me.btnStorno.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(100, 28)
        Me.btnStorno.TabIndex = 23
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'grbFenix
        '
        Me.grbFenix.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbFenix.Controls.Add(Me.rbtSaveIniFile)
        Me.grbFenix.Controls.Add(Me.rbtSaveRegistr)
        Me.grbFenix.Controls.Add(Me.lblUkladatDo)
        Me.grbFenix.Controls.Add(Me.btnSelectProfilFx)
        Me.grbFenix.Controls.Add(Me.cboProvider)
        Me.grbFenix.Controls.Add(Me.txtPwdFx)
        Me.grbFenix.Controls.Add(Me.lblDbPwd)
        Me.grbFenix.Controls.Add(Me.txtDatabaseFx)
        Me.grbFenix.Controls.Add(Me.lblProvider)
        Me.grbFenix.Controls.Add(Me.lblDatabaze)
        Me.grbFenix.Controls.Add(Me.txtLoginFx)
        Me.grbFenix.Controls.Add(Me.lblDbLogin)
        Me.grbFenix.Controls.Add(Me.txtServerFx)
        Me.grbFenix.Controls.Add(Me.lblServer)
        Me.grbFenix.Controls.Add(Me.btnTestSpojeniFx)
        Me.grbFenix.Location = New System.Drawing.Point(92, 2)
        Me.grbFenix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grbFenix.Name = "grbFenix"
        Me.grbFenix.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grbFenix.Size = New System.Drawing.Size(683, 187)
        Me.grbFenix.TabIndex = 0
        Me.grbFenix.TabStop = False
        Me.grbFenix.Text = "Parametry připojení do Helios Fenix"
        '
        'rbtSaveIniFile
        '
        Me.rbtSaveIniFile.AutoSize = True
        Me.rbtSaveIniFile.Location = New System.Drawing.Point(253, 148)
        Me.rbtSaveIniFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rbtSaveIniFile.Name = "rbtSaveIniFile"
        Me.rbtSaveIniFile.Size = New System.Drawing.Size(115, 20)
        Me.rbtSaveIniFile.TabIndex = 13
        Me.rbtSaveIniFile.Text = "do INI souboru"
        Me.rbtSaveIniFile.UseVisualStyleBackColor = True
        '
        'rbtSaveRegistr
        '
        Me.rbtSaveRegistr.AutoSize = True
        Me.rbtSaveRegistr.Checked = True
        Me.rbtSaveRegistr.Location = New System.Drawing.Point(147, 148)
        Me.rbtSaveRegistr.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rbtSaveRegistr.Name = "rbtSaveRegistr"
        Me.rbtSaveRegistr.Size = New System.Drawing.Size(91, 20)
        Me.rbtSaveRegistr.TabIndex = 13
        Me.rbtSaveRegistr.TabStop = True
        Me.rbtSaveRegistr.Text = "do registru"
        Me.rbtSaveRegistr.UseVisualStyleBackColor = True
        '
        'lblUkladatDo
        '
        Me.lblUkladatDo.AutoSize = True
        Me.lblUkladatDo.Location = New System.Drawing.Point(12, 150)
        Me.lblUkladatDo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUkladatDo.Name = "lblUkladatDo"
        Me.lblUkladatDo.Size = New System.Drawing.Size(119, 16)
        Me.lblUkladatDo.TabIndex = 12
        Me.lblUkladatDo.Text = "Parametry ukládat:"
        '
        'btnSelectProfilFx
        '
        Me.btnSelectProfilFx.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSelectProfilFx.Enabled = False
        Me.btnSelectProfilFx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnSelectProfilFx.Location = New System.Drawing.Point(601, 52)
        Me.btnSelectProfilFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSelectProfilFx.Name = "btnSelectProfilFx"
        Me.btnSelectProfilFx.Size = New System.Drawing.Size(60, 28)
        Me.btnSelectProfilFx.TabIndex = 10
        Me.btnSelectProfilFx.Text = "..."
        Me.btnSelectProfilFx.UseVisualStyleBackColor = True
        '
        'cboProvider
        '
        Me.cboProvider.Enabled = False
        Me.cboProvider.FormattingEnabled = True
        Me.cboProvider.Items.AddRange(New Object() {"MSSQL_OLEDB"})
        Me.cboProvider.Location = New System.Drawing.Point(416, 52)
        Me.cboProvider.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboProvider.Name = "cboProvider"
        Me.cboProvider.Size = New System.Drawing.Size(176, 24)
        Me.cboProvider.TabIndex = 5
        '
        'txtPwdFx
        '
        Me.txtPwdFx.Location = New System.Drawing.Point(244, 112)
        Me.txtPwdFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPwdFx.Name = "txtPwdFx"
        Me.txtPwdFx.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwdFx.Size = New System.Drawing.Size(163, 22)
        Me.txtPwdFx.TabIndex = 9
        '
        'lblDbPwd
        '
        Me.lblDbPwd.AutoSize = True
        Me.lblDbPwd.Location = New System.Drawing.Point(240, 91)
        Me.lblDbPwd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDbPwd.Name = "lblDbPwd"
        Me.lblDbPwd.Size = New System.Drawing.Size(117, 16)
        Me.lblDbPwd.TabIndex = 8
        Me.lblDbPwd.Text = "Databázové h&eslo"
        '
        'txtDatabaseFx
        '
        Me.txtDatabaseFx.Location = New System.Drawing.Point(244, 52)
        Me.txtDatabaseFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDatabaseFx.Name = "txtDatabaseFx"
        Me.txtDatabaseFx.Size = New System.Drawing.Size(163, 22)
        Me.txtDatabaseFx.TabIndex = 3
        '
        'lblProvider
        '
        Me.lblProvider.AutoSize = True
        Me.lblProvider.Location = New System.Drawing.Point(412, 31)
        Me.lblProvider.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProvider.Name = "lblProvider"
        Me.lblProvider.Size = New System.Drawing.Size(58, 16)
        Me.lblProvider.TabIndex = 4
        Me.lblProvider.Text = "Provider"
        '
        'lblDatabaze
        '
        Me.lblDatabaze.AutoSize = True
        Me.lblDatabaze.Location = New System.Drawing.Point(240, 31)
        Me.lblDatabaze.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDatabaze.Name = "lblDatabaze"
        Me.lblDatabaze.Size = New System.Drawing.Size(66, 16)
        Me.lblDatabaze.TabIndex = 2
        Me.lblDatabaze.Text = "&Databáze"
        '
        'txtLoginFx
        '
        Me.txtLoginFx.Location = New System.Drawing.Point(15, 112)
        Me.txtLoginFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLoginFx.Name = "txtLoginFx"
        Me.txtLoginFx.Size = New System.Drawing.Size(220, 22)
        Me.txtLoginFx.TabIndex = 7
        '
        'lblDbLogin
        '
        Me.lblDbLogin.AutoSize = True
        Me.lblDbLogin.Location = New System.Drawing.Point(11, 91)
        Me.lblDbLogin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDbLogin.Name = "lblDbLogin"
        Me.lblDbLogin.Size = New System.Drawing.Size(112, 16)
        Me.lblDbLogin.TabIndex = 6
        Me.lblDbLogin.Text = "Databá&zový login"
        '
        'txtServerFx
        '
        Me.txtServerFx.Location = New System.Drawing.Point(15, 52)
        Me.txtServerFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtServerFx.Name = "txtServerFx"
        Me.txtServerFx.Size = New System.Drawing.Size(220, 22)
        Me.txtServerFx.TabIndex = 1
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(11, 31)
        Me.lblServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(47, 16)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "&Server"
        '
        'btnTestSpojeniFx
        '
        Me.btnTestSpojeniFx.Location = New System.Drawing.Point(467, 110)
        Me.btnTestSpojeniFx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnTestSpojeniFx.Name = "btnTestSpojeniFx"
        Me.btnTestSpojeniFx.Size = New System.Drawing.Size(195, 28)
        Me.btnTestSpojeniFx.TabIndex = 11
        Me.btnTestSpojeniFx.Text = "&Test spojení"
        Me.btnTestSpojeniFx.UseVisualStyleBackColor = True
        '
        'grbHelios
        '
        Me.grbHelios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbHelios.Controls.Add(Me.chkUpravitHeG)
        Me.grbHelios.Controls.Add(Me.txtDbProfil)
        Me.grbHelios.Controls.Add(Me.lblDbProfil)
        Me.grbHelios.Controls.Add(Me.txtPasswordHeg)
        Me.grbHelios.Controls.Add(Me.lblPassword)
        Me.grbHelios.Controls.Add(Me.txtLoginHeg)
        Me.grbHelios.Controls.Add(Me.lblLogin)
        Me.grbHelios.Controls.Add(Me.txtAppServer)
        Me.grbHelios.Controls.Add(Me.lblAppServer)
        Me.grbHelios.Controls.Add(Me.btnTestSpojeniHeg)
        Me.grbHelios.Enabled = False
        Me.grbHelios.Location = New System.Drawing.Point(93, 242)
        Me.grbHelios.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grbHelios.Name = "grbHelios"
        Me.grbHelios.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grbHelios.Size = New System.Drawing.Size(681, 193)
        Me.grbHelios.TabIndex = 1
        Me.grbHelios.TabStop = False
        Me.grbHelios.Text = "Parametry připojení do Helios Pantheon"
        '
        'chkUpravitHeG
        '
        Me.chkUpravitHeG.AutoSize = True
        Me.chkUpravitHeG.Enabled = False
        Me.chkUpravitHeG.Location = New System.Drawing.Point(584, 0)
        Me.chkUpravitHeG.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUpravitHeG.Name = "chkUpravitHeG"
        Me.chkUpravitHeG.Size = New System.Drawing.Size(69, 20)
        Me.chkUpravitHeG.TabIndex = 9
        Me.chkUpravitHeG.Text = "upravit"
        Me.chkUpravitHeG.UseVisualStyleBackColor = True
        '
        'txtDbProfil
        '
        Me.txtDbProfil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDbProfil.Enabled = False
        Me.txtDbProfil.Location = New System.Drawing.Point(376, 110)
        Me.txtDbProfil.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDbProfil.Name = "txtDbProfil"
        Me.txtDbProfil.Size = New System.Drawing.Size(284, 22)
        Me.txtDbProfil.TabIndex = 7
        '
        'lblDbProfil
        '
        Me.lblDbProfil.AutoSize = True
        Me.lblDbProfil.Location = New System.Drawing.Point(372, 90)
        Me.lblDbProfil.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDbProfil.Name = "lblDbProfil"
        Me.lblDbProfil.Size = New System.Drawing.Size(112, 16)
        Me.lblDbProfil.TabIndex = 6
        Me.lblDbProfil.Text = "Databázový pro&fil"
        '
        'txtPasswordHeg
        '
        Me.txtPasswordHeg.Enabled = False
        Me.txtPasswordHeg.Location = New System.Drawing.Point(200, 110)
        Me.txtPasswordHeg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPasswordHeg.Name = "txtPasswordHeg"
        Me.txtPasswordHeg.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordHeg.Size = New System.Drawing.Size(167, 22)
        Me.txtPasswordHeg.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(200, 90)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(43, 16)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "&Heslo"
        '
        'txtLoginHeg
        '
        Me.txtLoginHeg.Enabled = False
        Me.txtLoginHeg.Location = New System.Drawing.Point(15, 110)
        Me.txtLoginHeg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLoginHeg.Name = "txtLoginHeg"
        Me.txtLoginHeg.Size = New System.Drawing.Size(176, 22)
        Me.txtLoginHeg.TabIndex = 3
        '
        'lblLogin
        '
        Me.lblLogin.AutoSize = True
        Me.lblLogin.Location = New System.Drawing.Point(11, 90)
        Me.lblLogin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(40, 16)
        Me.lblLogin.TabIndex = 2
        Me.lblLogin.Text = "&Login"
        '
        'txtAppServer
        '
        Me.txtAppServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAppServer.Enabled = False
        Me.txtAppServer.Location = New System.Drawing.Point(15, 50)
        Me.txtAppServer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtAppServer.Name = "txtAppServer"
        Me.txtAppServer.Size = New System.Drawing.Size(645, 22)
        Me.txtAppServer.TabIndex = 1
        '
        'lblAppServer
        '
        Me.lblAppServer.AutoSize = True
        Me.lblAppServer.Location = New System.Drawing.Point(11, 31)
        Me.lblAppServer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAppServer.Name = "lblAppServer"
        Me.lblAppServer.Size = New System.Drawing.Size(103, 16)
        Me.lblAppServer.TabIndex = 0
        Me.lblAppServer.Text = "&Aplikační server"
        '
        'btnTestSpojeniHeg
        '
        Me.btnTestSpojeniHeg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTestSpojeniHeg.Location = New System.Drawing.Point(467, 145)
        Me.btnTestSpojeniHeg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnTestSpojeniHeg.Name = "btnTestSpojeniHeg"
        Me.btnTestSpojeniHeg.Size = New System.Drawing.Size(195, 28)
        Me.btnTestSpojeniHeg.TabIndex = 8
        Me.btnTestSpojeniHeg.Text = "Test &spojení"
        Me.btnTestSpojeniHeg.UseVisualStyleBackColor = True
        '
        'btnPouzit
        '
        Me.btnPouzit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPouzit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPouzit.Location = New System.Drawing.Point(559, 443)
        Me.btnPouzit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPouzit.Name = "btnPouzit"
        Me.btnPouzit.Size = New System.Drawing.Size(100, 28)
        Me.btnPouzit.TabIndex = 22
        Me.btnPouzit.Text = "&Použít"
        Me.btnPouzit.UseVisualStyleBackColor = True
        '
        'chkPouzivatGreen
        '
        Me.chkPouzivatGreen.AutoSize = True
        Me.chkPouzivatGreen.Location = New System.Drawing.Point(107, 201)
        Me.chkPouzivatGreen.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPouzivatGreen.Name = "chkPouzivatGreen"
        Me.chkPouzivatGreen.Size = New System.Drawing.Size(239, 20)
        Me.chkPouzivatGreen.TabIndex = 12
        Me.chkPouzivatGreen.Text = "Používat vazbu na Helios Pantheon"
        Me.chkPouzivatGreen.UseVisualStyleBackColor = True
        '
        'picLogo
        '
        Me.picLogo.Image = My.Resources.Resources.helios_ikona_48
        Me.picLogo.Location = New System.Drawing.Point(16, 39)
        Me.picLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(48, 48)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogo.TabIndex = 24
        Me.picLogo.TabStop = False
        '
        'frmFxSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnStorno
        Me.ClientSize = New System.Drawing.Size(783, 476)
        Me.Controls.Add(Me.chkPouzivatGreen)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.btnPouzit)
        Me.Controls.Add(Me.grbHelios)
        Me.Controls.Add(Me.grbFenix)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFxSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Green Connector - nastavení parametrů připojení"
        Me.grbFenix.ResumeLayout(False)
        Me.grbFenix.PerformLayout()
        Me.grbHelios.ResumeLayout(False)
        Me.grbHelios.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents grbFenix As System.Windows.Forms.GroupBox
    Friend WithEvents grbHelios As System.Windows.Forms.GroupBox
    Friend WithEvents txtDbProfil As System.Windows.Forms.TextBox
    Friend WithEvents lblDbProfil As System.Windows.Forms.Label
    Friend WithEvents txtPasswordHeg As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtLoginHeg As System.Windows.Forms.TextBox
    Friend WithEvents lblLogin As System.Windows.Forms.Label
    Friend WithEvents txtAppServer As System.Windows.Forms.TextBox
    Friend WithEvents lblAppServer As System.Windows.Forms.Label
    Friend WithEvents btnTestSpojeniHeg As System.Windows.Forms.Button
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtPwdFx As System.Windows.Forms.TextBox
    Friend WithEvents lblDbPwd As System.Windows.Forms.Label
    Friend WithEvents txtDatabaseFx As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabaze As System.Windows.Forms.Label
    Friend WithEvents txtLoginFx As System.Windows.Forms.TextBox
    Friend WithEvents lblDbLogin As System.Windows.Forms.Label
    Friend WithEvents txtServerFx As System.Windows.Forms.TextBox
    Friend WithEvents cboProvider As System.Windows.Forms.ComboBox
    Friend WithEvents btnTestSpojeniFx As System.Windows.Forms.Button
    Friend WithEvents btnSelectProfilFx As System.Windows.Forms.Button
    Friend WithEvents btnPouzit As System.Windows.Forms.Button
    Friend WithEvents lblProvider As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents chkUpravitHeG As System.Windows.Forms.CheckBox
    Friend WithEvents chkPouzivatGreen As System.Windows.Forms.CheckBox
    Friend WithEvents rbtSaveIniFile As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSaveRegistr As System.Windows.Forms.RadioButton
    Friend WithEvents lblUkladatDo As System.Windows.Forms.Label
End Class
