<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainKonfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainKonfig))
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.grbWS = New System.Windows.Forms.GroupBox()
        Me.btnSeznam = New System.Windows.Forms.Button()
        Me.btnSetDefaultEzop = New System.Windows.Forms.Button()
        Me.txtWsAgendaEzop = New System.Windows.Forms.TextBox()
        Me.txtWsUtvarEzop = New System.Windows.Forms.TextBox()
        Me.lblUtvar = New System.Windows.Forms.Label()
        Me.btnTestWsEzop = New System.Windows.Forms.Button()
        Me.lblAgenda = New System.Windows.Forms.Label()
        Me.lblURL = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWsPwdEzop = New System.Windows.Forms.TextBox()
        Me.txtWsLoginEzop = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtWsUrlEzop = New System.Windows.Forms.TextBox()
        Me.btnPouzit = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbtKonfigDatabaze = New System.Windows.Forms.RadioButton()
        Me.rbtKonfigRegistr = New System.Windows.Forms.RadioButton()
        Me.grbDatabase = New System.Windows.Forms.GroupBox()
        Me.btnTestSQL = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDbPwd = New System.Windows.Forms.TextBox()
        Me.txtDbLogin = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDbDatabase = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDbServer = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbcSsl = New System.Windows.Forms.TabControl()
        Me.tpgEObec = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnUzivatele = New System.Windows.Forms.Button()
        Me.btnVyberCertifikatEobec = New System.Windows.Forms.Button()
        Me.txtCertEobec = New System.Windows.Forms.TextBox()
        Me.txtUzivatelEobec = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTestWsEobec = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOdborEobec = New System.Windows.Forms.TextBox()
        Me.txtKodExtAplEobec = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtWsUrlEobec = New System.Windows.Forms.TextBox()
        Me.tpgEzop = New System.Windows.Forms.TabPage()
        Me.tpgGinis = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnUzivateleGinis = New System.Windows.Forms.Button()
        Me.lblUrlGinisGIN = New System.Windows.Forms.Label()
        Me.txtWsUrlGinisGIN = New System.Windows.Forms.TextBox()
        Me.btnGinWsInfo = New System.Windows.Forms.Button()
        Me.lblUrlGinisSSL = New System.Windows.Forms.Label()
        Me.txtWsUrlGinisSSL = New System.Windows.Forms.TextBox()
        Me.tpgAthena = New System.Windows.Forms.TabPage()
        Me.btnUzivateleAthena = New System.Windows.Forms.Button()
        Me.btnAthenaAppInfo = New System.Windows.Forms.Button()
        Me.lblUrlAthena = New System.Windows.Forms.Label()
        Me.txtWsUrlAthena = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.rbtTypSslEobec = New System.Windows.Forms.RadioButton()
        Me.rbtTypSslEzop = New System.Windows.Forms.RadioButton()
        Me.rbtTypSslGinis = New System.Windows.Forms.RadioButton()
        Me.rbtTypSslAthena = New System.Windows.Forms.RadioButton()
        Me.grbWS.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grbDatabase.SuspendLayout()
        Me.tbcSsl.SuspendLayout()
        Me.tpgEObec.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpgEzop.SuspendLayout()
        Me.tpgGinis.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tpgAthena.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(504, 386)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(92, 26)
        Me.btnZavrit.TabIndex = 6
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        '
        'grbWS
        '
        Me.grbWS.Controls.Add(Me.btnSeznam)
        Me.grbWS.Controls.Add(Me.btnSetDefaultEzop)
        Me.grbWS.Controls.Add(Me.txtWsAgendaEzop)
        Me.grbWS.Controls.Add(Me.txtWsUtvarEzop)
        Me.grbWS.Controls.Add(Me.lblUtvar)
        Me.grbWS.Controls.Add(Me.btnTestWsEzop)
        Me.grbWS.Controls.Add(Me.lblAgenda)
        Me.grbWS.Controls.Add(Me.lblURL)
        Me.grbWS.Controls.Add(Me.Label1)
        Me.grbWS.Controls.Add(Me.txtWsPwdEzop)
        Me.grbWS.Controls.Add(Me.txtWsLoginEzop)
        Me.grbWS.Controls.Add(Me.Label2)
        Me.grbWS.Controls.Add(Me.txtWsUrlEzop)
        Me.grbWS.Location = New System.Drawing.Point(10, 14)
        Me.grbWS.Name = "grbWS"
        Me.grbWS.Size = New System.Drawing.Size(575, 150)
        Me.grbWS.TabIndex = 8
        Me.grbWS.TabStop = False
        Me.grbWS.Text = "Nastavení webové služby"
        '
        'btnSeznam
        '
        Me.btnSeznam.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.btnSeznam.Location = New System.Drawing.Point(365, 116)
        Me.btnSeznam.Name = "btnSeznam"
        Me.btnSeznam.Size = New System.Drawing.Size(90, 25)
        Me.btnSeznam.TabIndex = 38
        Me.btnSeznam.Text = " Seznam ..."
        Me.btnSeznam.UseVisualStyleBackColor = True
        Me.btnSeznam.Visible = False
        '
        'btnSetDefaultEzop
        '
        Me.btnSetDefaultEzop.Location = New System.Drawing.Point(69, 115)
        Me.btnSetDefaultEzop.Name = "btnSetDefaultEzop"
        Me.btnSetDefaultEzop.Size = New System.Drawing.Size(168, 25)
        Me.btnSetDefaultEzop.TabIndex = 37
        Me.btnSetDefaultEzop.Text = "Nastavit výchozí testovací ..."
        Me.btnSetDefaultEzop.UseVisualStyleBackColor = True
        '
        'txtWsAgendaEzop
        '
        Me.txtWsAgendaEzop.Location = New System.Drawing.Point(69, 89)
        Me.txtWsAgendaEzop.Name = "txtWsAgendaEzop"
        Me.txtWsAgendaEzop.Size = New System.Drawing.Size(208, 20)
        Me.txtWsAgendaEzop.TabIndex = 36
        '
        'txtWsUtvarEzop
        '
        Me.txtWsUtvarEzop.Location = New System.Drawing.Point(326, 90)
        Me.txtWsUtvarEzop.Name = "txtWsUtvarEzop"
        Me.txtWsUtvarEzop.Size = New System.Drawing.Size(232, 20)
        Me.txtWsUtvarEzop.TabIndex = 35
        '
        'lblUtvar
        '
        Me.lblUtvar.AutoSize = True
        Me.lblUtvar.Location = New System.Drawing.Point(283, 93)
        Me.lblUtvar.Name = "lblUtvar"
        Me.lblUtvar.Size = New System.Drawing.Size(36, 13)
        Me.lblUtvar.TabIndex = 34
        Me.lblUtvar.Text = "Útvar:"
        '
        'btnTestWsEzop
        '
        Me.btnTestWsEzop.Location = New System.Drawing.Point(466, 116)
        Me.btnTestWsEzop.Name = "btnTestWsEzop"
        Me.btnTestWsEzop.Size = New System.Drawing.Size(92, 25)
        Me.btnTestWsEzop.TabIndex = 33
        Me.btnTestWsEzop.Text = "O&testovat ..."
        Me.btnTestWsEzop.UseVisualStyleBackColor = True
        '
        'lblAgenda
        '
        Me.lblAgenda.AutoSize = True
        Me.lblAgenda.Location = New System.Drawing.Point(14, 92)
        Me.lblAgenda.Name = "lblAgenda"
        Me.lblAgenda.Size = New System.Drawing.Size(47, 13)
        Me.lblAgenda.TabIndex = 32
        Me.lblAgenda.Text = "Agenda:"
        '
        'lblURL
        '
        Me.lblURL.AutoSize = True
        Me.lblURL.Location = New System.Drawing.Point(12, 26)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(32, 13)
        Me.lblURL.TabIndex = 30
        Me.lblURL.Text = "URL:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(283, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Heslo:"
        '
        'txtWsPwdEzop
        '
        Me.txtWsPwdEzop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWsPwdEzop.Location = New System.Drawing.Point(326, 53)
        Me.txtWsPwdEzop.Name = "txtWsPwdEzop"
        Me.txtWsPwdEzop.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtWsPwdEzop.Size = New System.Drawing.Size(232, 20)
        Me.txtWsPwdEzop.TabIndex = 28
        '
        'txtWsLoginEzop
        '
        Me.txtWsLoginEzop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWsLoginEzop.Location = New System.Drawing.Point(69, 53)
        Me.txtWsLoginEzop.Name = "txtWsLoginEzop"
        Me.txtWsLoginEzop.Size = New System.Drawing.Size(208, 20)
        Me.txtWsLoginEzop.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Uživatel:"
        '
        'txtWsUrlEzop
        '
        Me.txtWsUrlEzop.Location = New System.Drawing.Point(69, 20)
        Me.txtWsUrlEzop.Name = "txtWsUrlEzop"
        Me.txtWsUrlEzop.Size = New System.Drawing.Size(489, 20)
        Me.txtWsUrlEzop.TabIndex = 0
        '
        'btnPouzit
        '
        Me.btnPouzit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPouzit.Location = New System.Drawing.Point(401, 386)
        Me.btnPouzit.Name = "btnPouzit"
        Me.btnPouzit.Size = New System.Drawing.Size(92, 26)
        Me.btnPouzit.TabIndex = 7
        Me.btnPouzit.Text = "&Použít"
        Me.btnPouzit.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(296, 386)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(92, 26)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtKonfigDatabaze)
        Me.GroupBox2.Controls.Add(Me.rbtKonfigRegistr)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 93)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Způsob uložení konfiguračních parametrů"
        '
        'rbtKonfigDatabaze
        '
        Me.rbtKonfigDatabaze.AutoSize = True
        Me.rbtKonfigDatabaze.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtKonfigDatabaze.Location = New System.Drawing.Point(14, 20)
        Me.rbtKonfigDatabaze.Name = "rbtKonfigDatabaze"
        Me.rbtKonfigDatabaze.Size = New System.Drawing.Size(98, 17)
        Me.rbtKonfigDatabaze.TabIndex = 1
        Me.rbtKonfigDatabaze.Text = "v SQL databázi"
        Me.rbtKonfigDatabaze.UseVisualStyleBackColor = True
        '
        'rbtKonfigRegistr
        '
        Me.rbtKonfigRegistr.AutoSize = True
        Me.rbtKonfigRegistr.Checked = True
        Me.rbtKonfigRegistr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtKonfigRegistr.Location = New System.Drawing.Point(14, 44)
        Me.rbtKonfigRegistr.Name = "rbtKonfigRegistr"
        Me.rbtKonfigRegistr.Size = New System.Drawing.Size(132, 17)
        Me.rbtKonfigRegistr.TabIndex = 0
        Me.rbtKonfigRegistr.TabStop = True
        Me.rbtKonfigRegistr.Text = "v systémovém registru "
        Me.rbtKonfigRegistr.UseVisualStyleBackColor = True
        '
        'grbDatabase
        '
        Me.grbDatabase.Controls.Add(Me.btnTestSQL)
        Me.grbDatabase.Controls.Add(Me.Label14)
        Me.grbDatabase.Controls.Add(Me.txtDbPwd)
        Me.grbDatabase.Controls.Add(Me.txtDbLogin)
        Me.grbDatabase.Controls.Add(Me.Label13)
        Me.grbDatabase.Controls.Add(Me.txtDbDatabase)
        Me.grbDatabase.Controls.Add(Me.Label12)
        Me.grbDatabase.Controls.Add(Me.txtDbServer)
        Me.grbDatabase.Controls.Add(Me.Label15)
        Me.grbDatabase.Location = New System.Drawing.Point(240, 41)
        Me.grbDatabase.Name = "grbDatabase"
        Me.grbDatabase.Size = New System.Drawing.Size(361, 113)
        Me.grbDatabase.TabIndex = 2
        Me.grbDatabase.TabStop = False
        Me.grbDatabase.Text = "Databáze - parametry pro připojení"
        '
        'btnTestSQL
        '
        Me.btnTestSQL.Location = New System.Drawing.Point(259, 74)
        Me.btnTestSQL.Name = "btnTestSQL"
        Me.btnTestSQL.Size = New System.Drawing.Size(92, 25)
        Me.btnTestSQL.TabIndex = 34
        Me.btnTestSQL.Text = "Test"
        Me.btnTestSQL.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(181, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Heslo:"
        '
        'txtDbPwd
        '
        Me.txtDbPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDbPwd.Location = New System.Drawing.Point(240, 48)
        Me.txtDbPwd.Name = "txtDbPwd"
        Me.txtDbPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDbPwd.Size = New System.Drawing.Size(113, 20)
        Me.txtDbPwd.TabIndex = 24
        '
        'txtDbLogin
        '
        Me.txtDbLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDbLogin.Location = New System.Drawing.Point(54, 48)
        Me.txtDbLogin.Name = "txtDbLogin"
        Me.txtDbLogin.Size = New System.Drawing.Size(120, 20)
        Me.txtDbLogin.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.Location = New System.Drawing.Point(181, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Databáze:"
        '
        'txtDbDatabase
        '
        Me.txtDbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDbDatabase.Location = New System.Drawing.Point(240, 22)
        Me.txtDbDatabase.Name = "txtDbDatabase"
        Me.txtDbDatabase.Size = New System.Drawing.Size(111, 20)
        Me.txtDbDatabase.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Server:"
        '
        'txtDbServer
        '
        Me.txtDbServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDbServer.Location = New System.Drawing.Point(54, 22)
        Me.txtDbServer.Name = "txtDbServer"
        Me.txtDbServer.Size = New System.Drawing.Size(120, 20)
        Me.txtDbServer.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 51)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 13)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Uživatel:"
        '
        'tbcSsl
        '
        Me.tbcSsl.Controls.Add(Me.tpgEObec)
        Me.tbcSsl.Controls.Add(Me.tpgEzop)
        Me.tbcSsl.Controls.Add(Me.tpgGinis)
        Me.tbcSsl.Controls.Add(Me.tpgAthena)
        Me.tbcSsl.ItemSize = New System.Drawing.Size(120, 23)
        Me.tbcSsl.Location = New System.Drawing.Point(4, 160)
        Me.tbcSsl.Name = "tbcSsl"
        Me.tbcSsl.SelectedIndex = 0
        Me.tbcSsl.Size = New System.Drawing.Size(602, 210)
        Me.tbcSsl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcSsl.TabIndex = 10
        '
        'tpgEObec
        '
        Me.tpgEObec.Controls.Add(Me.GroupBox1)
        Me.tpgEObec.Location = New System.Drawing.Point(4, 27)
        Me.tpgEObec.Name = "tpgEObec"
        Me.tpgEObec.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgEObec.Size = New System.Drawing.Size(594, 179)
        Me.tpgEObec.TabIndex = 0
        Me.tpgEObec.Text = "eObec"
        Me.tpgEObec.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnUzivatele)
        Me.GroupBox1.Controls.Add(Me.btnVyberCertifikatEobec)
        Me.GroupBox1.Controls.Add(Me.txtCertEobec)
        Me.GroupBox1.Controls.Add(Me.txtUzivatelEobec)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnTestWsEobec)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtOdborEobec)
        Me.GroupBox1.Controls.Add(Me.txtKodExtAplEobec)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtWsUrlEobec)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(575, 150)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nastavení webové služby"
        '
        'btnUzivatele
        '
        Me.btnUzivatele.Location = New System.Drawing.Point(329, 53)
        Me.btnUzivatele.Name = "btnUzivatele"
        Me.btnUzivatele.Size = New System.Drawing.Size(229, 26)
        Me.btnUzivatele.TabIndex = 38
        Me.btnUzivatele.Text = "Uživatelé spisové služby ..."
        Me.btnUzivatele.UseVisualStyleBackColor = True
        '
        'btnVyberCertifikatEobec
        '
        Me.btnVyberCertifikatEobec.Location = New System.Drawing.Point(329, 116)
        Me.btnVyberCertifikatEobec.Name = "btnVyberCertifikatEobec"
        Me.btnVyberCertifikatEobec.Size = New System.Drawing.Size(118, 25)
        Me.btnVyberCertifikatEobec.TabIndex = 37
        Me.btnVyberCertifikatEobec.Text = "  Vybrat certifikát ..."
        Me.btnVyberCertifikatEobec.UseVisualStyleBackColor = True
        '
        'txtCertEobec
        '
        Me.txtCertEobec.Location = New System.Drawing.Point(91, 89)
        Me.txtCertEobec.Name = "txtCertEobec"
        Me.txtCertEobec.ReadOnly = True
        Me.txtCertEobec.Size = New System.Drawing.Size(467, 20)
        Me.txtCertEobec.TabIndex = 36
        '
        'txtUzivatelEobec
        '
        Me.txtUzivatelEobec.Enabled = False
        Me.txtUzivatelEobec.Location = New System.Drawing.Point(415, 53)
        Me.txtUzivatelEobec.Name = "txtUzivatelEobec"
        Me.txtUzivatelEobec.Size = New System.Drawing.Size(45, 20)
        Me.txtUzivatelEobec.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(353, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Uživatel:"
        '
        'btnTestWsEobec
        '
        Me.btnTestWsEobec.Location = New System.Drawing.Point(466, 116)
        Me.btnTestWsEobec.Name = "btnTestWsEobec"
        Me.btnTestWsEobec.Size = New System.Drawing.Size(92, 25)
        Me.btnTestWsEobec.TabIndex = 33
        Me.btnTestWsEobec.Text = "O&testovat ..."
        Me.btnTestWsEobec.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Certifikát:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "URL:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(247, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Odbor:"
        Me.Label6.Visible = False
        '
        'txtOdborEobec
        '
        Me.txtOdborEobec.Enabled = False
        Me.txtOdborEobec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdborEobec.Location = New System.Drawing.Point(290, 53)
        Me.txtOdborEobec.Name = "txtOdborEobec"
        Me.txtOdborEobec.Size = New System.Drawing.Size(57, 20)
        Me.txtOdborEobec.TabIndex = 28
        Me.txtOdborEobec.Visible = False
        '
        'txtKodExtAplEobec
        '
        Me.txtKodExtAplEobec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKodExtAplEobec.Location = New System.Drawing.Point(91, 53)
        Me.txtKodExtAplEobec.Name = "txtKodExtAplEobec"
        Me.txtKodExtAplEobec.Size = New System.Drawing.Size(150, 20)
        Me.txtKodExtAplEobec.TabIndex = 26
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Kód aplikace:"
        '
        'txtWsUrlEobec
        '
        Me.txtWsUrlEobec.Location = New System.Drawing.Point(91, 20)
        Me.txtWsUrlEobec.Name = "txtWsUrlEobec"
        Me.txtWsUrlEobec.Size = New System.Drawing.Size(467, 20)
        Me.txtWsUrlEobec.TabIndex = 0
        '
        'tpgEzop
        '
        Me.tpgEzop.Controls.Add(Me.grbWS)
        Me.tpgEzop.Location = New System.Drawing.Point(4, 27)
        Me.tpgEzop.Name = "tpgEzop"
        Me.tpgEzop.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgEzop.Size = New System.Drawing.Size(594, 179)
        Me.tpgEzop.TabIndex = 1
        Me.tpgEzop.Text = "Ezop"
        Me.tpgEzop.UseVisualStyleBackColor = True
        '
        'tpgGinis
        '
        Me.tpgGinis.Controls.Add(Me.GroupBox3)
        Me.tpgGinis.Location = New System.Drawing.Point(4, 27)
        Me.tpgGinis.Name = "tpgGinis"
        Me.tpgGinis.Size = New System.Drawing.Size(594, 179)
        Me.tpgGinis.TabIndex = 2
        Me.tpgGinis.Text = "Ginis"
        Me.tpgGinis.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnUzivateleGinis)
        Me.GroupBox3.Controls.Add(Me.lblUrlGinisGIN)
        Me.GroupBox3.Controls.Add(Me.txtWsUrlGinisGIN)
        Me.GroupBox3.Controls.Add(Me.btnGinWsInfo)
        Me.GroupBox3.Controls.Add(Me.lblUrlGinisSSL)
        Me.GroupBox3.Controls.Add(Me.txtWsUrlGinisSSL)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(575, 150)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nastavení webové služby"
        '
        'btnUzivateleGinis
        '
        Me.btnUzivateleGinis.Location = New System.Drawing.Point(69, 86)
        Me.btnUzivateleGinis.Name = "btnUzivateleGinis"
        Me.btnUzivateleGinis.Size = New System.Drawing.Size(229, 26)
        Me.btnUzivateleGinis.TabIndex = 39
        Me.btnUzivateleGinis.Text = "Uživatelé spisové služby ..."
        Me.btnUzivateleGinis.UseVisualStyleBackColor = True
        '
        'lblUrlGinisGIN
        '
        Me.lblUrlGinisGIN.AutoSize = True
        Me.lblUrlGinisGIN.Location = New System.Drawing.Point(9, 53)
        Me.lblUrlGinisGIN.Name = "lblUrlGinisGIN"
        Me.lblUrlGinisGIN.Size = New System.Drawing.Size(54, 13)
        Me.lblUrlGinisGIN.TabIndex = 32
        Me.lblUrlGinisGIN.Text = "URL GIN:"
        '
        'txtWsUrlGinisGIN
        '
        Me.txtWsUrlGinisGIN.Location = New System.Drawing.Point(69, 46)
        Me.txtWsUrlGinisGIN.Name = "txtWsUrlGinisGIN"
        Me.txtWsUrlGinisGIN.Size = New System.Drawing.Size(489, 20)
        Me.txtWsUrlGinisGIN.TabIndex = 31
        '
        'btnGinWsInfo
        '
        Me.btnGinWsInfo.Location = New System.Drawing.Point(468, 105)
        Me.btnGinWsInfo.Name = "btnGinWsInfo"
        Me.btnGinWsInfo.Size = New System.Drawing.Size(75, 23)
        Me.btnGinWsInfo.TabIndex = 0
        Me.btnGinWsInfo.Text = "WS-Info"
        Me.btnGinWsInfo.UseVisualStyleBackColor = True
        Me.btnGinWsInfo.Visible = False
        '
        'lblUrlGinisSSL
        '
        Me.lblUrlGinisSSL.AutoSize = True
        Me.lblUrlGinisSSL.Location = New System.Drawing.Point(9, 25)
        Me.lblUrlGinisSSL.Name = "lblUrlGinisSSL"
        Me.lblUrlGinisSSL.Size = New System.Drawing.Size(55, 13)
        Me.lblUrlGinisSSL.TabIndex = 30
        Me.lblUrlGinisSSL.Text = "URL SSL:"
        '
        'txtWsUrlGinisSSL
        '
        Me.txtWsUrlGinisSSL.Location = New System.Drawing.Point(69, 20)
        Me.txtWsUrlGinisSSL.Name = "txtWsUrlGinisSSL"
        Me.txtWsUrlGinisSSL.Size = New System.Drawing.Size(489, 20)
        Me.txtWsUrlGinisSSL.TabIndex = 0
        '
        'tpgAthena
        '
        Me.tpgAthena.Controls.Add(Me.btnUzivateleAthena)
        Me.tpgAthena.Controls.Add(Me.btnAthenaAppInfo)
        Me.tpgAthena.Controls.Add(Me.lblUrlAthena)
        Me.tpgAthena.Controls.Add(Me.txtWsUrlAthena)
        Me.tpgAthena.Location = New System.Drawing.Point(4, 27)
        Me.tpgAthena.Name = "tpgAthena"
        Me.tpgAthena.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgAthena.Size = New System.Drawing.Size(594, 179)
        Me.tpgAthena.TabIndex = 3
        Me.tpgAthena.Text = "Athena"
        Me.tpgAthena.UseVisualStyleBackColor = True
        '
        'btnUzivateleAthena
        '
        Me.btnUzivateleAthena.Location = New System.Drawing.Point(186, 64)
        Me.btnUzivateleAthena.Name = "btnUzivateleAthena"
        Me.btnUzivateleAthena.Size = New System.Drawing.Size(229, 26)
        Me.btnUzivateleAthena.TabIndex = 40
        Me.btnUzivateleAthena.Text = "Uživatelé spisové služby ..."
        Me.btnUzivateleAthena.UseVisualStyleBackColor = True
        '
        'btnAthenaAppInfo
        '
        Me.btnAthenaAppInfo.Location = New System.Drawing.Point(483, 64)
        Me.btnAthenaAppInfo.Name = "btnAthenaAppInfo"
        Me.btnAthenaAppInfo.Size = New System.Drawing.Size(75, 23)
        Me.btnAthenaAppInfo.TabIndex = 33
        Me.btnAthenaAppInfo.Text = "App-Info"
        Me.btnAthenaAppInfo.UseVisualStyleBackColor = True
        '
        'lblUrlAthena
        '
        Me.lblUrlAthena.AutoSize = True
        Me.lblUrlAthena.Location = New System.Drawing.Point(9, 26)
        Me.lblUrlAthena.Name = "lblUrlAthena"
        Me.lblUrlAthena.Size = New System.Drawing.Size(32, 13)
        Me.lblUrlAthena.TabIndex = 32
        Me.lblUrlAthena.Text = "URL:"
        '
        'txtWsUrlAthena
        '
        Me.txtWsUrlAthena.Location = New System.Drawing.Point(69, 21)
        Me.txtWsUrlAthena.Name = "txtWsUrlAthena"
        Me.txtWsUrlAthena.Size = New System.Drawing.Size(489, 20)
        Me.txtWsUrlAthena.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(189, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Používat spisovou službu:"
        '
        'rbtTypSslEobec
        '
        Me.rbtTypSslEobec.AutoSize = True
        Me.rbtTypSslEobec.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtTypSslEobec.Location = New System.Drawing.Point(207, 7)
        Me.rbtTypSslEobec.Name = "rbtTypSslEobec"
        Me.rbtTypSslEobec.Size = New System.Drawing.Size(74, 24)
        Me.rbtTypSslEobec.TabIndex = 11
        Me.rbtTypSslEobec.Text = "e&Obec"
        Me.rbtTypSslEobec.UseVisualStyleBackColor = True
        '
        'rbtTypSslEzop
        '
        Me.rbtTypSslEzop.AutoSize = True
        Me.rbtTypSslEzop.Checked = True
        Me.rbtTypSslEzop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtTypSslEzop.Location = New System.Drawing.Point(290, 7)
        Me.rbtTypSslEzop.Name = "rbtTypSslEzop"
        Me.rbtTypSslEzop.Size = New System.Drawing.Size(64, 24)
        Me.rbtTypSslEzop.TabIndex = 11
        Me.rbtTypSslEzop.TabStop = True
        Me.rbtTypSslEzop.Text = "&Ezop"
        Me.rbtTypSslEzop.UseVisualStyleBackColor = True
        '
        'rbtTypSslGinis
        '
        Me.rbtTypSslGinis.AutoSize = True
        Me.rbtTypSslGinis.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtTypSslGinis.Location = New System.Drawing.Point(360, 7)
        Me.rbtTypSslGinis.Name = "rbtTypSslGinis"
        Me.rbtTypSslGinis.Size = New System.Drawing.Size(63, 24)
        Me.rbtTypSslGinis.TabIndex = 11
        Me.rbtTypSslGinis.Text = "&Ginis"
        Me.rbtTypSslGinis.UseVisualStyleBackColor = True
        '
        'rbtTypSslAthena
        '
        Me.rbtTypSslAthena.AutoSize = True
        Me.rbtTypSslAthena.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtTypSslAthena.Location = New System.Drawing.Point(429, 7)
        Me.rbtTypSslAthena.Name = "rbtTypSslAthena"
        Me.rbtTypSslAthena.Size = New System.Drawing.Size(79, 24)
        Me.rbtTypSslAthena.TabIndex = 11
        Me.rbtTypSslAthena.Text = "&Athena"
        Me.rbtTypSslAthena.UseVisualStyleBackColor = True
        '
        'frmMainKonfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(614, 418)
        Me.Controls.Add(Me.grbDatabase)
        Me.Controls.Add(Me.rbtTypSslGinis)
        Me.Controls.Add(Me.rbtTypSslEzop)
        Me.Controls.Add(Me.rbtTypSslEobec)
        Me.Controls.Add(Me.rbtTypSslAthena)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbcSsl)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnZavrit)
        Me.Controls.Add(Me.btnPouzit)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMainKonfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Konfigurace napojení na Spisovou službu"
        Me.grbWS.ResumeLayout(False)
        Me.grbWS.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grbDatabase.ResumeLayout(False)
        Me.grbDatabase.PerformLayout()
        Me.tbcSsl.ResumeLayout(False)
        Me.tpgEObec.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpgEzop.ResumeLayout(False)
        Me.tpgGinis.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tpgAthena.ResumeLayout(False)
        Me.tpgAthena.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents grbWS As System.Windows.Forms.GroupBox
    Friend WithEvents txtWsUtvarEzop As System.Windows.Forms.TextBox
    Friend WithEvents lblUtvar As System.Windows.Forms.Label
    Friend WithEvents btnTestWsEzop As System.Windows.Forms.Button
    Friend WithEvents lblAgenda As System.Windows.Forms.Label
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWsPwdEzop As System.Windows.Forms.TextBox
    Friend WithEvents txtWsLoginEzop As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWsUrlEzop As System.Windows.Forms.TextBox
    Friend WithEvents btnPouzit As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grbDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDbPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtDbLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDbDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDbServer As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend rbtKonfigDatabaze As System.Windows.Forms.RadioButton
    Friend rbtKonfigRegistr As System.Windows.Forms.RadioButton
    Friend WithEvents txtWsAgendaEzop As System.Windows.Forms.TextBox
    Friend WithEvents btnSetDefaultEzop As System.Windows.Forms.Button
    Friend WithEvents btnSeznam As System.Windows.Forms.Button
    Friend WithEvents tbcSsl As System.Windows.Forms.TabControl
    Friend WithEvents tpgEObec As System.Windows.Forms.TabPage
    Friend WithEvents tpgEzop As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnVyberCertifikatEobec As System.Windows.Forms.Button
    Friend WithEvents txtCertEobec As System.Windows.Forms.TextBox
    Friend WithEvents txtUzivatelEobec As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTestWsEobec As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOdborEobec As System.Windows.Forms.TextBox
    Friend WithEvents txtKodExtAplEobec As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtWsUrlEobec As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rbtTypSslEobec As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTypSslEzop As System.Windows.Forms.RadioButton
    Friend WithEvents btnUzivatele As System.Windows.Forms.Button
    Friend WithEvents tpgGinis As System.Windows.Forms.TabPage
    Friend WithEvents rbtTypSslGinis As System.Windows.Forms.RadioButton
    Friend WithEvents btnGinWsInfo As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUrlGinisSSL As System.Windows.Forms.Label
    Friend WithEvents txtWsUrlGinisSSL As System.Windows.Forms.TextBox
    Friend WithEvents lblUrlGinisGIN As System.Windows.Forms.Label
    Friend WithEvents txtWsUrlGinisGIN As System.Windows.Forms.TextBox
    Friend WithEvents btnUzivateleGinis As System.Windows.Forms.Button
    Friend WithEvents btnTestSQL As System.Windows.Forms.Button
    Friend WithEvents rbtTypSslAthena As System.Windows.Forms.RadioButton
    Friend WithEvents tpgAthena As System.Windows.Forms.TabPage
    Friend WithEvents btnAthenaAppInfo As System.Windows.Forms.Button
    Friend WithEvents lblUrlAthena As System.Windows.Forms.Label
    Friend WithEvents txtWsUrlAthena As System.Windows.Forms.TextBox
    Friend WithEvents btnUzivateleAthena As System.Windows.Forms.Button

End Class
