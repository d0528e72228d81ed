<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNastaveni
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNastaveni))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnPouzit = New System.Windows.Forms.Button()
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.tbcNastaveni = New System.Windows.Forms.TabControl()
        Me.tpgGlobal = New System.Windows.Forms.TabPage()
        Me.grbEmailDataSeparator = New System.Windows.Forms.GroupBox()
        Me.chkNeposilatPrazdnyEmail = New System.Windows.Forms.CheckBox()
        Me.rbEmailSepSemicolon = New System.Windows.Forms.RadioButton()
        Me.rbEmailSepTab = New System.Windows.Forms.RadioButton()
        Me.grbProdlevy = New System.Windows.Forms.GroupBox()
        Me.nudBatchExclude = New System.Windows.Forms.NumericUpDown()
        Me.lblBatchExcludeHod = New System.Windows.Forms.Label()
        Me.lblBatchExclude = New System.Windows.Forms.Label()
        Me.btnSetDefProdlevy = New System.Windows.Forms.Button()
        Me.nudWsBatchSize = New System.Windows.Forms.NumericUpDown()
        Me.nudWsBatchPause = New System.Windows.Forms.NumericUpDown()
        Me.lblWsBatchSize = New System.Windows.Forms.Label()
        Me.nudWsSleep = New System.Windows.Forms.NumericUpDown()
        Me.lblWsBatchPause = New System.Windows.Forms.Label()
        Me.lblWsSleep = New System.Windows.Forms.Label()
        Me.nudSendTimeout = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblUrlWsIsir = New System.Windows.Forms.Label()
        Me.txtUrlWs = New System.Windows.Forms.TextBox()
        Me.grbProxy = New System.Windows.Forms.GroupBox()
        Me.chkProxyNTLM = New System.Windows.Forms.CheckBox()
        Me.txtProxyPwd = New System.Windows.Forms.TextBox()
        Me.lblProxyPwd = New System.Windows.Forms.Label()
        Me.txtProxyLogin = New System.Windows.Forms.TextBox()
        Me.lblProxyLogin = New System.Windows.Forms.Label()
        Me.txtProxyAdresa = New System.Windows.Forms.TextBox()
        Me.lblProxyAdresa = New System.Windows.Forms.Label()
        Me.chkPouzitProxy = New System.Windows.Forms.CheckBox()
        Me.tpgLokal = New System.Windows.Forms.TabPage()
        Me.btnKonfigMailSender = New System.Windows.Forms.Button()
        Me.grbLogovani = New System.Windows.Forms.GroupBox()
        Me.chkNeukladatSauLog = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbcNastaveni.SuspendLayout()
        Me.tpgGlobal.SuspendLayout()
        Me.grbEmailDataSeparator.SuspendLayout()
        Me.grbProdlevy.SuspendLayout()
        CType(Me.nudBatchExclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWsBatchSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWsBatchPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWsSleep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSendTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbProxy.SuspendLayout()
        Me.tpgLokal.SuspendLayout()
        Me.grbLogovani.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(335, 472)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnPouzit
        '
        Me.btnPouzit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPouzit.Location = New System.Drawing.Point(422, 472)
        Me.btnPouzit.Name = "btnPouzit"
        Me.btnPouzit.Size = New System.Drawing.Size(75, 23)
        Me.btnPouzit.TabIndex = 1
        Me.btnPouzit.Text = "Použít"
        Me.btnPouzit.UseVisualStyleBackColor = True
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(508, 472)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(75, 23)
        Me.btnStorno.TabIndex = 2
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'tbcNastaveni
        '
        Me.tbcNastaveni.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcNastaveni.Controls.Add(Me.tpgGlobal)
        Me.tbcNastaveni.Controls.Add(Me.tpgLokal)
        Me.tbcNastaveni.ItemSize = New System.Drawing.Size(144, 23)
        Me.tbcNastaveni.Location = New System.Drawing.Point(3, 1)
        Me.tbcNastaveni.Name = "tbcNastaveni"
        Me.tbcNastaveni.SelectedIndex = 0
        Me.tbcNastaveni.Size = New System.Drawing.Size(584, 467)
        Me.tbcNastaveni.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcNastaveni.TabIndex = 3
        '
        'tpgGlobal
        '
        Me.tpgGlobal.Controls.Add(Me.grbLogovani)
        Me.tpgGlobal.Controls.Add(Me.grbEmailDataSeparator)
        Me.tpgGlobal.Controls.Add(Me.grbProdlevy)
        Me.tpgGlobal.Controls.Add(Me.nudSendTimeout)
        Me.tpgGlobal.Controls.Add(Me.Label6)
        Me.tpgGlobal.Controls.Add(Me.lblUrlWsIsir)
        Me.tpgGlobal.Controls.Add(Me.txtUrlWs)
        Me.tpgGlobal.Controls.Add(Me.grbProxy)
        Me.tpgGlobal.Location = New System.Drawing.Point(4, 27)
        Me.tpgGlobal.Name = "tpgGlobal"
        Me.tpgGlobal.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGlobal.Size = New System.Drawing.Size(576, 436)
        Me.tpgGlobal.TabIndex = 0
        Me.tpgGlobal.Text = "Globální nastavení"
        Me.tpgGlobal.UseVisualStyleBackColor = True
        '
        'grbEmailDataSeparator
        '
        Me.grbEmailDataSeparator.Controls.Add(Me.chkNeposilatPrazdnyEmail)
        Me.grbEmailDataSeparator.Controls.Add(Me.rbEmailSepSemicolon)
        Me.grbEmailDataSeparator.Controls.Add(Me.rbEmailSepTab)
        Me.grbEmailDataSeparator.Location = New System.Drawing.Point(6, 192)
        Me.grbEmailDataSeparator.Name = "grbEmailDataSeparator"
        Me.grbEmailDataSeparator.Size = New System.Drawing.Size(561, 54)
        Me.grbEmailDataSeparator.TabIndex = 5
        Me.grbEmailDataSeparator.TabStop = False
        Me.grbEmailDataSeparator.Text = "Nastavení zasílaných emailů"
        '
        'chkNeposilatPrazdnyEmail
        '
        Me.chkNeposilatPrazdnyEmail.AutoSize = True
        Me.chkNeposilatPrazdnyEmail.Location = New System.Drawing.Point(15, 24)
        Me.chkNeposilatPrazdnyEmail.Name = "chkNeposilatPrazdnyEmail"
        Me.chkNeposilatPrazdnyEmail.Size = New System.Drawing.Size(251, 17)
        Me.chkNeposilatPrazdnyEmail.TabIndex = 7
        Me.chkNeposilatPrazdnyEmail.Text = "Neposílat email s prázdným seznamem subjektů"
        Me.chkNeposilatPrazdnyEmail.UseVisualStyleBackColor = True
        '
        'rbEmailSepSemicolon
        '
        Me.rbEmailSepSemicolon.AutoSize = True
        Me.rbEmailSepSemicolon.Enabled = False
        Me.rbEmailSepSemicolon.Location = New System.Drawing.Point(461, 23)
        Me.rbEmailSepSemicolon.Name = "rbEmailSepSemicolon"
        Me.rbEmailSepSemicolon.Size = New System.Drawing.Size(65, 17)
        Me.rbEmailSepSemicolon.TabIndex = 1
        Me.rbEmailSepSemicolon.Text = "středník"
        Me.rbEmailSepSemicolon.UseVisualStyleBackColor = True
        Me.rbEmailSepSemicolon.Visible = False
        '
        'rbEmailSepTab
        '
        Me.rbEmailSepTab.AutoSize = True
        Me.rbEmailSepTab.Checked = True
        Me.rbEmailSepTab.Enabled = False
        Me.rbEmailSepTab.Location = New System.Drawing.Point(367, 23)
        Me.rbEmailSepTab.Name = "rbEmailSepTab"
        Me.rbEmailSepTab.Size = New System.Drawing.Size(66, 17)
        Me.rbEmailSepTab.TabIndex = 0
        Me.rbEmailSepTab.TabStop = True
        Me.rbEmailSepTab.Text = "tabulátor"
        Me.rbEmailSepTab.UseVisualStyleBackColor = True
        Me.rbEmailSepTab.Visible = False
        '
        'grbProdlevy
        '
        Me.grbProdlevy.Controls.Add(Me.nudBatchExclude)
        Me.grbProdlevy.Controls.Add(Me.lblBatchExcludeHod)
        Me.grbProdlevy.Controls.Add(Me.lblBatchExclude)
        Me.grbProdlevy.Controls.Add(Me.btnSetDefProdlevy)
        Me.grbProdlevy.Controls.Add(Me.nudWsBatchSize)
        Me.grbProdlevy.Controls.Add(Me.nudWsBatchPause)
        Me.grbProdlevy.Controls.Add(Me.lblWsBatchSize)
        Me.grbProdlevy.Controls.Add(Me.nudWsSleep)
        Me.grbProdlevy.Controls.Add(Me.lblWsBatchPause)
        Me.grbProdlevy.Controls.Add(Me.lblWsSleep)
        Me.grbProdlevy.Location = New System.Drawing.Point(6, 73)
        Me.grbProdlevy.Name = "grbProdlevy"
        Me.grbProdlevy.Size = New System.Drawing.Size(561, 113)
        Me.grbProdlevy.TabIndex = 4
        Me.grbProdlevy.TabStop = False
        Me.grbProdlevy.Text = "Nastavení parametrů hromadného ověřování"
        '
        'nudBatchExclude
        '
        Me.nudBatchExclude.Location = New System.Drawing.Point(461, 55)
        Me.nudBatchExclude.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me.nudBatchExclude.Name = "nudBatchExclude"
        Me.nudBatchExclude.Size = New System.Drawing.Size(60, 20)
        Me.nudBatchExclude.TabIndex = 6
        Me.nudBatchExclude.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudBatchExclude.Value = New Decimal(New Integer() {72, 0, 0, 0})
        '
        'lblBatchExcludeHod
        '
        Me.lblBatchExcludeHod.AutoSize = True
        Me.lblBatchExcludeHod.Location = New System.Drawing.Point(527, 57)
        Me.lblBatchExcludeHod.Name = "lblBatchExcludeHod"
        Me.lblBatchExcludeHod.Size = New System.Drawing.Size(25, 13)
        Me.lblBatchExcludeHod.TabIndex = 8
        Me.lblBatchExcludeHod.Text = "hod"
        '
        'lblBatchExclude
        '
        Me.lblBatchExclude.AutoSize = True
        Me.lblBatchExclude.Location = New System.Drawing.Point(261, 57)
        Me.lblBatchExclude.Name = "lblBatchExclude"
        Me.lblBatchExclude.Size = New System.Drawing.Size(194, 13)
        Me.lblBatchExclude.TabIndex = 7
        Me.lblBatchExclude.Text = "Vynechat kontrolované před méně než:"
        '
        'btnSetDefProdlevy
        '
        Me.btnSetDefProdlevy.Location = New System.Drawing.Point(432, 81)
        Me.btnSetDefProdlevy.Name = "btnSetDefProdlevy"
        Me.btnSetDefProdlevy.Size = New System.Drawing.Size(123, 23)
        Me.btnSetDefProdlevy.TabIndex = 9
        Me.btnSetDefProdlevy.Text = "N&astavit výchozí"
        Me.btnSetDefProdlevy.UseVisualStyleBackColor = True
        '
        'nudWsBatchSize
        '
        Me.nudWsBatchSize.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudWsBatchSize.Location = New System.Drawing.Point(461, 29)
        Me.nudWsBatchSize.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudWsBatchSize.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudWsBatchSize.Name = "nudWsBatchSize"
        Me.nudWsBatchSize.Size = New System.Drawing.Size(60, 20)
        Me.nudWsBatchSize.TabIndex = 3
        Me.nudWsBatchSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudWsBatchSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'nudWsBatchPause
        '
        Me.nudWsBatchPause.Location = New System.Drawing.Point(172, 55)
        Me.nudWsBatchPause.Maximum = New Decimal(New Integer() {900, 0, 0, 0})
        Me.nudWsBatchPause.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudWsBatchPause.Name = "nudWsBatchPause"
        Me.nudWsBatchPause.Size = New System.Drawing.Size(60, 20)
        Me.nudWsBatchPause.TabIndex = 5
        Me.nudWsBatchPause.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudWsBatchPause.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblWsBatchSize
        '
        Me.lblWsBatchSize.AutoSize = True
        Me.lblWsBatchSize.Location = New System.Drawing.Point(261, 31)
        Me.lblWsBatchSize.Name = "lblWsBatchSize"
        Me.lblWsBatchSize.Size = New System.Drawing.Size(153, 13)
        Me.lblWsBatchSize.TabIndex = 2
        Me.lblWsBatchSize.Text = "&Velikost dávky [počet dotazů] :"
        '
        'nudWsSleep
        '
        Me.nudWsSleep.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudWsSleep.Location = New System.Drawing.Point(172, 29)
        Me.nudWsSleep.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudWsSleep.Name = "nudWsSleep"
        Me.nudWsSleep.Size = New System.Drawing.Size(60, 20)
        Me.nudWsSleep.TabIndex = 1
        Me.nudWsSleep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudWsSleep.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'lblWsBatchPause
        '
        Me.lblWsBatchPause.AutoSize = True
        Me.lblWsBatchPause.Location = New System.Drawing.Point(15, 57)
        Me.lblWsBatchPause.Name = "lblWsBatchPause"
        Me.lblWsBatchPause.Size = New System.Drawing.Size(139, 13)
        Me.lblWsBatchPause.TabIndex = 4
        Me.lblWsBatchPause.Text = "Prodleva mezi &dávkami  [s] :"
        '
        'lblWsSleep
        '
        Me.lblWsSleep.AutoSize = True
        Me.lblWsSleep.Location = New System.Drawing.Point(15, 31)
        Me.lblWsSleep.Name = "lblWsSleep"
        Me.lblWsSleep.Size = New System.Drawing.Size(138, 13)
        Me.lblWsSleep.TabIndex = 0
        Me.lblWsSleep.Text = "&Prodleva mezi dotazy  [ms] :"
        '
        'nudSendTimeout
        '
        Me.nudSendTimeout.Location = New System.Drawing.Point(178, 47)
        Me.nudSendTimeout.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.nudSendTimeout.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudSendTimeout.Name = "nudSendTimeout"
        Me.nudSendTimeout.Size = New System.Drawing.Size(60, 20)
        Me.nudSendTimeout.TabIndex = 3
        Me.nudSendTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSendTimeout.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(166, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "&Timeout pro webovou službu  [s] :"
        '
        'lblUrlWsIsir
        '
        Me.lblUrlWsIsir.AutoSize = True
        Me.lblUrlWsIsir.Location = New System.Drawing.Point(6, 18)
        Me.lblUrlWsIsir.Name = "lblUrlWsIsir"
        Me.lblUrlWsIsir.Size = New System.Drawing.Size(105, 13)
        Me.lblUrlWsIsir.TabIndex = 0
        Me.lblUrlWsIsir.Text = "&URL webové služby:"
        '
        'txtUrlWs
        '
        Me.txtUrlWs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrlWs.Location = New System.Drawing.Point(119, 15)
        Me.txtUrlWs.MaxLength = 200
        Me.txtUrlWs.Name = "txtUrlWs"
        Me.txtUrlWs.Size = New System.Drawing.Size(454, 20)
        Me.txtUrlWs.TabIndex = 1
        '
        'grbProxy
        '
        Me.grbProxy.Controls.Add(Me.chkProxyNTLM)
        Me.grbProxy.Controls.Add(Me.txtProxyPwd)
        Me.grbProxy.Controls.Add(Me.lblProxyPwd)
        Me.grbProxy.Controls.Add(Me.txtProxyLogin)
        Me.grbProxy.Controls.Add(Me.lblProxyLogin)
        Me.grbProxy.Controls.Add(Me.txtProxyAdresa)
        Me.grbProxy.Controls.Add(Me.lblProxyAdresa)
        Me.grbProxy.Controls.Add(Me.chkPouzitProxy)
        Me.grbProxy.Location = New System.Drawing.Point(6, 254)
        Me.grbProxy.Name = "grbProxy"
        Me.grbProxy.Size = New System.Drawing.Size(561, 102)
        Me.grbProxy.TabIndex = 11
        Me.grbProxy.TabStop = False
        Me.grbProxy.Text = "    "
        '
        'chkProxyNTLM
        '
        Me.chkProxyNTLM.AutoSize = True
        Me.chkProxyNTLM.Enabled = False
        Me.chkProxyNTLM.Location = New System.Drawing.Point(92, 76)
        Me.chkProxyNTLM.Name = "chkProxyNTLM"
        Me.chkProxyNTLM.Size = New System.Drawing.Size(196, 17)
        Me.chkProxyNTLM.TabIndex = 6
        Me.chkProxyNTLM.Text = "Použít integrované ověření (NTLM)"
        Me.chkProxyNTLM.UseVisualStyleBackColor = True
        '
        'txtProxyPwd
        '
        Me.txtProxyPwd.Enabled = False
        Me.txtProxyPwd.Location = New System.Drawing.Point(368, 50)
        Me.txtProxyPwd.MaxLength = 40
        Me.txtProxyPwd.Name = "txtProxyPwd"
        Me.txtProxyPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPwd.Size = New System.Drawing.Size(173, 20)
        Me.txtProxyPwd.TabIndex = 5
        '
        'lblProxyPwd
        '
        Me.lblProxyPwd.AutoSize = True
        Me.lblProxyPwd.Enabled = False
        Me.lblProxyPwd.Location = New System.Drawing.Point(298, 53)
        Me.lblProxyPwd.Name = "lblProxyPwd"
        Me.lblProxyPwd.Size = New System.Drawing.Size(64, 13)
        Me.lblProxyPwd.TabIndex = 4
        Me.lblProxyPwd.Text = "Proxy heslo:"
        '
        'txtProxyLogin
        '
        Me.txtProxyLogin.Enabled = False
        Me.txtProxyLogin.Location = New System.Drawing.Point(92, 50)
        Me.txtProxyLogin.MaxLength = 40
        Me.txtProxyLogin.Name = "txtProxyLogin"
        Me.txtProxyLogin.Size = New System.Drawing.Size(170, 20)
        Me.txtProxyLogin.TabIndex = 3
        '
        'lblProxyLogin
        '
        Me.lblProxyLogin.AutoSize = True
        Me.lblProxyLogin.Enabled = False
        Me.lblProxyLogin.Location = New System.Drawing.Point(15, 53)
        Me.lblProxyLogin.Name = "lblProxyLogin"
        Me.lblProxyLogin.Size = New System.Drawing.Size(61, 13)
        Me.lblProxyLogin.TabIndex = 2
        Me.lblProxyLogin.Text = "Proxy login:"
        '
        'txtProxyAdresa
        '
        Me.txtProxyAdresa.Enabled = False
        Me.txtProxyAdresa.Location = New System.Drawing.Point(92, 24)
        Me.txtProxyAdresa.MaxLength = 120
        Me.txtProxyAdresa.Name = "txtProxyAdresa"
        Me.txtProxyAdresa.Size = New System.Drawing.Size(449, 20)
        Me.txtProxyAdresa.TabIndex = 1
        '
        'lblProxyAdresa
        '
        Me.lblProxyAdresa.AutoSize = True
        Me.lblProxyAdresa.Enabled = False
        Me.lblProxyAdresa.Location = New System.Drawing.Point(15, 27)
        Me.lblProxyAdresa.Name = "lblProxyAdresa"
        Me.lblProxyAdresa.Size = New System.Drawing.Size(71, 13)
        Me.lblProxyAdresa.TabIndex = 0
        Me.lblProxyAdresa.Text = "Adresa proxy:"
        '
        'chkPouzitProxy
        '
        Me.chkPouzitProxy.AutoSize = True
        Me.chkPouzitProxy.Location = New System.Drawing.Point(15, 0)
        Me.chkPouzitProxy.Name = "chkPouzitProxy"
        Me.chkPouzitProxy.Size = New System.Drawing.Size(237, 17)
        Me.chkPouzitProxy.TabIndex = 10
        Me.chkPouzitProxy.Text = "použít pro&xy pro přístup k webovým službám"
        Me.chkPouzitProxy.UseVisualStyleBackColor = True
        '
        'tpgLokal
        '
        Me.tpgLokal.Controls.Add(Me.btnKonfigMailSender)
        Me.tpgLokal.Location = New System.Drawing.Point(4, 27)
        Me.tpgLokal.Name = "tpgLokal"
        Me.tpgLokal.Size = New System.Drawing.Size(576, 366)
        Me.tpgLokal.TabIndex = 1
        Me.tpgLokal.Text = "Lokální nastavení"
        Me.tpgLokal.UseVisualStyleBackColor = True
        '
        'btnKonfigMailSender
        '
        Me.btnKonfigMailSender.Location = New System.Drawing.Point(20, 30)
        Me.btnKonfigMailSender.Name = "btnKonfigMailSender"
        Me.btnKonfigMailSender.Size = New System.Drawing.Size(170, 23)
        Me.btnKonfigMailSender.TabIndex = 0
        Me.btnKonfigMailSender.Text = "Nastavení odesílání e-mailů ..."
        Me.btnKonfigMailSender.UseVisualStyleBackColor = True
        '
        'grbLogovani
        '
        Me.grbLogovani.Controls.Add(Me.chkNeukladatSauLog)
        Me.grbLogovani.Location = New System.Drawing.Point(6, 362)
        Me.grbLogovani.Name = "grbLogovani"
        Me.grbLogovani.Size = New System.Drawing.Size(561, 59)
        Me.grbLogovani.TabIndex = 12
        Me.grbLogovani.TabStop = False
        Me.grbLogovani.Text = "Logování událostí"
        '
        'chkNeukladatSauLog
        '
        Me.chkNeukladatSauLog.AutoSize = True
        Me.chkNeukladatSauLog.Location = New System.Drawing.Point(15, 25)
        Me.chkNeukladatSauLog.Name = "chkNeukladatSauLog"
        Me.chkNeukladatSauLog.Size = New System.Drawing.Size(509, 17)
        Me.chkNeukladatSauLog.TabIndex = 0
        Me.chkNeukladatSauLog.Text = "Neukládat záznamy do obecné evidence událostí Fenix (v evidenci IRE budou událost" & _
    "i dále ukládány)"
        Me.ToolTip1.SetToolTip(Me.chkNeukladatSauLog, "Pokud je zaškrtnuto, nebudou vidět události IRE v obecné evidenci událostí Fenix v " & _
        "SAU, události IRE bude možné zobrazit pouze v aplikaci IRE. ")
        Me.chkNeukladatSauLog.UseVisualStyleBackColor = True
        '
        'FrmNastaveni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnStorno
        Me.ClientSize = New System.Drawing.Size(588, 500)
        Me.Controls.Add(Me.tbcNastaveni)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnPouzit)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNastaveni"
        Me.ShowInTaskbar = False
        Me.Text = "Nastavení"
        Me.tbcNastaveni.ResumeLayout(False)
        Me.tpgGlobal.ResumeLayout(False)
        Me.tpgGlobal.PerformLayout()
        Me.grbEmailDataSeparator.ResumeLayout(False)
        Me.grbEmailDataSeparator.PerformLayout()
        Me.grbProdlevy.ResumeLayout(False)
        Me.grbProdlevy.PerformLayout()
        CType(Me.nudBatchExclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWsBatchSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWsBatchPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWsSleep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSendTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbProxy.ResumeLayout(False)
        Me.grbProxy.PerformLayout()
        Me.tpgLokal.ResumeLayout(False)
        Me.grbLogovani.ResumeLayout(False)
        Me.grbLogovani.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnPouzit As System.Windows.Forms.Button
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents tbcNastaveni As System.Windows.Forms.TabControl
    Friend WithEvents tpgGlobal As System.Windows.Forms.TabPage
    Friend WithEvents grbProxy As System.Windows.Forms.GroupBox
    Friend WithEvents chkProxyNTLM As System.Windows.Forms.CheckBox
    Friend WithEvents txtProxyPwd As System.Windows.Forms.TextBox
    Friend WithEvents lblProxyPwd As System.Windows.Forms.Label
    Friend WithEvents txtProxyLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblProxyLogin As System.Windows.Forms.Label
    Friend WithEvents txtProxyAdresa As System.Windows.Forms.TextBox
    Friend WithEvents lblProxyAdresa As System.Windows.Forms.Label
    Friend WithEvents chkPouzitProxy As System.Windows.Forms.CheckBox
    Friend WithEvents tpgLokal As System.Windows.Forms.TabPage
    Friend WithEvents nudSendTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudWsSleep As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWsSleep As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblUrlWsIsir As System.Windows.Forms.Label
    Friend WithEvents txtUrlWs As System.Windows.Forms.TextBox
    Friend WithEvents btnKonfigMailSender As System.Windows.Forms.Button
    Friend WithEvents grbProdlevy As System.Windows.Forms.GroupBox
    Friend WithEvents nudWsBatchSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudWsBatchPause As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWsBatchSize As System.Windows.Forms.Label
    Friend WithEvents lblWsBatchPause As System.Windows.Forms.Label
    Friend WithEvents btnSetDefProdlevy As System.Windows.Forms.Button
    Friend WithEvents nudBatchExclude As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBatchExcludeHod As System.Windows.Forms.Label
    Friend WithEvents lblBatchExclude As System.Windows.Forms.Label
    Friend WithEvents grbEmailDataSeparator As System.Windows.Forms.GroupBox
    Friend WithEvents rbEmailSepSemicolon As System.Windows.Forms.RadioButton
    Friend WithEvents rbEmailSepTab As System.Windows.Forms.RadioButton
    Friend WithEvents chkNeposilatPrazdnyEmail As System.Windows.Forms.CheckBox
    Friend WithEvents grbLogovani As System.Windows.Forms.GroupBox
    Friend WithEvents chkNeukladatSauLog As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
