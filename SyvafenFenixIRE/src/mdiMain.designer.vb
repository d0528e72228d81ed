Partial Class mdiMain
    Inherits Syvafen.Fenix.SpolecneKlient.mdiPredek

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiVybratMajitele = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiInfoOMajiteli = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.meiEkonomickeSubjekty = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiDluzniciPohledavek = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiPredplatiteleNotifikaci = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiPredplatiteleProLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiSledovaneSubjekty = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiOvereniSubjektu = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiAktualizaceDatZISIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.meiUlohaRestart = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ČíselníkyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiCiselnikUdalostiISIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.meiStavyKonkursu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiEvidenceUdalosti = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiAutoOverovani = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiWebovaAplikaceISIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListaOtevrenychOken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowAktivniPozadi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetAktivniPozadi = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiNastrojeNastaveni = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.meiSystemoveInformace = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VšeMinimalizovatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VšeObnovitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GDPRMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAgendovyList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTiskAgendovehoListu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DokumentaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiUzivatelskaPrirucka = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiInsolvencniZakonNaWebu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiHelpObsah = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiHelpIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiHelpNovinky = New System.Windows.Forms.ToolStripMenuItem()
        Me.meiAktualizaceNaWebu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.meiHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFenixInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tsbEkonomickeSubjekty = New System.Windows.Forms.ToolStripButton()
        Me.tsbDluzniciPohledavek = New System.Windows.Forms.ToolStripButton()
        Me.tsbPredplatiteleNotifikaci = New System.Windows.Forms.ToolStripButton()
        Me.tsbPredplatiteleProLogin = New System.Windows.Forms.ToolStripButton()
        Me.tsbSledovaneSubjekty = New System.Windows.Forms.ToolStripButton()
        Me.tsbOvereniSubjektu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbStavyKonkursu = New System.Windows.Forms.ToolStripButton()
        Me.tssOddelovac1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSeznamUdalosti = New System.Windows.Forms.ToolStripButton()
        Me.tsbAutoOverovani = New System.Windows.Forms.ToolStripButton()
        Me.tspWebovaAplikaceISIR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbListaOtevrenychOken = New System.Windows.Forms.ToolStripButton()
        Me.tssOddelovac2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNastaveni = New System.Windows.Forms.ToolStripButton()
        Me.tspSystemoveInformace = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbWinUsporadat = New System.Windows.Forms.ToolStripButton()
        Me.tsbWinMinimalizovat = New System.Windows.Forms.ToolStripButton()
        Me.tsbWinObnovit = New System.Windows.Forms.ToolStripButton()
        Me.tsbWinZavritVse = New System.Windows.Forms.ToolStripButton()
        Me.tssOddelovac3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowAktivniPozadi = New System.Windows.Forms.ToolStripButton()
        Me.tsbDokumentace = New System.Windows.Forms.ToolStripButton()
        Me.tspInsolvencniZakonNaWebu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelpObsah = New System.Windows.Forms.ToolStripButton()
        Me.tsbInfoOApl = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssVerze = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssObdobiUCA = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssUzivatel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssServerDb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssDatum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssCas = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrTimerCas = New System.Windows.Forms.Timer(Me.components)
        Me.hlpProvider = New System.Windows.Forms.HelpProvider()
        Me.cmsMenuOpenedWins = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFormAktivovat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormMinimalizovat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormObnovit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormMaximalizovat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFormZavrit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormZavritVse = New System.Windows.Forms.ToolStripMenuItem()
        Me.imlIkony = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrTimerDashboard = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripMenuBtns = New System.Windows.Forms.ToolStrip()
        Me.tsbMnuEkonomickeSubjekty = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuDluzniciPohledavek = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuPredplatiteleNotifikaci = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuPredplatiteleProLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuSledovaneSubjekty = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuOvereniSubjektu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuStavyKonkursu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuSeznamUdalosti = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuAutoOverovani = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMnuWebovaAplikaceISIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuListaOtevrenychOken = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuNastaveni = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMnuSystemoveInformace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuWinUsporadat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuWinMinimalizovat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuWinObnovit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuWinZavritVse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuShowAktivniPozadi = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuDokumentace = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspMnuInsolvencniZakonNaWebu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMnuHelpObsah = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuInfoOApl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tspOpenedWins = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.cmsMenuOpenedWins.SuspendLayout()
        Me.ToolStripMenuBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ČíselníkyToolStripMenuItem, Me.ToolsMenu, Me.WindowsMenu, Me.GDPRMenu, Me.DokumentaceToolStripMenuItem, Me.HelpMenu, Me.mnuFenixInfo})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(949, 33)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.meiVybratMajitele, Me.meiInfoOMajiteli, Me.ToolStripSeparator5, Me.meiEkonomickeSubjekty, Me.meiDluzniciPohledavek, Me.meiPredplatiteleNotifikaci, Me.meiPredplatiteleProLogin, Me.meiSledovaneSubjekty, Me.meiOvereniSubjektu, Me.meiAktualizaceDatZISIR, Me.ToolStripMenuItem1, Me.meiUlohaRestart, Me.meiExit})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(74, 29)
        Me.FileMenu.Text = "Úlo&ha"
        '
        'meiVybratMajitele
        '
        Me.meiVybratMajitele.Name = "meiVybratMajitele"
        Me.meiVybratMajitele.Size = New System.Drawing.Size(373, 34)
        Me.meiVybratMajitele.Text = "&Vybrat majitele"
        Me.meiVybratMajitele.Visible = False
        '
        'meiInfoOMajiteli
        '
        Me.meiInfoOMajiteli.Name = "meiInfoOMajiteli"
        Me.meiInfoOMajiteli.Size = New System.Drawing.Size(373, 34)
        Me.meiInfoOMajiteli.Text = "&Info o majiteli"
        Me.meiInfoOMajiteli.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(370, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'meiEkonomickeSubjekty
        '
        Me.meiEkonomickeSubjekty.Image = My.Resources.Resources.Book_StackOfReportsHS
        Me.meiEkonomickeSubjekty.Name = "meiEkonomickeSubjekty"
        Me.meiEkonomickeSubjekty.Size = New System.Drawing.Size(373, 34)
        Me.meiEkonomickeSubjekty.Text = "Ekonomické subjekty"
        '
        'meiDluzniciPohledavek
        '
        Me.meiDluzniciPohledavek.Image = My.Resources.Resources.Dluznik_32
        Me.meiDluzniciPohledavek.Name = "meiDluzniciPohledavek"
        Me.meiDluzniciPohledavek.Size = New System.Drawing.Size(373, 34)
        Me.meiDluzniciPohledavek.Text = "&Plátci pohledávek"
        '
        'meiPredplatiteleNotifikaci
        '
        Me.meiPredplatiteleNotifikaci.Image = My.Resources.Resources.predplatitele_notifikaci_16
        Me.meiPredplatiteleNotifikaci.Name = "meiPredplatiteleNotifikaci"
        Me.meiPredplatiteleNotifikaci.Size = New System.Drawing.Size(373, 34)
        Me.meiPredplatiteleNotifikaci.Text = "Předplatitelé notifikací"
        '
        'meiPredplatiteleProLogin
        '
        Me.meiPredplatiteleProLogin.Image = My.Resources.Resources.user_female_olive_green
        Me.meiPredplatiteleProLogin.Name = "meiPredplatiteleProLogin"
        Me.meiPredplatiteleProLogin.Size = New System.Drawing.Size(373, 34)
        Me.meiPredplatiteleProLogin.Text = "Předplatitelé pro &uživatele"
        '
        'meiSledovaneSubjekty
        '
        Me.meiSledovaneSubjekty.Image = My.Resources.Resources.sledovane_subjekty_16
        Me.meiSledovaneSubjekty.Name = "meiSledovaneSubjekty"
        Me.meiSledovaneSubjekty.Size = New System.Drawing.Size(373, 34)
        Me.meiSledovaneSubjekty.Text = "Sledované subjekty"
        '
        'meiOvereniSubjektu
        '
        Me.meiOvereniSubjektu.Image = My.Resources.Resources.Overeni_subjektu_16
        Me.meiOvereniSubjektu.Name = "meiOvereniSubjektu"
        Me.meiOvereniSubjektu.Size = New System.Drawing.Size(373, 34)
        Me.meiOvereniSubjektu.Text = "Ověření neevidovaného subjektu"
        '
        'meiAktualizaceDatZISIR
        '
        Me.meiAktualizaceDatZISIR.Name = "meiAktualizaceDatZISIR"
        Me.meiAktualizaceDatZISIR.Size = New System.Drawing.Size(373, 34)
        Me.meiAktualizaceDatZISIR.Text = "Aktualizace dat z ISIR"
        Me.meiAktualizaceDatZISIR.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(370, 6)
        '
        'meiUlohaRestart
        '
        Me.meiUlohaRestart.Image = My.Resources.Resources.Restart
        Me.meiUlohaRestart.Name = "meiUlohaRestart"
        Me.meiUlohaRestart.Size = New System.Drawing.Size(373, 34)
        Me.meiUlohaRestart.Text = "&Restartovat úlohu"
        Me.meiUlohaRestart.Visible = False
        '
        'meiExit
        '
        Me.meiExit.Image = My.Resources.Resources.Konec
        Me.meiExit.Name = "meiExit"
        Me.meiExit.Size = New System.Drawing.Size(373, 34)
        Me.meiExit.Text = "U&končit úlohu"
        '
        'ČíselníkyToolStripMenuItem
        '
        Me.ČíselníkyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.meiCiselnikUdalostiISIR, Me.ToolStripMenuItem2, Me.meiStavyKonkursu})
        Me.ČíselníkyToolStripMenuItem.Name = "ČíselníkyToolStripMenuItem"
        Me.ČíselníkyToolStripMenuItem.Size = New System.Drawing.Size(96, 29)
        Me.ČíselníkyToolStripMenuItem.Text = "Číse&lníky"
        '
        'meiCiselnikUdalostiISIR
        '
        Me.meiCiselnikUdalostiISIR.Enabled = False
        Me.meiCiselnikUdalostiISIR.Name = "meiCiselnikUdalostiISIR"
        Me.meiCiselnikUdalostiISIR.Size = New System.Drawing.Size(277, 34)
        Me.meiCiselnikUdalostiISIR.Text = "Číselník událostí ISIR"
        Me.meiCiselnikUdalostiISIR.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(274, 6)
        Me.ToolStripMenuItem2.Visible = False
        '
        'meiStavyKonkursu
        '
        Me.meiStavyKonkursu.Image = My.Resources.Resources.StavKonkursu
        Me.meiStavyKonkursu.Name = "meiStavyKonkursu"
        Me.meiStavyKonkursu.Size = New System.Drawing.Size(277, 34)
        Me.meiStavyKonkursu.Text = "Stavy konkursu"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.meiEvidenceUdalosti, Me.meiAutoOverovani, Me.meiWebovaAplikaceISIR, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.meiNastrojeNastaveni, Me.ToolStripMenuItem6, Me.meiSystemoveInformace})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(94, 29)
        Me.ToolsMenu.Text = "Nástro&je"
        '
        'meiEvidenceUdalosti
        '
        Me.meiEvidenceUdalosti.Image = My.Resources.Resources.SeznamUdalosti
        Me.meiEvidenceUdalosti.Name = "meiEvidenceUdalosti"
        Me.meiEvidenceUdalosti.Size = New System.Drawing.Size(297, 34)
        Me.meiEvidenceUdalosti.Text = "Evidence &událostí"
        '
        'meiAutoOverovani
        '
        Me.meiAutoOverovani.Image = My.Resources.Resources.clock
        Me.meiAutoOverovani.Name = "meiAutoOverovani"
        Me.meiAutoOverovani.Size = New System.Drawing.Size(297, 34)
        Me.meiAutoOverovani.Text = "&Automatické ověřování"
        '
        'meiWebovaAplikaceISIR
        '
        Me.meiWebovaAplikaceISIR.Image = My.Resources.Resources.Web
        Me.meiWebovaAplikaceISIR.Name = "meiWebovaAplikaceISIR"
        Me.meiWebovaAplikaceISIR.Size = New System.Drawing.Size(297, 34)
        Me.meiWebovaAplikaceISIR.Text = "&Webová aplikace ISIR"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(294, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowToolbar, Me.mnuShowStatus, Me.mnuListaOtevrenychOken, Me.mnuShowAktivniPozadi, Me.mnuSetAktivniPozadi})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(297, 34)
        Me.ToolStripMenuItem4.Text = "&Zobrazit"
        '
        'mnuShowToolbar
        '
        Me.mnuShowToolbar.Checked = True
        Me.mnuShowToolbar.CheckOnClick = True
        Me.mnuShowToolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowToolbar.Name = "mnuShowToolbar"
        Me.mnuShowToolbar.Size = New System.Drawing.Size(433, 34)
        Me.mnuShowToolbar.Text = "&Toolbar"
        '
        'mnuShowStatus
        '
        Me.mnuShowStatus.Checked = True
        Me.mnuShowStatus.CheckOnClick = True
        Me.mnuShowStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowStatus.Name = "mnuShowStatus"
        Me.mnuShowStatus.Size = New System.Drawing.Size(433, 34)
        Me.mnuShowStatus.Text = "&Status Bar"
        '
        'mnuListaOtevrenychOken
        '
        Me.mnuListaOtevrenychOken.CheckOnClick = True
        Me.mnuListaOtevrenychOken.Name = "mnuListaOtevrenychOken"
        Me.mnuListaOtevrenychOken.Size = New System.Drawing.Size(433, 34)
        Me.mnuListaOtevrenychOken.Text = "&Lišta otevřených oken"
        '
        'mnuShowAktivniPozadi
        '
        Me.mnuShowAktivniPozadi.Checked = True
        Me.mnuShowAktivniPozadi.CheckOnClick = True
        Me.mnuShowAktivniPozadi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowAktivniPozadi.Name = "mnuShowAktivniPozadi"
        Me.mnuShowAktivniPozadi.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuShowAktivniPozadi.Size = New System.Drawing.Size(433, 34)
        Me.mnuShowAktivniPozadi.Text = "Aktivní plocha"
        '
        'mnuSetAktivniPozadi
        '
        Me.mnuSetAktivniPozadi.Image = My.Resources.Resources.NastaveniPozadiPlochy1
        Me.mnuSetAktivniPozadi.Name = "mnuSetAktivniPozadi"
        Me.mnuSetAktivniPozadi.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuSetAktivniPozadi.Size = New System.Drawing.Size(433, 34)
        Me.mnuSetAktivniPozadi.Text = "Nastavení aktivní plochy"
        '
        'meiNastrojeNastaveni
        '
        Me.meiNastrojeNastaveni.Image = My.Resources.Resources.Nastaveni
        Me.meiNastrojeNastaveni.Name = "meiNastrojeNastaveni"
        Me.meiNastrojeNastaveni.Size = New System.Drawing.Size(297, 34)
        Me.meiNastrojeNastaveni.Text = "&Nastavení"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(294, 6)
        '
        'meiSystemoveInformace
        '
        Me.meiSystemoveInformace.Image = My.Resources.Resources.System
        Me.meiSystemoveInformace.Name = "meiSystemoveInformace"
        Me.meiSystemoveInformace.Size = New System.Drawing.Size(297, 34)
        Me.meiSystemoveInformace.Text = "&Systémové informace"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.VšeMinimalizovatToolStripMenuItem, Me.VšeObnovitToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(70, 29)
        Me.WindowsMenu.Text = "&Okna"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Image = My.Resources.Resources.WUsporadat
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(256, 34)
        Me.CascadeToolStripMenuItem.Text = "&Uspořádat"
        '
        'VšeMinimalizovatToolStripMenuItem
        '
        Me.VšeMinimalizovatToolStripMenuItem.Image = My.Resources.Resources.WMinimalizovatVse
        Me.VšeMinimalizovatToolStripMenuItem.Name = "VšeMinimalizovatToolStripMenuItem"
        Me.VšeMinimalizovatToolStripMenuItem.Size = New System.Drawing.Size(256, 34)
        Me.VšeMinimalizovatToolStripMenuItem.Text = "Vše &minimalizovat"
        '
        'VšeObnovitToolStripMenuItem
        '
        Me.VšeObnovitToolStripMenuItem.Image = My.Resources.Resources.WObnovit
        Me.VšeObnovitToolStripMenuItem.Name = "VšeObnovitToolStripMenuItem"
        Me.VšeObnovitToolStripMenuItem.Size = New System.Drawing.Size(256, 34)
        Me.VšeObnovitToolStripMenuItem.Text = "Vše &obnovit"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Image = My.Resources.Resources.WZavritVse
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(256, 34)
        Me.CloseAllToolStripMenuItem.Text = "Vše &zavřít"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(256, 34)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        Me.ArrangeIconsToolStripMenuItem.Visible = False
        '
        'GDPRMenu
        '
        Me.GDPRMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAgendovyList, Me.mnuTiskAgendovehoListu})
        Me.GDPRMenu.Name = "GDPRMenu"
        Me.GDPRMenu.Size = New System.Drawing.Size(74, 29)
        Me.GDPRMenu.Text = "GDPR"
        Me.GDPRMenu.Visible = False
        '
        'mnuAgendovyList
        '
        Me.mnuAgendovyList.Name = "mnuAgendovyList"
        Me.mnuAgendovyList.Size = New System.Drawing.Size(303, 34)
        Me.mnuAgendovyList.Text = "Agendový list ..."
        '
        'mnuTiskAgendovehoListu
        '
        Me.mnuTiskAgendovehoListu.Name = "mnuTiskAgendovehoListu"
        Me.mnuTiskAgendovehoListu.Size = New System.Drawing.Size(303, 34)
        Me.mnuTiskAgendovehoListu.Text = "Tisk agendového listu ..."
        '
        'DokumentaceToolStripMenuItem
        '
        Me.DokumentaceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.meiUzivatelskaPrirucka, Me.meiInsolvencniZakonNaWebu})
        Me.DokumentaceToolStripMenuItem.Name = "DokumentaceToolStripMenuItem"
        Me.DokumentaceToolStripMenuItem.Size = New System.Drawing.Size(138, 29)
        Me.DokumentaceToolStripMenuItem.Text = "&Dokumentace"
        '
        'meiUzivatelskaPrirucka
        '
        Me.meiUzivatelskaPrirucka.Image = My.Resources.Resources.Uziv_prirucka
        Me.meiUzivatelskaPrirucka.Name = "meiUzivatelskaPrirucka"
        Me.meiUzivatelskaPrirucka.Size = New System.Drawing.Size(326, 34)
        Me.meiUzivatelskaPrirucka.Text = "&Uživatelská příručka"
        '
        'meiInsolvencniZakonNaWebu
        '
        Me.meiInsolvencniZakonNaWebu.Image = My.Resources.Resources.Web_InsZakon
        Me.meiInsolvencniZakonNaWebu.Name = "meiInsolvencniZakonNaWebu"
        Me.meiInsolvencniZakonNaWebu.Size = New System.Drawing.Size(326, 34)
        Me.meiInsolvencniZakonNaWebu.Text = "&Insolvenční zákon na webu"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.meiHelpObsah, Me.meiHelpIndex, Me.meiHelpSearch, Me.meiHelpNovinky, Me.meiAktualizaceNaWebu, Me.ToolStripSeparator8, Me.meiHelpAbout})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(110, 29)
        Me.HelpMenu.Text = "&Nápověda"
        '
        'meiHelpObsah
        '
        Me.meiHelpObsah.Image = My.Resources.Resources.Help_obsah1
        Me.meiHelpObsah.Name = "meiHelpObsah"
        Me.meiHelpObsah.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.meiHelpObsah.Size = New System.Drawing.Size(291, 34)
        Me.meiHelpObsah.Text = "&Obsah"
        '
        'meiHelpIndex
        '
        Me.meiHelpIndex.Image = My.Resources.Resources.Help_rejstrik
        Me.meiHelpIndex.ImageTransparentColor = System.Drawing.Color.Black
        Me.meiHelpIndex.Name = "meiHelpIndex"
        Me.meiHelpIndex.Size = New System.Drawing.Size(291, 34)
        Me.meiHelpIndex.Text = "&Index"
        '
        'meiHelpSearch
        '
        Me.meiHelpSearch.Image = CType(resources.GetObject("meiHelpSearch.Image"), System.Drawing.Image)
        Me.meiHelpSearch.ImageTransparentColor = System.Drawing.Color.Black
        Me.meiHelpSearch.Name = "meiHelpSearch"
        Me.meiHelpSearch.Size = New System.Drawing.Size(291, 34)
        Me.meiHelpSearch.Text = "&Hledání"
        Me.meiHelpSearch.Visible = False
        '
        'meiHelpNovinky
        '
        Me.meiHelpNovinky.Name = "meiHelpNovinky"
        Me.meiHelpNovinky.Size = New System.Drawing.Size(291, 34)
        Me.meiHelpNovinky.Text = "&Novinky ve verzi"
        '
        'meiAktualizaceNaWebu
        '
        Me.meiAktualizaceNaWebu.Image = My.Resources.Resources.Aktualizace_web
        Me.meiAktualizaceNaWebu.Name = "meiAktualizaceNaWebu"
        Me.meiAktualizaceNaWebu.Size = New System.Drawing.Size(291, 34)
        Me.meiAktualizaceNaWebu.Text = "Aktualizace na &webu ..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(288, 6)
        '
        'meiHelpAbout
        '
        Me.meiHelpAbout.Image = My.Resources.Resources.info
        Me.meiHelpAbout.Name = "meiHelpAbout"
        Me.meiHelpAbout.Size = New System.Drawing.Size(291, 34)
        Me.meiHelpAbout.Text = "O &aplikaci"
        '
        'mnuFenixInfo
        '
        Me.mnuFenixInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.mnuFenixInfo.Image = My.Resources.Resources.FenixInfo_IconNewPost
        Me.mnuFenixInfo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuFenixInfo.Name = "mnuFenixInfo"
        Me.mnuFenixInfo.Size = New System.Drawing.Size(32, 29)
        Me.mnuFenixInfo.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbEkonomickeSubjekty, Me.tsbDluzniciPohledavek, Me.tsbPredplatiteleNotifikaci, Me.tsbPredplatiteleProLogin, Me.tsbSledovaneSubjekty, Me.tsbOvereniSubjektu, Me.ToolStripSeparator4, Me.tsbStavyKonkursu, Me.tssOddelovac1, Me.tsbSeznamUdalosti, Me.tsbAutoOverovani, Me.tspWebovaAplikaceISIR, Me.ToolStripSeparator1, Me.tsbListaOtevrenychOken, Me.tssOddelovac2, Me.tsbNastaveni, Me.tspSystemoveInformace, Me.ToolStripSeparator3, Me.tsbWinUsporadat, Me.tsbWinMinimalizovat, Me.tsbWinObnovit, Me.tsbWinZavritVse, Me.tssOddelovac3, Me.tsbShowAktivniPozadi, Me.tsbDokumentace, Me.tspInsolvencniZakonNaWebu, Me.ToolStripSeparator2, Me.tsbHelpObsah, Me.tsbInfoOApl})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 33)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(949, 29)
        Me.ToolStrip.TabIndex = 6
        '
        'tsbEkonomickeSubjekty
        '
        Me.tsbEkonomickeSubjekty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEkonomickeSubjekty.Image = My.Resources.Resources.Book_StackOfReportsHS
        Me.tsbEkonomickeSubjekty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEkonomickeSubjekty.Name = "tsbEkonomickeSubjekty"
        Me.tsbEkonomickeSubjekty.Size = New System.Drawing.Size(34, 24)
        Me.tsbEkonomickeSubjekty.Text = "Ekonomické subjekty"
        '
        'tsbDluzniciPohledavek
        '
        Me.tsbDluzniciPohledavek.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDluzniciPohledavek.Image = My.Resources.Resources.Dluznik_32
        Me.tsbDluzniciPohledavek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDluzniciPohledavek.Name = "tsbDluzniciPohledavek"
        Me.tsbDluzniciPohledavek.Size = New System.Drawing.Size(34, 24)
        Me.tsbDluzniciPohledavek.Text = "Plátci pohledávek"
        '
        'tsbPredplatiteleNotifikaci
        '
        Me.tsbPredplatiteleNotifikaci.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPredplatiteleNotifikaci.Image = My.Resources.Resources.predplatitele_notifikaci_16
        Me.tsbPredplatiteleNotifikaci.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPredplatiteleNotifikaci.Name = "tsbPredplatiteleNotifikaci"
        Me.tsbPredplatiteleNotifikaci.Size = New System.Drawing.Size(34, 24)
        Me.tsbPredplatiteleNotifikaci.Text = "Předplatitelé notifikací"
        '
        'tsbPredplatiteleProLogin
        '
        Me.tsbPredplatiteleProLogin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPredplatiteleProLogin.Image = My.Resources.Resources.user_female_olive_green
        Me.tsbPredplatiteleProLogin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPredplatiteleProLogin.Name = "tsbPredplatiteleProLogin"
        Me.tsbPredplatiteleProLogin.Size = New System.Drawing.Size(34, 24)
        Me.tsbPredplatiteleProLogin.Text = "Předplatitelé pro uživatele"
        '
        'tsbSledovaneSubjekty
        '
        Me.tsbSledovaneSubjekty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSledovaneSubjekty.Image = My.Resources.Resources.sledovane_subjekty_16
        Me.tsbSledovaneSubjekty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSledovaneSubjekty.Name = "tsbSledovaneSubjekty"
        Me.tsbSledovaneSubjekty.Size = New System.Drawing.Size(34, 24)
        Me.tsbSledovaneSubjekty.Text = "Sledované subjekty"
        '
        'tsbOvereniSubjektu
        '
        Me.tsbOvereniSubjektu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOvereniSubjektu.Image = My.Resources.Resources.Overeni_subjektu_16
        Me.tsbOvereniSubjektu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOvereniSubjektu.Name = "tsbOvereniSubjektu"
        Me.tsbOvereniSubjektu.Size = New System.Drawing.Size(34, 24)
        Me.tsbOvereniSubjektu.Text = "Ověření neevidovaného subjektu"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 29)
        '
        'tsbStavyKonkursu
        '
        Me.tsbStavyKonkursu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStavyKonkursu.Image = My.Resources.Resources.StavKonkursu
        Me.tsbStavyKonkursu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStavyKonkursu.Name = "tsbStavyKonkursu"
        Me.tsbStavyKonkursu.Size = New System.Drawing.Size(34, 24)
        Me.tsbStavyKonkursu.Text = "Číselník stavů konkursu"
        '
        'tssOddelovac1
        '
        Me.tssOddelovac1.Name = "tssOddelovac1"
        Me.tssOddelovac1.Size = New System.Drawing.Size(6, 29)
        '
        'tsbSeznamUdalosti
        '
        Me.tsbSeznamUdalosti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSeznamUdalosti.Image = My.Resources.Resources.SeznamUdalosti
        Me.tsbSeznamUdalosti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSeznamUdalosti.Name = "tsbSeznamUdalosti"
        Me.tsbSeznamUdalosti.Size = New System.Drawing.Size(34, 24)
        Me.tsbSeznamUdalosti.Text = "Evidence událostí"
        '
        'tsbAutoOverovani
        '
        Me.tsbAutoOverovani.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAutoOverovani.Image = My.Resources.Resources.clock
        Me.tsbAutoOverovani.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAutoOverovani.Name = "tsbAutoOverovani"
        Me.tsbAutoOverovani.Size = New System.Drawing.Size(34, 24)
        Me.tsbAutoOverovani.Text = "Automatické ověřování"
        '
        'tspWebovaAplikaceISIR
        '
        Me.tspWebovaAplikaceISIR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspWebovaAplikaceISIR.Image = My.Resources.Resources.Web
        Me.tspWebovaAplikaceISIR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspWebovaAplikaceISIR.Name = "tspWebovaAplikaceISIR"
        Me.tspWebovaAplikaceISIR.Size = New System.Drawing.Size(34, 24)
        Me.tspWebovaAplikaceISIR.Text = "Webová aplikace ISIR"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 29)
        '
        'tsbListaOtevrenychOken
        '
        Me.tsbListaOtevrenychOken.CheckOnClick = True
        Me.tsbListaOtevrenychOken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbListaOtevrenychOken.Image = My.Resources.Resources.ListaOtevOken
        Me.tsbListaOtevrenychOken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbListaOtevrenychOken.Name = "tsbListaOtevrenychOken"
        Me.tsbListaOtevrenychOken.Size = New System.Drawing.Size(34, 24)
        Me.tsbListaOtevrenychOken.Text = "Lišta otevřených oken"
        '
        'tssOddelovac2
        '
        Me.tssOddelovac2.Name = "tssOddelovac2"
        Me.tssOddelovac2.Size = New System.Drawing.Size(6, 29)
        '
        'tsbNastaveni
        '
        Me.tsbNastaveni.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNastaveni.Image = My.Resources.Resources.Nastaveni
        Me.tsbNastaveni.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNastaveni.Name = "tsbNastaveni"
        Me.tsbNastaveni.Size = New System.Drawing.Size(34, 24)
        Me.tsbNastaveni.Text = "Nastavení"
        '
        'tspSystemoveInformace
        '
        Me.tspSystemoveInformace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspSystemoveInformace.Image = My.Resources.Resources.System
        Me.tspSystemoveInformace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspSystemoveInformace.Name = "tspSystemoveInformace"
        Me.tspSystemoveInformace.Size = New System.Drawing.Size(34, 24)
        Me.tspSystemoveInformace.Text = "Systémové informace"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 29)
        '
        'tsbWinUsporadat
        '
        Me.tsbWinUsporadat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWinUsporadat.Enabled = False
        Me.tsbWinUsporadat.Image = My.Resources.Resources.WUsporadat
        Me.tsbWinUsporadat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWinUsporadat.Name = "tsbWinUsporadat"
        Me.tsbWinUsporadat.Size = New System.Drawing.Size(34, 24)
        Me.tsbWinUsporadat.Text = "Uspořádat okna"
        '
        'tsbWinMinimalizovat
        '
        Me.tsbWinMinimalizovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWinMinimalizovat.Enabled = False
        Me.tsbWinMinimalizovat.Image = My.Resources.Resources.WMinimalizovatVse
        Me.tsbWinMinimalizovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWinMinimalizovat.Name = "tsbWinMinimalizovat"
        Me.tsbWinMinimalizovat.Size = New System.Drawing.Size(34, 24)
        Me.tsbWinMinimalizovat.Text = "Minimalizovat okna"
        '
        'tsbWinObnovit
        '
        Me.tsbWinObnovit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWinObnovit.Enabled = False
        Me.tsbWinObnovit.Image = My.Resources.Resources.WObnovit
        Me.tsbWinObnovit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWinObnovit.Name = "tsbWinObnovit"
        Me.tsbWinObnovit.Size = New System.Drawing.Size(34, 24)
        Me.tsbWinObnovit.Text = "Obnovit okna"
        '
        'tsbWinZavritVse
        '
        Me.tsbWinZavritVse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWinZavritVse.Enabled = False
        Me.tsbWinZavritVse.Image = My.Resources.Resources.WZavritVse
        Me.tsbWinZavritVse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWinZavritVse.Name = "tsbWinZavritVse"
        Me.tsbWinZavritVse.Size = New System.Drawing.Size(34, 24)
        Me.tsbWinZavritVse.Text = "Vše zavřít"
        Me.tsbWinZavritVse.ToolTipText = "Zavřít všechna okna"
        '
        'tssOddelovac3
        '
        Me.tssOddelovac3.Name = "tssOddelovac3"
        Me.tssOddelovac3.Size = New System.Drawing.Size(6, 29)
        '
        'tsbShowAktivniPozadi
        '
        Me.tsbShowAktivniPozadi.Checked = True
        Me.tsbShowAktivniPozadi.CheckOnClick = True
        Me.tsbShowAktivniPozadi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbShowAktivniPozadi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowAktivniPozadi.Image = My.Resources.Resources.AktivniPozadi
        Me.tsbShowAktivniPozadi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowAktivniPozadi.Name = "tsbShowAktivniPozadi"
        Me.tsbShowAktivniPozadi.Size = New System.Drawing.Size(34, 24)
        Me.tsbShowAktivniPozadi.Text = "Zapíná/vypíná Aktivní plochu"
        '
        'tsbDokumentace
        '
        Me.tsbDokumentace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDokumentace.Image = CType(resources.GetObject("tsbDokumentace.Image"), System.Drawing.Image)
        Me.tsbDokumentace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDokumentace.Name = "tsbDokumentace"
        Me.tsbDokumentace.Size = New System.Drawing.Size(34, 24)
        Me.tsbDokumentace.Text = "Uživatelská příručka"
        '
        'tspInsolvencniZakonNaWebu
        '
        Me.tspInsolvencniZakonNaWebu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspInsolvencniZakonNaWebu.Image = My.Resources.Resources.Web_InsZakon
        Me.tspInsolvencniZakonNaWebu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspInsolvencniZakonNaWebu.Name = "tspInsolvencniZakonNaWebu"
        Me.tspInsolvencniZakonNaWebu.Size = New System.Drawing.Size(34, 24)
        Me.tspInsolvencniZakonNaWebu.Text = "Insolvenční zákon na webu"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'tsbHelpObsah
        '
        Me.tsbHelpObsah.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelpObsah.Image = CType(resources.GetObject("tsbHelpObsah.Image"), System.Drawing.Image)
        Me.tsbHelpObsah.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelpObsah.Name = "tsbHelpObsah"
        Me.tsbHelpObsah.Size = New System.Drawing.Size(34, 24)
        Me.tsbHelpObsah.Text = "Obsah nápovědy"
        '
        'tsbInfoOApl
        '
        Me.tsbInfoOApl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInfoOApl.Image = My.Resources.Resources.info
        Me.tsbInfoOApl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInfoOApl.Name = "tsbInfoOApl"
        Me.tsbInfoOApl.Size = New System.Drawing.Size(34, 24)
        Me.tsbInfoOApl.Text = "O aplikaci"
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus, Me.tssVerze, Me.tssObdobiUCA, Me.tssUzivatel, Me.tssServerDb, Me.tssDatum, Me.tssCas})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 591)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip.Size = New System.Drawing.Size(949, 36)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'tssStatus
        '
        Me.tssStatus.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(458, 29)
        Me.tssStatus.Spring = True
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssVerze
        '
        Me.tssVerze.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssVerze.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssVerze.Name = "tssVerze"
        Me.tssVerze.Size = New System.Drawing.Size(107, 29)
        Me.tssVerze.Text = "Verze úlohy"
        Me.tssVerze.ToolTipText = "Aktuální verze úlohy"
        '
        'tssObdobiUCA
        '
        Me.tssObdobiUCA.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssObdobiUCA.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssObdobiUCA.Name = "tssObdobiUCA"
        Me.tssObdobiUCA.Size = New System.Drawing.Size(113, 29)
        Me.tssObdobiUCA.Text = "ObdobíUCA"
        Me.tssObdobiUCA.ToolTipText = "Období v účetnictví"
        '
        'tssUzivatel
        '
        Me.tssUzivatel.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssUzivatel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssUzivatel.Name = "tssUzivatel"
        Me.tssUzivatel.Size = New System.Drawing.Size(77, 29)
        Me.tssUzivatel.Text = "Uživatel"
        Me.tssUzivatel.ToolTipText = "Přihlášený uživatel"
        '
        'tssServerDb
        '
        Me.tssServerDb.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssServerDb.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssServerDb.Name = "tssServerDb"
        Me.tssServerDb.Size = New System.Drawing.Size(65, 29)
        Me.tssServerDb.Text = "Server"
        Me.tssServerDb.ToolTipText = "Aktuální databáze a server"
        '
        'tssDatum
        '
        Me.tssDatum.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssDatum.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssDatum.Name = "tssDatum"
        Me.tssDatum.Size = New System.Drawing.Size(70, 29)
        Me.tssDatum.Text = "Datum"
        Me.tssDatum.ToolTipText = "Aktuální datum"
        '
        'tssCas
        '
        Me.tssCas.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssCas.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tssCas.Name = "tssCas"
        Me.tssCas.Size = New System.Drawing.Size(44, 29)
        Me.tssCas.Text = "Čas"
        Me.tssCas.ToolTipText = "Aktuální čas"
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'tmrTimerCas
        '
        Me.tmrTimerCas.Enabled = True
        Me.tmrTimerCas.Interval = 500
        '
        'hlpProvider
        '
        Me.hlpProvider.HelpNamespace = ""
        '
        'cmsMenuOpenedWins
        '
        Me.cmsMenuOpenedWins.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsMenuOpenedWins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFormAktivovat, Me.mnuFormMinimalizovat, Me.mnuFormObnovit, Me.mnuFormMaximalizovat, Me.mnuSeparator, Me.mnuFormZavrit, Me.mnuFormZavritVse})
        Me.cmsMenuOpenedWins.Name = "cmsMenuOpenedWins"
        Me.cmsMenuOpenedWins.Size = New System.Drawing.Size(198, 202)
        '
        'mnuFormAktivovat
        '
        Me.mnuFormAktivovat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuFormAktivovat.Name = "mnuFormAktivovat"
        Me.mnuFormAktivovat.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormAktivovat.Text = "Aktivovat"
        '
        'mnuFormMinimalizovat
        '
        Me.mnuFormMinimalizovat.Name = "mnuFormMinimalizovat"
        Me.mnuFormMinimalizovat.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormMinimalizovat.Text = "Minimalizovat"
        '
        'mnuFormObnovit
        '
        Me.mnuFormObnovit.Name = "mnuFormObnovit"
        Me.mnuFormObnovit.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormObnovit.Text = "Obnovit"
        '
        'mnuFormMaximalizovat
        '
        Me.mnuFormMaximalizovat.Name = "mnuFormMaximalizovat"
        Me.mnuFormMaximalizovat.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormMaximalizovat.Text = "Maximalizovat"
        '
        'mnuSeparator
        '
        Me.mnuSeparator.Name = "mnuSeparator"
        Me.mnuSeparator.Size = New System.Drawing.Size(194, 6)
        '
        'mnuFormZavrit
        '
        Me.mnuFormZavrit.Name = "mnuFormZavrit"
        Me.mnuFormZavrit.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormZavrit.Text = "Zavřít"
        '
        'mnuFormZavritVse
        '
        Me.mnuFormZavritVse.Name = "mnuFormZavritVse"
        Me.mnuFormZavritVse.Size = New System.Drawing.Size(197, 32)
        Me.mnuFormZavritVse.Text = "Zavřít vše"
        '
        'imlIkony
        '
        Me.imlIkony.ImageStream = CType(resources.GetObject("imlIkony.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIkony.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIkony.Images.SetKeyName(0, "EkSubjekty.png")
        Me.imlIkony.Images.SetKeyName(1, "predplatitele_notifikaci_16.png")
        Me.imlIkony.Images.SetKeyName(2, "StavKonkursu.png")
        Me.imlIkony.Images.SetKeyName(3, "sledovane_subjekty_16.png")
        Me.imlIkony.Images.SetKeyName(4, "Overeni_subjektu_16.png")
        Me.imlIkony.Images.SetKeyName(5, "SeznamUdalosti.png")
        Me.imlIkony.Images.SetKeyName(6, "clock.png")
        Me.imlIkony.Images.SetKeyName(7, "Dluznik_32.png")
        Me.imlIkony.Images.SetKeyName(8, "user_female_olive_green.png")
        '
        'tmrTimerDashboard
        '
        Me.tmrTimerDashboard.Enabled = True
        Me.tmrTimerDashboard.Interval = 60000
        '
        'ToolStripMenuBtns
        '
        Me.ToolStripMenuBtns.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStripMenuBtns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMnuEkonomickeSubjekty, Me.tsbMnuDluzniciPohledavek, Me.tsbMnuPredplatiteleNotifikaci, Me.tsbMnuPredplatiteleProLogin, Me.tsbMnuSledovaneSubjekty, Me.tsbMnuOvereniSubjektu, Me.ToolStripSeparator6, Me.tsbMnuStavyKonkursu, Me.ToolStripSeparator7, Me.tsbMnuSeznamUdalosti, Me.tsbMnuAutoOverovani, Me.tspMnuWebovaAplikaceISIR, Me.ToolStripSeparator9, Me.tsbMnuListaOtevrenychOken, Me.ToolStripSeparator10, Me.tsbMnuNastaveni, Me.tspMnuSystemoveInformace, Me.ToolStripSeparator11, Me.tsbMnuWinUsporadat, Me.tsbMnuWinMinimalizovat, Me.tsbMnuWinObnovit, Me.tsbMnuWinZavritVse, Me.ToolStripSeparator12, Me.tsbMnuShowAktivniPozadi, Me.tsbMnuDokumentace, Me.tspMnuInsolvencniZakonNaWebu, Me.ToolStripSeparator13, Me.tsbMnuHelpObsah, Me.tsbMnuInfoOApl})
        Me.ToolStripMenuBtns.Location = New System.Drawing.Point(0, 45)
        Me.ToolStripMenuBtns.Name = "ToolStripMenuBtns"
        Me.ToolStripMenuBtns.Size = New System.Drawing.Size(949, 20)
        Me.ToolStripMenuBtns.TabIndex = 10
        Me.ToolStripMenuBtns.Visible = False
        '
        'tsbMnuEkonomickeSubjekty
        '
        Me.tsbMnuEkonomickeSubjekty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuEkonomickeSubjekty.Image = My.Resources.Resources.Book_StackOfReportsHS
        Me.tsbMnuEkonomickeSubjekty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuEkonomickeSubjekty.Name = "tsbMnuEkonomickeSubjekty"
        Me.tsbMnuEkonomickeSubjekty.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuEkonomickeSubjekty.Text = "Ekonomické subjekty"
        Me.tsbMnuEkonomickeSubjekty.ToolTipText = "Ekonomické subjekty"
        '
        'tsbMnuDluzniciPohledavek
        '
        Me.tsbMnuDluzniciPohledavek.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDluzniciPohledavek.Image = My.Resources.Resources.Dluznik_32
        Me.tsbMnuDluzniciPohledavek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDluzniciPohledavek.Name = "tsbMnuDluzniciPohledavek"
        Me.tsbMnuDluzniciPohledavek.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuDluzniciPohledavek.Text = "Plátci pohledávek"
        Me.tsbMnuDluzniciPohledavek.ToolTipText = "Plátci pohledávek"
        '
        'tsbMnuPredplatiteleNotifikaci
        '
        Me.tsbMnuPredplatiteleNotifikaci.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuPredplatiteleNotifikaci.Image = My.Resources.Resources.predplatitele_notifikaci_16
        Me.tsbMnuPredplatiteleNotifikaci.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuPredplatiteleNotifikaci.Name = "tsbMnuPredplatiteleNotifikaci"
        Me.tsbMnuPredplatiteleNotifikaci.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuPredplatiteleNotifikaci.Text = "Předplatitelé notifikací"
        Me.tsbMnuPredplatiteleNotifikaci.ToolTipText = "Předplatitelé notifikací"
        '
        'tsbMnuPredplatiteleProLogin
        '
        Me.tsbMnuPredplatiteleProLogin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuPredplatiteleProLogin.Image = My.Resources.Resources.user_female_olive_green
        Me.tsbMnuPredplatiteleProLogin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuPredplatiteleProLogin.Name = "tsbMnuPredplatiteleProLogin"
        Me.tsbMnuPredplatiteleProLogin.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuPredplatiteleProLogin.Text = "Předplatitelé pro uživatele"
        Me.tsbMnuPredplatiteleProLogin.ToolTipText = "Předplatitelé pro uživatele"
        '
        'tsbMnuSledovaneSubjekty
        '
        Me.tsbMnuSledovaneSubjekty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuSledovaneSubjekty.Image = My.Resources.Resources.sledovane_subjekty_16
        Me.tsbMnuSledovaneSubjekty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuSledovaneSubjekty.Name = "tsbMnuSledovaneSubjekty"
        Me.tsbMnuSledovaneSubjekty.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuSledovaneSubjekty.Text = "Sledované subjekty"
        Me.tsbMnuSledovaneSubjekty.ToolTipText = "Sledované subjekty"
        '
        'tsbMnuOvereniSubjektu
        '
        Me.tsbMnuOvereniSubjektu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOvereniSubjektu.Image = My.Resources.Resources.Overeni_subjektu_16
        Me.tsbMnuOvereniSubjektu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOvereniSubjektu.Name = "tsbMnuOvereniSubjektu"
        Me.tsbMnuOvereniSubjektu.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuOvereniSubjektu.Text = "Ověření neevidovaného subjektu"
        Me.tsbMnuOvereniSubjektu.ToolTipText = "Ověření neevidovaného subjektu"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuStavyKonkursu
        '
        Me.tsbMnuStavyKonkursu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuStavyKonkursu.Image = My.Resources.Resources.StavKonkursu
        Me.tsbMnuStavyKonkursu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuStavyKonkursu.Name = "tsbMnuStavyKonkursu"
        Me.tsbMnuStavyKonkursu.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuStavyKonkursu.Text = "Číselník stavů konkursu"
        Me.tsbMnuStavyKonkursu.ToolTipText = "Číselník stavů konkursu"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuSeznamUdalosti
        '
        Me.tsbMnuSeznamUdalosti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuSeznamUdalosti.Image = My.Resources.Resources.SeznamUdalosti
        Me.tsbMnuSeznamUdalosti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuSeznamUdalosti.Name = "tsbMnuSeznamUdalosti"
        Me.tsbMnuSeznamUdalosti.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuSeznamUdalosti.Text = "Evidence událostí"
        Me.tsbMnuSeznamUdalosti.ToolTipText = "Evidence událostí"
        '
        'tsbMnuAutoOverovani
        '
        Me.tsbMnuAutoOverovani.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuAutoOverovani.Image = My.Resources.Resources.clock
        Me.tsbMnuAutoOverovani.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuAutoOverovani.Name = "tsbMnuAutoOverovani"
        Me.tsbMnuAutoOverovani.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuAutoOverovani.Text = "Automatické ověřování"
        Me.tsbMnuAutoOverovani.ToolTipText = "Automatické ověřování"
        '
        'tspMnuWebovaAplikaceISIR
        '
        Me.tspMnuWebovaAplikaceISIR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspMnuWebovaAplikaceISIR.Image = My.Resources.Resources.Web
        Me.tspMnuWebovaAplikaceISIR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspMnuWebovaAplikaceISIR.Name = "tspMnuWebovaAplikaceISIR"
        Me.tspMnuWebovaAplikaceISIR.Size = New System.Drawing.Size(36, 20)
        Me.tspMnuWebovaAplikaceISIR.Text = "Webová aplikace ISIR"
        Me.tspMnuWebovaAplikaceISIR.ToolTipText = "Webová aplikace ISIR"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuListaOtevrenychOken
        '
        Me.tsbMnuListaOtevrenychOken.CheckOnClick = True
        Me.tsbMnuListaOtevrenychOken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuListaOtevrenychOken.Image = My.Resources.Resources.ListaOtevOken
        Me.tsbMnuListaOtevrenychOken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuListaOtevrenychOken.Name = "tsbMnuListaOtevrenychOken"
        Me.tsbMnuListaOtevrenychOken.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuListaOtevrenychOken.Text = "Lišta otevřených oken"
        Me.tsbMnuListaOtevrenychOken.ToolTipText = "Lišta otevřených oken"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuNastaveni
        '
        Me.tsbMnuNastaveni.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuNastaveni.Image = My.Resources.Resources.Nastaveni
        Me.tsbMnuNastaveni.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuNastaveni.Name = "tsbMnuNastaveni"
        Me.tsbMnuNastaveni.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuNastaveni.Text = "Nastavení"
        Me.tsbMnuNastaveni.ToolTipText = "Nastavení"
        '
        'tspMnuSystemoveInformace
        '
        Me.tspMnuSystemoveInformace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspMnuSystemoveInformace.Image = My.Resources.Resources.System
        Me.tspMnuSystemoveInformace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspMnuSystemoveInformace.Name = "tspMnuSystemoveInformace"
        Me.tspMnuSystemoveInformace.Size = New System.Drawing.Size(36, 20)
        Me.tspMnuSystemoveInformace.Text = "Systémové informace"
        Me.tspMnuSystemoveInformace.ToolTipText = "Systémové informace"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuWinUsporadat
        '
        Me.tsbMnuWinUsporadat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuWinUsporadat.Enabled = False
        Me.tsbMnuWinUsporadat.Image = My.Resources.Resources.WUsporadat
        Me.tsbMnuWinUsporadat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuWinUsporadat.Name = "tsbMnuWinUsporadat"
        Me.tsbMnuWinUsporadat.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuWinUsporadat.Text = "Uspořádat okna"
        Me.tsbMnuWinUsporadat.ToolTipText = "Uspořádat okna"
        '
        'tsbMnuWinMinimalizovat
        '
        Me.tsbMnuWinMinimalizovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuWinMinimalizovat.Enabled = False
        Me.tsbMnuWinMinimalizovat.Image = My.Resources.Resources.WMinimalizovatVse
        Me.tsbMnuWinMinimalizovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuWinMinimalizovat.Name = "tsbMnuWinMinimalizovat"
        Me.tsbMnuWinMinimalizovat.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuWinMinimalizovat.Text = "Minimalizovat okna"
        Me.tsbMnuWinMinimalizovat.ToolTipText = "Minimalizovat okna"
        '
        'tsbMnuWinObnovit
        '
        Me.tsbMnuWinObnovit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuWinObnovit.Enabled = False
        Me.tsbMnuWinObnovit.Image = My.Resources.Resources.WObnovit
        Me.tsbMnuWinObnovit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuWinObnovit.Name = "tsbMnuWinObnovit"
        Me.tsbMnuWinObnovit.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuWinObnovit.Text = "Obnovit okna"
        Me.tsbMnuWinObnovit.ToolTipText = "Obnovit okna"
        '
        'tsbMnuWinZavritVse
        '
        Me.tsbMnuWinZavritVse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuWinZavritVse.Enabled = False
        Me.tsbMnuWinZavritVse.Image = My.Resources.Resources.WZavritVse
        Me.tsbMnuWinZavritVse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuWinZavritVse.Name = "tsbMnuWinZavritVse"
        Me.tsbMnuWinZavritVse.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuWinZavritVse.Text = "Vše zavřít"
        Me.tsbMnuWinZavritVse.ToolTipText = "Zavřít všechna okna"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuShowAktivniPozadi
        '
        Me.tsbMnuShowAktivniPozadi.Checked = True
        Me.tsbMnuShowAktivniPozadi.CheckOnClick = True
        Me.tsbMnuShowAktivniPozadi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbMnuShowAktivniPozadi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuShowAktivniPozadi.Image = My.Resources.Resources.AktivniPozadi
        Me.tsbMnuShowAktivniPozadi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuShowAktivniPozadi.Name = "tsbMnuShowAktivniPozadi"
        Me.tsbMnuShowAktivniPozadi.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuShowAktivniPozadi.Text = "Zapíná/vypíná Aktivní plochu"
        Me.tsbMnuShowAktivniPozadi.ToolTipText = "Zapíná/vypíná Aktivní plochu"
        '
        'tsbMnuDokumentace
        '
        Me.tsbMnuDokumentace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDokumentace.Image = CType(resources.GetObject("tsbMnuDokumentace.Image"), System.Drawing.Image)
        Me.tsbMnuDokumentace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDokumentace.Name = "tsbMnuDokumentace"
        Me.tsbMnuDokumentace.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuDokumentace.Text = "Uživatelská příručka"
        Me.tsbMnuDokumentace.ToolTipText = "Uživatelská příručka"
        '
        'tspMnuInsolvencniZakonNaWebu
        '
        Me.tspMnuInsolvencniZakonNaWebu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspMnuInsolvencniZakonNaWebu.Image = My.Resources.Resources.Web_InsZakon
        Me.tspMnuInsolvencniZakonNaWebu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspMnuInsolvencniZakonNaWebu.Name = "tspMnuInsolvencniZakonNaWebu"
        Me.tspMnuInsolvencniZakonNaWebu.Size = New System.Drawing.Size(36, 20)
        Me.tspMnuInsolvencniZakonNaWebu.Text = "Insolvenční zákon na webu"
        Me.tspMnuInsolvencniZakonNaWebu.ToolTipText = "Insolvenční zákon na webu"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 20)
        '
        'tsbMnuHelpObsah
        '
        Me.tsbMnuHelpObsah.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuHelpObsah.Image = CType(resources.GetObject("tsbMnuHelpObsah.Image"), System.Drawing.Image)
        Me.tsbMnuHelpObsah.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuHelpObsah.Name = "tsbMnuHelpObsah"
        Me.tsbMnuHelpObsah.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuHelpObsah.Text = "Obsah nápovědy"
        Me.tsbMnuHelpObsah.ToolTipText = "Obsah nápovědy"
        '
        'tsbMnuInfoOApl
        '
        Me.tsbMnuInfoOApl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuInfoOApl.Image = My.Resources.Resources.info
        Me.tsbMnuInfoOApl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuInfoOApl.Name = "tsbMnuInfoOApl"
        Me.tsbMnuInfoOApl.Size = New System.Drawing.Size(36, 20)
        Me.tsbMnuInfoOApl.Text = "O aplikaci"
        Me.tsbMnuInfoOApl.ToolTipText = "O aplikaci"
        '
        'tspOpenedWins
        '
        Me.tspOpenedWins.Dock = System.Windows.Forms.DockStyle.Left
        Me.tspOpenedWins.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tspOpenedWins.Location = New System.Drawing.Point(0, 62)
        Me.tspOpenedWins.Name = "tspOpenedWins"
        Me.tspOpenedWins.Size = New System.Drawing.Size(27, 529)
        Me.tspOpenedWins.TabIndex = 11
        '
        'mdiMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(949, 627)
        Me.Controls.Add(Me.tspOpenedWins)
        Me.Controls.Add(Me.ToolStripMenuBtns)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.hlpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "mdiMain"
        Me.hlpProvider.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insolvenční rejstřík"
        Me.Controls.SetChildIndex(Me.StatusStrip, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip, 0)
        Me.Controls.SetChildIndex(Me.ToolStripMenuBtns, 0)
        Me.Controls.SetChildIndex(Me.tspOpenedWins, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.cmsMenuOpenedWins.ResumeLayout(False)
        Me.ToolStripMenuBtns.ResumeLayout(False)
        Me.ToolStripMenuBtns.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
