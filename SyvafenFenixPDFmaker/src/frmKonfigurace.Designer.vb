<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKonfigurace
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKonfigurace))
        Me.btnPouzit = New System.Windows.Forms.Button()
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tbcNastaveniKonverze = New System.Windows.Forms.TabControl()
        Me.tpgZakladni = New System.Windows.Forms.TabPage()
        Me.pnlOutputFolder = New System.Windows.Forms.Panel()
        Me.rbtVystupJakoZdroj = New System.Windows.Forms.RadioButton()
        Me.rbtVystupSlozka = New System.Windows.Forms.RadioButton()
        Me.chkClosePrintMon = New System.Windows.Forms.CheckBox()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown()
        Me.cboOutputFormatCreator = New System.Windows.Forms.ComboBox()
        Me.rbtPdfCreator = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rbtPrint2PDF = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboPodpisDuvod = New System.Windows.Forms.ComboBox()
        Me.txtPodpisMisto = New System.Windows.Forms.TextBox()
        Me.grbPodpis = New System.Windows.Forms.GroupBox()
        Me.rbtPodpisSecureBB = New System.Windows.Forms.RadioButton()
        Me.rbtPodpisPrint2PDF = New System.Windows.Forms.RadioButton()
        Me.rbtPodpisNe = New System.Windows.Forms.RadioButton()
        Me.lblSignCert = New System.Windows.Forms.Label()
        Me.chkAllowCopy = New System.Windows.Forms.CheckBox()
        Me.chkAllowPrint = New System.Windows.Forms.CheckBox()
        Me.txtProfilWS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbtPouzivatWebovouSluzbu = New System.Windows.Forms.RadioButton()
        Me.rbtPouzivatTiskarnu = New System.Windows.Forms.RadioButton()
        Me.frbCara = New System.Windows.Forms.GroupBox()
        Me.btnOutputFolder = New System.Windows.Forms.Button()
        Me.chkOpenAcrobat = New System.Windows.Forms.CheckBox()
        Me.chkPDFSignature = New System.Windows.Forms.CheckBox()
        Me.chkPDFSecurity = New System.Windows.Forms.CheckBox()
        Me.chkSave = New System.Windows.Forms.CheckBox()
        Me.chkPageCompress = New System.Windows.Forms.CheckBox()
        Me.cboSecureLevel = New System.Windows.Forms.ComboBox()
        Me.cboOutputFormat602 = New System.Windows.Forms.ComboBox()
        Me.cboSaveDialog = New System.Windows.Forms.ComboBox()
        Me.lblMisto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSignCert = New System.Windows.Forms.TextBox()
        Me.txtSavePath = New System.Windows.Forms.TextBox()
        Me.txtPDFprinter = New System.Windows.Forms.TextBox()
        Me.lblSaveDialog = New System.Windows.Forms.Label()
        Me.lblDuvod = New System.Windows.Forms.Label()
        Me.lblSavePath = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseDefaultName = New System.Windows.Forms.CheckBox()
        Me.tpgUpresneni = New System.Windows.Forms.TabPage()
        Me.cboFontEmbed = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tpgMetadata = New System.Windows.Forms.TabPage()
        Me.TElSBLicenseManager1 = New SBLicenseManager.TElSBLicenseManager()
        Me.tbcNastaveniKonverze.SuspendLayout()
        Me.tpgZakladni.SuspendLayout()
        Me.pnlOutputFolder.SuspendLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbPodpis.SuspendLayout()
        Me.tpgUpresneni.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPouzit
        '
        Me.btnPouzit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPouzit.Location = New System.Drawing.Point(283, 360)
        Me.btnPouzit.Name = "btnPouzit"
        Me.btnPouzit.Size = New System.Drawing.Size(107, 28)
        Me.btnPouzit.TabIndex = 4
        Me.btnPouzit.Text = "Použít"
        Me.btnPouzit.UseVisualStyleBackColor = True
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(396, 360)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(107, 28)
        Me.btnStorno.TabIndex = 5
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(170, 360)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(107, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tbcNastaveniKonverze
        '
        Me.tbcNastaveniKonverze.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbcNastaveniKonverze.Controls.Add(Me.tpgZakladni)
        Me.tbcNastaveniKonverze.Controls.Add(Me.tpgUpresneni)
        Me.tbcNastaveniKonverze.Controls.Add(Me.tpgMetadata)
        Me.tbcNastaveniKonverze.Location = New System.Drawing.Point(2, 0)
        Me.tbcNastaveniKonverze.Name = "tbcNastaveniKonverze"
        Me.tbcNastaveniKonverze.SelectedIndex = 0
        Me.tbcNastaveniKonverze.Size = New System.Drawing.Size(501, 354)
        Me.tbcNastaveniKonverze.TabIndex = 6
        '
        'tpgZakladni
        '
        Me.tpgZakladni.Controls.Add(Me.pnlOutputFolder)
        Me.tpgZakladni.Controls.Add(Me.chkClosePrintMon)
        Me.tpgZakladni.Controls.Add(Me.lblTimeout)
        Me.tpgZakladni.Controls.Add(Me.nudTimeout)
        Me.tpgZakladni.Controls.Add(Me.cboOutputFormatCreator)
        Me.tpgZakladni.Controls.Add(Me.rbtPdfCreator)
        Me.tpgZakladni.Controls.Add(Me.Label5)
        Me.tpgZakladni.Controls.Add(Me.rbtPrint2PDF)
        Me.tpgZakladni.Controls.Add(Me.Label9)
        Me.tpgZakladni.Controls.Add(Me.Label8)
        Me.tpgZakladni.Controls.Add(Me.cboPodpisDuvod)
        Me.tpgZakladni.Controls.Add(Me.txtPodpisMisto)
        Me.tpgZakladni.Controls.Add(Me.grbPodpis)
        Me.tpgZakladni.Controls.Add(Me.chkAllowCopy)
        Me.tpgZakladni.Controls.Add(Me.chkAllowPrint)
        Me.tpgZakladni.Controls.Add(Me.txtProfilWS)
        Me.tpgZakladni.Controls.Add(Me.Label7)
        Me.tpgZakladni.Controls.Add(Me.rbtPouzivatWebovouSluzbu)
        Me.tpgZakladni.Controls.Add(Me.rbtPouzivatTiskarnu)
        Me.tpgZakladni.Controls.Add(Me.frbCara)
        Me.tpgZakladni.Controls.Add(Me.btnOutputFolder)
        Me.tpgZakladni.Controls.Add(Me.chkOpenAcrobat)
        Me.tpgZakladni.Controls.Add(Me.chkPDFSignature)
        Me.tpgZakladni.Controls.Add(Me.chkPDFSecurity)
        Me.tpgZakladni.Controls.Add(Me.chkSave)
        Me.tpgZakladni.Controls.Add(Me.chkPageCompress)
        Me.tpgZakladni.Controls.Add(Me.cboSecureLevel)
        Me.tpgZakladni.Controls.Add(Me.cboOutputFormat602)
        Me.tpgZakladni.Controls.Add(Me.cboSaveDialog)
        Me.tpgZakladni.Controls.Add(Me.lblMisto)
        Me.tpgZakladni.Controls.Add(Me.Label3)
        Me.tpgZakladni.Controls.Add(Me.txtSignCert)
        Me.tpgZakladni.Controls.Add(Me.txtSavePath)
        Me.tpgZakladni.Controls.Add(Me.txtPDFprinter)
        Me.tpgZakladni.Controls.Add(Me.lblSaveDialog)
        Me.tpgZakladni.Controls.Add(Me.lblDuvod)
        Me.tpgZakladni.Controls.Add(Me.lblSavePath)
        Me.tpgZakladni.Controls.Add(Me.Label1)
        Me.tpgZakladni.Controls.Add(Me.chkUseDefaultName)
        Me.tpgZakladni.Location = New System.Drawing.Point(4, 22)
        Me.tpgZakladni.Name = "tpgZakladni"
        Me.tpgZakladni.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgZakladni.Size = New System.Drawing.Size(493, 328)
        Me.tpgZakladni.TabIndex = 0
        Me.tpgZakladni.Text = "  Základní nastavení   "
        Me.tpgZakladni.UseVisualStyleBackColor = True
        '
        'pnlOutputFolder
        '
        Me.pnlOutputFolder.Controls.Add(Me.rbtVystupJakoZdroj)
        Me.pnlOutputFolder.Controls.Add(Me.rbtVystupSlozka)
        Me.pnlOutputFolder.Location = New System.Drawing.Point(97, 126)
        Me.pnlOutputFolder.Name = "pnlOutputFolder"
        Me.pnlOutputFolder.Size = New System.Drawing.Size(382, 28)
        Me.pnlOutputFolder.TabIndex = 48
        Me.pnlOutputFolder.Visible = False
        '
        'rbtVystupJakoZdroj
        '
        Me.rbtVystupJakoZdroj.AutoSize = True
        Me.rbtVystupJakoZdroj.Location = New System.Drawing.Point(164, 3)
        Me.rbtVystupJakoZdroj.Name = "rbtVystupJakoZdroj"
        Me.rbtVystupJakoZdroj.Size = New System.Drawing.Size(203, 17)
        Me.rbtVystupJakoZdroj.TabIndex = 1
        Me.rbtVystupJakoZdroj.Text = "ukládat do složky původního souboru"
        Me.rbtVystupJakoZdroj.UseVisualStyleBackColor = True
        '
        'rbtVystupSlozka
        '
        Me.rbtVystupSlozka.AutoSize = True
        Me.rbtVystupSlozka.Checked = True
        Me.rbtVystupSlozka.Location = New System.Drawing.Point(7, 3)
        Me.rbtVystupSlozka.Name = "rbtVystupSlozka"
        Me.rbtVystupSlozka.Size = New System.Drawing.Size(151, 17)
        Me.rbtVystupSlozka.TabIndex = 0
        Me.rbtVystupSlozka.TabStop = True
        Me.rbtVystupSlozka.Text = "ukládat do výstupní složky"
        Me.rbtVystupSlozka.UseVisualStyleBackColor = True
        '
        'chkClosePrintMon
        '
        Me.chkClosePrintMon.AutoSize = True
        Me.chkClosePrintMon.Location = New System.Drawing.Point(286, 186)
        Me.chkClosePrintMon.Name = "chkClosePrintMon"
        Me.chkClosePrintMon.Size = New System.Drawing.Size(181, 17)
        Me.chkClosePrintMon.TabIndex = 47
        Me.chkClosePrintMon.Text = "Zavírat Print Monitor po konverzi"
        Me.chkClosePrintMon.UseVisualStyleBackColor = True
        Me.chkClosePrintMon.Visible = False
        '
        'lblTimeout
        '
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Location = New System.Drawing.Point(247, 48)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(126, 13)
        Me.lblTimeout.TabIndex = 46
        Me.lblTimeout.Text = "Timeout pro konverzi [s] :"
        Me.lblTimeout.Visible = False
        '
        'nudTimeout
        '
        Me.nudTimeout.Location = New System.Drawing.Point(379, 46)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(62, 20)
        Me.nudTimeout.TabIndex = 45
        Me.nudTimeout.Value = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudTimeout.Visible = False
        '
        'cboOutputFormatCreator
        '
        Me.cboOutputFormatCreator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputFormatCreator.DropDownWidth = 134
        Me.cboOutputFormatCreator.FormattingEnabled = True
        Me.cboOutputFormatCreator.Items.AddRange(New Object() {"PDF", "PDF/A-2b", "PDF/X"})
        Me.cboOutputFormatCreator.Location = New System.Drawing.Point(105, 71)
        Me.cboOutputFormatCreator.Name = "cboOutputFormatCreator"
        Me.cboOutputFormatCreator.Size = New System.Drawing.Size(132, 21)
        Me.cboOutputFormatCreator.TabIndex = 44
        Me.cboOutputFormatCreator.Visible = False
        '
        'rbtPdfCreator
        '
        Me.rbtPdfCreator.AutoSize = True
        Me.rbtPdfCreator.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPdfCreator.Location = New System.Drawing.Point(296, 9)
        Me.rbtPdfCreator.Name = "rbtPdfCreator"
        Me.rbtPdfCreator.Size = New System.Drawing.Size(104, 21)
        Me.rbtPdfCreator.TabIndex = 43
        Me.rbtPdfCreator.Text = "PDF Creator"
        Me.rbtPdfCreator.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 17)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Pro konverzi do PDF použít:"
        '
        'rbtPrint2PDF
        '
        Me.rbtPrint2PDF.AutoSize = True
        Me.rbtPrint2PDF.Checked = True
        Me.rbtPrint2PDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPrint2PDF.Location = New System.Drawing.Point(193, 9)
        Me.rbtPrint2PDF.Name = "rbtPrint2PDF"
        Me.rbtPrint2PDF.Size = New System.Drawing.Size(99, 21)
        Me.rbtPrint2PDF.TabIndex = 41
        Me.rbtPrint2PDF.TabStop = True
        Me.rbtPrint2PDF.Text = "Print2PDF"
        Me.rbtPrint2PDF.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(8, 282)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Upozornění:"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(91, 282)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(399, 33)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Tato nastavení se ukládají v aktuálním uživatelském profilu; nastavení je tedy nu" & _
            "tno provést na všech stanicích, na kterých se bude provádět konverze do PDF)"
        '
        'cboPodpisDuvod
        '
        Me.cboPodpisDuvod.Enabled = False
        Me.cboPodpisDuvod.FormattingEnabled = True
        Me.cboPodpisDuvod.Items.AddRange(New Object() {" ", "Schvaluji tento dokument", "Prohlédl jsem tento dokument", "Jsem autorem tohoto dokumentu", "Potvrzuji správnost a úplnost tohoto dokumentu", "Souhlasím s určenými podmínkami připojením mého podpisu k tomuto dokumentu", "Souhlasím s určením částí tohoto dokumentu"})
        Me.cboPodpisDuvod.Location = New System.Drawing.Point(660, 217)
        Me.cboPodpisDuvod.Name = "cboPodpisDuvod"
        Me.cboPodpisDuvod.Size = New System.Drawing.Size(374, 21)
        Me.cboPodpisDuvod.TabIndex = 13
        '
        'txtPodpisMisto
        '
        Me.txtPodpisMisto.Enabled = False
        Me.txtPodpisMisto.Location = New System.Drawing.Point(660, 191)
        Me.txtPodpisMisto.Name = "txtPodpisMisto"
        Me.txtPodpisMisto.Size = New System.Drawing.Size(374, 20)
        Me.txtPodpisMisto.TabIndex = 12
        '
        'grbPodpis
        '
        Me.grbPodpis.Controls.Add(Me.rbtPodpisSecureBB)
        Me.grbPodpis.Controls.Add(Me.rbtPodpisPrint2PDF)
        Me.grbPodpis.Controls.Add(Me.rbtPodpisNe)
        Me.grbPodpis.Controls.Add(Me.lblSignCert)
        Me.grbPodpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.grbPodpis.Location = New System.Drawing.Point(9, 186)
        Me.grbPodpis.Name = "grbPodpis"
        Me.grbPodpis.Size = New System.Drawing.Size(470, 90)
        Me.grbPodpis.TabIndex = 11
        Me.grbPodpis.TabStop = False
        Me.grbPodpis.Text = "Možnosti elektronického podpisu"
        '
        'rbtPodpisSecureBB
        '
        Me.rbtPodpisSecureBB.AutoSize = True
        Me.rbtPodpisSecureBB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPodpisSecureBB.Location = New System.Drawing.Point(16, 65)
        Me.rbtPodpisSecureBB.Name = "rbtPodpisSecureBB"
        Me.rbtPodpisSecureBB.Size = New System.Drawing.Size(221, 17)
        Me.rbtPodpisSecureBB.TabIndex = 2
        Me.rbtPodpisSecureBB.Text = "Podepisovat komponentou PDFBlackBox"
        Me.rbtPodpisSecureBB.UseVisualStyleBackColor = True
        '
        'rbtPodpisPrint2PDF
        '
        Me.rbtPodpisPrint2PDF.AutoSize = True
        Me.rbtPodpisPrint2PDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPodpisPrint2PDF.Location = New System.Drawing.Point(16, 42)
        Me.rbtPodpisPrint2PDF.Name = "rbtPodpisPrint2PDF"
        Me.rbtPodpisPrint2PDF.Size = New System.Drawing.Size(203, 17)
        Me.rbtPodpisPrint2PDF.TabIndex = 1
        Me.rbtPodpisPrint2PDF.Text = "Podepisovat komponentou Print2PDF"
        Me.rbtPodpisPrint2PDF.UseVisualStyleBackColor = True
        '
        'rbtPodpisNe
        '
        Me.rbtPodpisNe.AutoSize = True
        Me.rbtPodpisNe.Checked = True
        Me.rbtPodpisNe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPodpisNe.Location = New System.Drawing.Point(16, 19)
        Me.rbtPodpisNe.Name = "rbtPodpisNe"
        Me.rbtPodpisNe.Size = New System.Drawing.Size(226, 17)
        Me.rbtPodpisNe.TabIndex = 0
        Me.rbtPodpisNe.TabStop = True
        Me.rbtPodpisNe.Text = "Vůbec nepodepisovat při konverzi do PDF"
        Me.rbtPodpisNe.UseVisualStyleBackColor = True
        '
        'lblSignCert
        '
        Me.lblSignCert.AutoSize = True
        Me.lblSignCert.Location = New System.Drawing.Point(278, 21)
        Me.lblSignCert.Name = "lblSignCert"
        Me.lblSignCert.Size = New System.Drawing.Size(180, 13)
        Me.lblSignCert.TabIndex = 0
        Me.lblSignCert.Text = "Jméno cetifikátu z úložiště Windows:"
        Me.lblSignCert.Visible = False
        '
        'chkAllowCopy
        '
        Me.chkAllowCopy.AutoSize = True
        Me.chkAllowCopy.Location = New System.Drawing.Point(339, 158)
        Me.chkAllowCopy.Name = "chkAllowCopy"
        Me.chkAllowCopy.Size = New System.Drawing.Size(151, 17)
        Me.chkAllowCopy.TabIndex = 10
        Me.chkAllowCopy.Text = "povolit kopírování obsahu"
        Me.chkAllowCopy.UseVisualStyleBackColor = True
        '
        'chkAllowPrint
        '
        Me.chkAllowPrint.AutoSize = True
        Me.chkAllowPrint.Location = New System.Drawing.Point(265, 158)
        Me.chkAllowPrint.Name = "chkAllowPrint"
        Me.chkAllowPrint.Size = New System.Drawing.Size(76, 17)
        Me.chkAllowPrint.TabIndex = 9
        Me.chkAllowPrint.Text = "povolit tisk"
        Me.chkAllowPrint.UseVisualStyleBackColor = True
        '
        'txtProfilWS
        '
        Me.txtProfilWS.Location = New System.Drawing.Point(677, 52)
        Me.txtProfilWS.Name = "txtProfilWS"
        Me.txtProfilWS.Size = New System.Drawing.Size(143, 20)
        Me.txtProfilWS.TabIndex = 8
        Me.txtProfilWS.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(641, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Profil:"
        Me.Label7.Visible = False
        '
        'rbtPouzivatWebovouSluzbu
        '
        Me.rbtPouzivatWebovouSluzbu.AutoSize = True
        Me.rbtPouzivatWebovouSluzbu.Enabled = False
        Me.rbtPouzivatWebovouSluzbu.Location = New System.Drawing.Point(677, 123)
        Me.rbtPouzivatWebovouSluzbu.Name = "rbtPouzivatWebovouSluzbu"
        Me.rbtPouzivatWebovouSluzbu.Size = New System.Drawing.Size(147, 17)
        Me.rbtPouzivatWebovouSluzbu.TabIndex = 6
        Me.rbtPouzivatWebovouSluzbu.Text = "používat webovou službu"
        Me.rbtPouzivatWebovouSluzbu.UseVisualStyleBackColor = True
        '
        'rbtPouzivatTiskarnu
        '
        Me.rbtPouzivatTiskarnu.AutoSize = True
        Me.rbtPouzivatTiskarnu.Location = New System.Drawing.Point(677, 100)
        Me.rbtPouzivatTiskarnu.Name = "rbtPouzivatTiskarnu"
        Me.rbtPouzivatTiskarnu.Size = New System.Drawing.Size(107, 17)
        Me.rbtPouzivatTiskarnu.TabIndex = 6
        Me.rbtPouzivatTiskarnu.Text = "používat tiskárnu"
        Me.rbtPouzivatTiskarnu.UseVisualStyleBackColor = True
        '
        'frbCara
        '
        Me.frbCara.Location = New System.Drawing.Point(9, 34)
        Me.frbCara.Name = "frbCara"
        Me.frbCara.Size = New System.Drawing.Size(470, 3)
        Me.frbCara.TabIndex = 5
        Me.frbCara.TabStop = False
        '
        'btnOutputFolder
        '
        Me.btnOutputFolder.Location = New System.Drawing.Point(451, 99)
        Me.btnOutputFolder.Name = "btnOutputFolder"
        Me.btnOutputFolder.Size = New System.Drawing.Size(28, 22)
        Me.btnOutputFolder.TabIndex = 4
        Me.btnOutputFolder.Text = "..."
        Me.btnOutputFolder.UseVisualStyleBackColor = True
        '
        'chkOpenAcrobat
        '
        Me.chkOpenAcrobat.AutoSize = True
        Me.chkOpenAcrobat.Location = New System.Drawing.Point(349, 74)
        Me.chkOpenAcrobat.Name = "chkOpenAcrobat"
        Me.chkOpenAcrobat.Size = New System.Drawing.Size(118, 17)
        Me.chkOpenAcrobat.TabIndex = 3
        Me.chkOpenAcrobat.Text = "Otevřít po konverzi"
        Me.chkOpenAcrobat.UseVisualStyleBackColor = True
        '
        'chkPDFSignature
        '
        Me.chkPDFSignature.AutoSize = True
        Me.chkPDFSignature.Location = New System.Drawing.Point(566, 285)
        Me.chkPDFSignature.Name = "chkPDFSignature"
        Me.chkPDFSignature.Size = New System.Drawing.Size(91, 17)
        Me.chkPDFSignature.TabIndex = 3
        Me.chkPDFSignature.Text = "Použít podpis"
        Me.chkPDFSignature.UseVisualStyleBackColor = True
        '
        'chkPDFSecurity
        '
        Me.chkPDFSecurity.AutoSize = True
        Me.chkPDFSecurity.Location = New System.Drawing.Point(9, 158)
        Me.chkPDFSecurity.Name = "chkPDFSecurity"
        Me.chkPDFSecurity.Size = New System.Drawing.Size(146, 17)
        Me.chkPDFSecurity.TabIndex = 3
        Me.chkPDFSecurity.Text = "Použít zabezpečení PDF"
        Me.chkPDFSecurity.UseVisualStyleBackColor = True
        '
        'chkSave
        '
        Me.chkSave.AutoSize = True
        Me.chkSave.Checked = True
        Me.chkSave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSave.Location = New System.Drawing.Point(677, 34)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(119, 17)
        Me.chkSave.TabIndex = 3
        Me.chkSave.Text = "Ukládat do souboru"
        Me.chkSave.UseVisualStyleBackColor = True
        Me.chkSave.Visible = False
        '
        'chkPageCompress
        '
        Me.chkPageCompress.AutoSize = True
        Me.chkPageCompress.Location = New System.Drawing.Point(250, 75)
        Me.chkPageCompress.Name = "chkPageCompress"
        Me.chkPageCompress.Size = New System.Drawing.Size(87, 17)
        Me.chkPageCompress.TabIndex = 3
        Me.chkPageCompress.Text = "Komprimovat"
        Me.chkPageCompress.UseVisualStyleBackColor = True
        '
        'cboSecureLevel
        '
        Me.cboSecureLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecureLevel.FormattingEnabled = True
        Me.cboSecureLevel.Items.AddRange(New Object() {"40 bitová RC4", "128 bitová RC4"})
        Me.cboSecureLevel.Location = New System.Drawing.Point(161, 156)
        Me.cboSecureLevel.Name = "cboSecureLevel"
        Me.cboSecureLevel.Size = New System.Drawing.Size(98, 21)
        Me.cboSecureLevel.TabIndex = 2
        '
        'cboOutputFormat602
        '
        Me.cboOutputFormat602.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputFormat602.FormattingEnabled = True
        Me.cboOutputFormat602.Items.AddRange(New Object() {"Standard PDF", "PDF/A Acrobat 7", "PDF/A Acrobat 8"})
        Me.cboOutputFormat602.Location = New System.Drawing.Point(105, 72)
        Me.cboOutputFormat602.Name = "cboOutputFormat602"
        Me.cboOutputFormat602.Size = New System.Drawing.Size(134, 21)
        Me.cboOutputFormat602.TabIndex = 2
        '
        'cboSaveDialog
        '
        Me.cboSaveDialog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSaveDialog.FormattingEnabled = True
        Me.cboSaveDialog.Items.AddRange(New Object() {"Nezobrazovat", "Základní", "Střední", "Úplný"})
        Me.cboSaveDialog.Location = New System.Drawing.Point(349, 45)
        Me.cboSaveDialog.Name = "cboSaveDialog"
        Me.cboSaveDialog.Size = New System.Drawing.Size(130, 21)
        Me.cboSaveDialog.TabIndex = 2
        '
        'lblMisto
        '
        Me.lblMisto.AutoSize = True
        Me.lblMisto.Enabled = False
        Me.lblMisto.Location = New System.Drawing.Point(561, 194)
        Me.lblMisto.Name = "lblMisto"
        Me.lblMisto.Size = New System.Drawing.Size(95, 13)
        Me.lblMisto.TabIndex = 0
        Me.lblMisto.Text = "Místo vzniku dok.:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Výstupní formát:"
        '
        'txtSignCert
        '
        Me.txtSignCert.Location = New System.Drawing.Point(660, 247)
        Me.txtSignCert.Name = "txtSignCert"
        Me.txtSignCert.Size = New System.Drawing.Size(188, 20)
        Me.txtSignCert.TabIndex = 1
        '
        'txtSavePath
        '
        Me.txtSavePath.Location = New System.Drawing.Point(105, 99)
        Me.txtSavePath.Name = "txtSavePath"
        Me.txtSavePath.Size = New System.Drawing.Size(340, 20)
        Me.txtSavePath.TabIndex = 1
        '
        'txtPDFprinter
        '
        Me.txtPDFprinter.Location = New System.Drawing.Point(105, 46)
        Me.txtPDFprinter.Name = "txtPDFprinter"
        Me.txtPDFprinter.Size = New System.Drawing.Size(134, 20)
        Me.txtPDFprinter.TabIndex = 1
        '
        'lblSaveDialog
        '
        Me.lblSaveDialog.AutoSize = True
        Me.lblSaveDialog.Location = New System.Drawing.Point(247, 49)
        Me.lblSaveDialog.Name = "lblSaveDialog"
        Me.lblSaveDialog.Size = New System.Drawing.Size(96, 13)
        Me.lblSaveDialog.TabIndex = 0
        Me.lblSaveDialog.Text = "Dialog pro uložení:"
        '
        'lblDuvod
        '
        Me.lblDuvod.AutoSize = True
        Me.lblDuvod.Enabled = False
        Me.lblDuvod.Location = New System.Drawing.Point(561, 220)
        Me.lblDuvod.Name = "lblDuvod"
        Me.lblDuvod.Size = New System.Drawing.Size(96, 13)
        Me.lblDuvod.TabIndex = 0
        Me.lblDuvod.Text = "Důvod podepsání:"
        '
        'lblSavePath
        '
        Me.lblSavePath.AutoSize = True
        Me.lblSavePath.Location = New System.Drawing.Point(6, 102)
        Me.lblSavePath.Name = "lblSavePath"
        Me.lblSavePath.Size = New System.Drawing.Size(85, 13)
        Me.lblSavePath.TabIndex = 0
        Me.lblSavePath.Text = "Výstupní složka:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tiskárna pro PDF:"
        '
        'chkUseDefaultName
        '
        Me.chkUseDefaultName.AutoSize = True
        Me.chkUseDefaultName.Location = New System.Drawing.Point(660, 77)
        Me.chkUseDefaultName.Name = "chkUseDefaultName"
        Me.chkUseDefaultName.Size = New System.Drawing.Size(170, 17)
        Me.chkUseDefaultName.TabIndex = 3
        Me.chkUseDefaultName.Text = "Použít výchozí jméno souboru"
        Me.chkUseDefaultName.UseVisualStyleBackColor = True
        Me.chkUseDefaultName.Visible = False
        '
        'tpgUpresneni
        '
        Me.tpgUpresneni.Controls.Add(Me.cboFontEmbed)
        Me.tpgUpresneni.Controls.Add(Me.Label6)
        Me.tpgUpresneni.Location = New System.Drawing.Point(4, 22)
        Me.tpgUpresneni.Name = "tpgUpresneni"
        Me.tpgUpresneni.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgUpresneni.Size = New System.Drawing.Size(493, 367)
        Me.tpgUpresneni.TabIndex = 1
        Me.tpgUpresneni.Text = "      Upřesnění       "
        Me.tpgUpresneni.UseVisualStyleBackColor = True
        '
        'cboFontEmbed
        '
        Me.cboFontEmbed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontEmbed.FormattingEnabled = True
        Me.cboFontEmbed.Items.AddRange(New Object() {"Nezobrazovat", "Základní", "Střední", "Úplný"})
        Me.cboFontEmbed.Location = New System.Drawing.Point(127, 30)
        Me.cboFontEmbed.Name = "cboFontEmbed"
        Me.cboFontEmbed.Size = New System.Drawing.Size(121, 21)
        Me.cboFontEmbed.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Vložení fontů:"
        '
        'tpgMetadata
        '
        Me.tpgMetadata.Location = New System.Drawing.Point(4, 22)
        Me.tpgMetadata.Name = "tpgMetadata"
        Me.tpgMetadata.Size = New System.Drawing.Size(493, 367)
        Me.tpgMetadata.TabIndex = 2
        Me.tpgMetadata.Text = "Metadata dokumentu"
        Me.tpgMetadata.UseVisualStyleBackColor = True
        '
        'TElSBLicenseManager1
        '
        Me.TElSBLicenseManager1.LicenseKey = resources.GetString("TElSBLicenseManager1.LicenseKey")
        Me.TElSBLicenseManager1.LicenseKeyFile = ""
        Me.TElSBLicenseManager1.RegistryKey = Nothing
        Me.TElSBLicenseManager1.Tag = Nothing
        '
        'frmKonfigurace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnStorno
        Me.ClientSize = New System.Drawing.Size(506, 391)
        Me.Controls.Add(Me.tbcNastaveniKonverze)
        Me.Controls.Add(Me.btnPouzit)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKonfigurace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PDF Maker - Nastavení"
        Me.tbcNastaveniKonverze.ResumeLayout(False)
        Me.tpgZakladni.ResumeLayout(False)
        Me.tpgZakladni.PerformLayout()
        Me.pnlOutputFolder.ResumeLayout(False)
        Me.pnlOutputFolder.PerformLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbPodpis.ResumeLayout(False)
        Me.grbPodpis.PerformLayout()
        Me.tpgUpresneni.ResumeLayout(False)
        Me.tpgUpresneni.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPouzit As System.Windows.Forms.Button
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tbcNastaveniKonverze As System.Windows.Forms.TabControl
    Friend WithEvents tpgZakladni As System.Windows.Forms.TabPage
    Friend WithEvents tpgUpresneni As System.Windows.Forms.TabPage
    Friend WithEvents txtPDFprinter As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSaveDialog As System.Windows.Forms.ComboBox
    Friend WithEvents lblSaveDialog As System.Windows.Forms.Label
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents chkPageCompress As System.Windows.Forms.CheckBox
    Friend WithEvents cboOutputFormat602 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkOpenAcrobat As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseDefaultName As System.Windows.Forms.CheckBox
    Friend WithEvents txtSignCert As System.Windows.Forms.TextBox
    Friend WithEvents txtSavePath As System.Windows.Forms.TextBox
    Friend WithEvents lblSignCert As System.Windows.Forms.Label
    Friend WithEvents lblSavePath As System.Windows.Forms.Label
    Friend WithEvents tpgMetadata As System.Windows.Forms.TabPage
    Friend WithEvents cboFontEmbed As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOutputFolder As System.Windows.Forms.Button
    Friend WithEvents chkPDFSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents cboSecureLevel As System.Windows.Forms.ComboBox
    Friend WithEvents chkPDFSignature As System.Windows.Forms.CheckBox
    Friend WithEvents frbCara As System.Windows.Forms.GroupBox
    Friend WithEvents rbtPouzivatWebovouSluzbu As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPouzivatTiskarnu As System.Windows.Forms.RadioButton
    Friend WithEvents txtProfilWS As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkAllowCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowPrint As System.Windows.Forms.CheckBox
    Friend WithEvents txtPodpisMisto As System.Windows.Forms.TextBox
    Friend WithEvents grbPodpis As System.Windows.Forms.GroupBox
    Friend WithEvents cboPodpisDuvod As System.Windows.Forms.ComboBox
    Friend WithEvents lblMisto As System.Windows.Forms.Label
    Friend WithEvents lblDuvod As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rbtPdfCreator As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbtPrint2PDF As System.Windows.Forms.RadioButton
    Friend WithEvents TElSBLicenseManager1 As SBLicenseManager.TElSBLicenseManager
    Friend WithEvents rbtPodpisSecureBB As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPodpisPrint2PDF As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPodpisNe As System.Windows.Forms.RadioButton
    Friend WithEvents cboOutputFormatCreator As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents nudTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkClosePrintMon As System.Windows.Forms.CheckBox
    Friend WithEvents pnlOutputFolder As System.Windows.Forms.Panel
    Friend WithEvents rbtVystupJakoZdroj As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVystupSlozka As System.Windows.Forms.RadioButton
End Class
