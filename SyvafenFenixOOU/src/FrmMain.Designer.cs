namespace Syvafen.Fenix.OOU
{
    partial class FrmMain
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmMain));
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.barToolbar = new DevExpress.XtraBars.Bar();
            this.barButtonItem4 = new DevExpress.XtraBars.BarButtonItem();
            this.barMenu = new DevExpress.XtraBars.Bar();
            this.mnuUloha = new DevExpress.XtraBars.BarSubItem();
            this.barSubItem2 = new DevExpress.XtraBars.BarSubItem();
            this.mniPrehledMajitelu = new DevExpress.XtraBars.BarButtonItem();
            this.mniAgendoveListy = new DevExpress.XtraBars.BarButtonItem();
            this.barSubItem6 = new DevExpress.XtraBars.BarSubItem();
            this.mniTestZobrazeniAL = new DevExpress.XtraBars.BarButtonItem();
            this.mniTestTiskALzAgendy = new DevExpress.XtraBars.BarButtonItem();
            this.mniEvidenceSouhlasu = new DevExpress.XtraBars.BarButtonItem();
            this.mniZaznamyOCinnostech = new DevExpress.XtraBars.BarButtonItem();
            this.mniExit = new DevExpress.XtraBars.BarButtonItem();
            this.mnuCiselniky = new DevExpress.XtraBars.BarSubItem();
            this.mniCisSubjektUdajuRole = new DevExpress.XtraBars.BarButtonItem();
            this.mniCisOsobniUdajeAtributy = new DevExpress.XtraBars.BarButtonItem();
            this.mniCisLegislativa = new DevExpress.XtraBars.BarButtonItem();
            this.mniCisPravniZaklad = new DevExpress.XtraBars.BarButtonItem();
            this.mniCisKategorieZvlastnichOu = new DevExpress.XtraBars.BarButtonItem();
            this.mniPrehledAplikaci = new DevExpress.XtraBars.BarButtonItem();
            this.mnuNastroje = new DevExpress.XtraBars.BarSubItem();
            this.bbiKonfigurace = new DevExpress.XtraBars.BarButtonItem();
            this.mnuOkna = new DevExpress.XtraBars.BarSubItem();
            this.mniOknaKaskada = new DevExpress.XtraBars.BarButtonItem();
            this.mniOknaDlazdiceVertikal = new DevExpress.XtraBars.BarButtonItem();
            this.mniOknaDlazdiceHorizontal = new DevExpress.XtraBars.BarButtonItem();
            this.barMdiChildrenListItem1 = new DevExpress.XtraBars.BarMdiChildrenListItem();
            this.mnuNapoveda = new DevExpress.XtraBars.BarSubItem();
            this.mniNovinkyVeVerzi = new DevExpress.XtraBars.BarButtonItem();
            this.mniAbout = new DevExpress.XtraBars.BarButtonItem();
            this.barStatusbar = new DevExpress.XtraBars.Bar();
            this.barAndDockingController1 = new DevExpress.XtraBars.BarAndDockingController(this.components);
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.dockManager1 = new DevExpress.XtraBars.Docking.DockManager(this.components);
            this.dockPanel1 = new DevExpress.XtraBars.Docking.DockPanel();
            this.dockPanel1_Container = new DevExpress.XtraBars.Docking.ControlContainer();
            this.treeList1 = new DevExpress.XtraTreeList.TreeList();
            this.treeListColumn1 = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.treeListColumn2 = new DevExpress.XtraTreeList.Columns.TreeListColumn();
            this.barSubItem5 = new DevExpress.XtraBars.BarSubItem();
            this.mniOknaMinimalizovat = new DevExpress.XtraBars.BarButtonItem();
            this.barButtonItem5 = new DevExpress.XtraBars.BarButtonItem();
            this.mniCisKategorieZamestnance = new DevExpress.XtraBars.BarButtonItem();
            this.mniKategorieUdaju = new DevExpress.XtraBars.BarButtonItem();
            this.mniSeznamAplikaci = new DevExpress.XtraBars.BarButtonItem();
            this.barButtonItem1 = new DevExpress.XtraBars.BarButtonItem();
            this.barToolbarsListItem1 = new DevExpress.XtraBars.BarToolbarsListItem();
            this.barSubItem7 = new DevExpress.XtraBars.BarSubItem();
            this.mniTestTiskAL = new DevExpress.XtraBars.BarToolbarsListItem();
            this.xtraTabbedMdiManager1 = new DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(this.components);
            this.defaultToolTipController1 = new DevExpress.Utils.DefaultToolTipController(this.components);
            this.defaultLookAndFeel1 = new DevExpress.LookAndFeel.DefaultLookAndFeel(this.components);
            this.barSubItem1 = new DevExpress.XtraBars.BarSubItem();
            this.bsiUloha = new DevExpress.XtraBars.BarSubItem();
            this.barSubItem4 = new DevExpress.XtraBars.BarSubItem();
            this.barSubItem3 = new DevExpress.XtraBars.BarSubItem();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barAndDockingController1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dockManager1)).BeginInit();
            this.dockPanel1.SuspendLayout();
            this.dockPanel1_Container.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.treeList1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabbedMdiManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // barManager1
            // 
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.barToolbar,
            this.barMenu,
            this.barStatusbar});
            this.barManager1.Controller = this.barAndDockingController1;
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.DockManager = this.dockManager1;
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.mnuUloha,
            this.mniPrehledMajitelu,
            this.mniExit,
            this.mnuNapoveda,
            this.mniAbout,
            this.barButtonItem4,
            this.mnuOkna,
            this.barMdiChildrenListItem1,
            this.mniNovinkyVeVerzi,
            this.mnuNastroje,
            this.bbiKonfigurace,
            this.barSubItem5,
            this.mnuCiselniky,
            this.mniAgendoveListy,
            this.mniOknaDlazdiceVertikal,
            this.mniOknaKaskada,
            this.mniOknaMinimalizovat,
            this.barButtonItem5,
            this.mniOknaDlazdiceHorizontal,
            this.mniEvidenceSouhlasu,
            this.mniZaznamyOCinnostech,
            this.mniCisLegislativa,
            this.mniCisPravniZaklad,
            this.mniCisKategorieZvlastnichOu,
            this.mniCisKategorieZamestnance,
            this.mniKategorieUdaju,
            this.mniCisSubjektUdajuRole,
            this.mniCisOsobniUdajeAtributy,
            this.mniPrehledAplikaci,
            this.mniSeznamAplikaci,
            this.barSubItem2,
            this.barButtonItem1,
            this.barSubItem6,
            this.barToolbarsListItem1,
            this.mniTestZobrazeniAL,
            this.barSubItem7,
            this.mniTestTiskAL,
            this.mniTestTiskALzAgendy});
            this.barManager1.MainMenu = this.barMenu;
            this.barManager1.MaxItemId = 39;
            this.barManager1.StatusBar = this.barStatusbar;
            // 
            // barToolbar
            // 
            this.barToolbar.BarName = "Tools";
            this.barToolbar.DockCol = 0;
            this.barToolbar.DockRow = 1;
            this.barToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.barToolbar.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barButtonItem4)});
            this.barToolbar.OptionsBar.AllowQuickCustomization = false;
            this.barToolbar.OptionsBar.DisableCustomization = true;
            this.barToolbar.OptionsBar.DrawDragBorder = false;
            this.barToolbar.OptionsBar.UseWholeRow = true;
            this.barToolbar.Text = "Tools";
            this.barToolbar.Visible = false;
            // 
            // barButtonItem4
            // 
            this.barButtonItem4.Caption = "Majitel";
            this.barButtonItem4.Id = 5;
            this.barButtonItem4.Name = "barButtonItem4";
            // 
            // barMenu
            // 
            this.barMenu.BarName = "Main menu";
            this.barMenu.DockCol = 0;
            this.barMenu.DockRow = 0;
            this.barMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.barMenu.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mnuUloha),
            new DevExpress.XtraBars.LinkPersistInfo(this.mnuCiselniky),
            new DevExpress.XtraBars.LinkPersistInfo(this.mnuNastroje),
            new DevExpress.XtraBars.LinkPersistInfo(this.mnuOkna),
            new DevExpress.XtraBars.LinkPersistInfo(this.mnuNapoveda)});
            this.barMenu.OptionsBar.AllowQuickCustomization = false;
            this.barMenu.OptionsBar.DrawDragBorder = false;
            this.barMenu.OptionsBar.MultiLine = true;
            this.barMenu.OptionsBar.UseWholeRow = true;
            this.barMenu.Text = "Main menu";
            // 
            // mnuUloha
            // 
            this.mnuUloha.Caption = "Úloha";
            this.mnuUloha.Id = 0;
            this.mnuUloha.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barSubItem2),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniEvidenceSouhlasu),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniZaznamyOCinnostech),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniExit, true)});
            this.mnuUloha.Name = "mnuUloha";
            // 
            // barSubItem2
            // 
            this.barSubItem2.Caption = "Zásady zpracování";
            this.barSubItem2.Id = 31;
            this.barSubItem2.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniPrehledMajitelu),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniAgendoveListy),
            new DevExpress.XtraBars.LinkPersistInfo(this.barSubItem6)});
            this.barSubItem2.Name = "barSubItem2";
            // 
            // mniPrehledMajitelu
            // 
            this.mniPrehledMajitelu.Caption = "Přehled nastavení majitelů...";
            this.mniPrehledMajitelu.Id = 1;
            this.mniPrehledMajitelu.Name = "mniPrehledMajitelu";
            this.mniPrehledMajitelu.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniPrehledMajitelu_ItemClick);
            // 
            // mniAgendoveListy
            // 
            this.mniAgendoveListy.Caption = "Agendové listy...";
            this.mniAgendoveListy.Id = 14;
            this.mniAgendoveListy.Name = "mniAgendoveListy";
            this.mniAgendoveListy.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniAgendoveListy_ItemClick);
            // 
            // barSubItem6
            // 
            this.barSubItem6.Caption = "Test";
            this.barSubItem6.Id = 33;
            this.barSubItem6.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniTestZobrazeniAL),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniTestTiskALzAgendy)});
            this.barSubItem6.Name = "barSubItem6";
            this.barSubItem6.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // mniTestZobrazeniAL
            // 
            this.mniTestZobrazeniAL.Caption = "Zobrazení AL";
            this.mniTestZobrazeniAL.Id = 35;
            this.mniTestZobrazeniAL.Name = "mniTestZobrazeniAL";
            this.mniTestZobrazeniAL.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniTestZobrazeniAL_ItemClick);
            // 
            // mniTestTiskALzAgendy
            // 
            this.mniTestTiskALzAgendy.Caption = "Tisk AL";
            this.mniTestTiskALzAgendy.Id = 38;
            this.mniTestTiskALzAgendy.Name = "mniTestTiskALzAgendy";
            this.mniTestTiskALzAgendy.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniTestTiskALzAgendy_ItemClick);
            // 
            // mniEvidenceSouhlasu
            // 
            this.mniEvidenceSouhlasu.Caption = "Evidence souhlasů...";
            this.mniEvidenceSouhlasu.Enabled = false;
            this.mniEvidenceSouhlasu.Id = 20;
            this.mniEvidenceSouhlasu.Name = "mniEvidenceSouhlasu";
            this.mniEvidenceSouhlasu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // mniZaznamyOCinnostech
            // 
            this.mniZaznamyOCinnostech.Caption = "Záznamy o činnostech...";
            this.mniZaznamyOCinnostech.Enabled = false;
            this.mniZaznamyOCinnostech.Id = 21;
            this.mniZaznamyOCinnostech.Name = "mniZaznamyOCinnostech";
            this.mniZaznamyOCinnostech.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // mniExit
            // 
            this.mniExit.Caption = "Konec";
            this.mniExit.Id = 2;
            this.mniExit.Name = "mniExit";
            this.mniExit.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniExit_ItemClick);
            // 
            // mnuCiselniky
            // 
            this.mnuCiselniky.Caption = "Číselníky";
            this.mnuCiselniky.Id = 13;
            this.mnuCiselniky.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniCisSubjektUdajuRole),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniCisOsobniUdajeAtributy),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniCisLegislativa, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniCisPravniZaklad),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniCisKategorieZvlastnichOu),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniPrehledAplikaci, true)});
            this.mnuCiselniky.Name = "mnuCiselniky";
            // 
            // mniCisSubjektUdajuRole
            // 
            this.mniCisSubjektUdajuRole.Caption = "Role subjektu údajů...";
            this.mniCisSubjektUdajuRole.Id = 27;
            this.mniCisSubjektUdajuRole.Name = "mniCisSubjektUdajuRole";
            this.mniCisSubjektUdajuRole.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniCisSubjektUdajuRole_ItemClick);
            // 
            // mniCisOsobniUdajeAtributy
            // 
            this.mniCisOsobniUdajeAtributy.Caption = "Atributy osobních údajů...";
            this.mniCisOsobniUdajeAtributy.Id = 28;
            this.mniCisOsobniUdajeAtributy.Name = "mniCisOsobniUdajeAtributy";
            this.mniCisOsobniUdajeAtributy.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniCisOsobniUdajeAtributy_ItemClick);
            // 
            // mniCisLegislativa
            // 
            this.mniCisLegislativa.Caption = "Legislativa...";
            this.mniCisLegislativa.Id = 22;
            this.mniCisLegislativa.Name = "mniCisLegislativa";
            this.mniCisLegislativa.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniCisLegislativa_ItemClick);
            // 
            // mniCisPravniZaklad
            // 
            this.mniCisPravniZaklad.Caption = "Právní základ...";
            this.mniCisPravniZaklad.Id = 23;
            this.mniCisPravniZaklad.Name = "mniCisPravniZaklad";
            this.mniCisPravniZaklad.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniCisPravniZaklad_ItemClick);
            // 
            // mniCisKategorieZvlastnichOu
            // 
            this.mniCisKategorieZvlastnichOu.Caption = "Kategorie zvláštních OÚ...";
            this.mniCisKategorieZvlastnichOu.Id = 24;
            this.mniCisKategorieZvlastnichOu.Name = "mniCisKategorieZvlastnichOu";
            this.mniCisKategorieZvlastnichOu.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniCisKategorieZvlastnichOu_ItemClick);
            // 
            // mniPrehledAplikaci
            // 
            this.mniPrehledAplikaci.Caption = "Přehled agend...";
            this.mniPrehledAplikaci.Id = 29;
            this.mniPrehledAplikaci.Name = "mniPrehledAplikaci";
            this.mniPrehledAplikaci.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniPrehledAplikaci_ItemClick);
            // 
            // mnuNastroje
            // 
            this.mnuNastroje.Caption = "Nástroje";
            this.mnuNastroje.Id = 9;
            this.mnuNastroje.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiKonfigurace)});
            this.mnuNastroje.Name = "mnuNastroje";
            this.mnuNastroje.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // bbiKonfigurace
            // 
            this.bbiKonfigurace.Caption = "Konfigurace...";
            this.bbiKonfigurace.Id = 10;
            this.bbiKonfigurace.Name = "bbiKonfigurace";
            // 
            // mnuOkna
            // 
            this.mnuOkna.Caption = "Okna";
            this.mnuOkna.Id = 6;
            this.mnuOkna.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniOknaKaskada, true),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniOknaDlazdiceVertikal),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniOknaDlazdiceHorizontal),
            new DevExpress.XtraBars.LinkPersistInfo(this.barMdiChildrenListItem1, true)});
            this.mnuOkna.Name = "mnuOkna";
            // 
            // mniOknaKaskada
            // 
            this.mniOknaKaskada.Caption = "Kaskáda";
            this.mniOknaKaskada.Id = 16;
            this.mniOknaKaskada.Name = "mniOknaKaskada";
            this.mniOknaKaskada.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniOknaKaskada_ItemClick);
            // 
            // mniOknaDlazdiceVertikal
            // 
            this.mniOknaDlazdiceVertikal.Caption = "Dlaždice vedle sebe";
            this.mniOknaDlazdiceVertikal.Id = 15;
            this.mniOknaDlazdiceVertikal.Name = "mniOknaDlazdiceVertikal";
            this.mniOknaDlazdiceVertikal.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniOknaDlazdiceVertikal_ItemClick);
            // 
            // mniOknaDlazdiceHorizontal
            // 
            this.mniOknaDlazdiceHorizontal.Caption = "Dlaždice pod sebou";
            this.mniOknaDlazdiceHorizontal.Id = 19;
            this.mniOknaDlazdiceHorizontal.Name = "mniOknaDlazdiceHorizontal";
            this.mniOknaDlazdiceHorizontal.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniOknaDlazdiceHorizontal_ItemClick);
            // 
            // barMdiChildrenListItem1
            // 
            this.barMdiChildrenListItem1.Caption = "barMdiChildrenListItem1";
            this.barMdiChildrenListItem1.Id = 7;
            this.barMdiChildrenListItem1.Name = "barMdiChildrenListItem1";
            // 
            // mnuNapoveda
            // 
            this.mnuNapoveda.Caption = "Nápověda";
            this.mnuNapoveda.Id = 3;
            this.mnuNapoveda.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniNovinkyVeVerzi),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniAbout, true)});
            this.mnuNapoveda.Name = "mnuNapoveda";
            // 
            // mniNovinkyVeVerzi
            // 
            this.mniNovinkyVeVerzi.Caption = "Novinky ve verzi...";
            this.mniNovinkyVeVerzi.Id = 8;
            this.mniNovinkyVeVerzi.Name = "mniNovinkyVeVerzi";
            this.mniNovinkyVeVerzi.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniNovinkyVeVerzi_ItemClick);
            // 
            // mniAbout
            // 
            this.mniAbout.Caption = "O aplikaci...";
            this.mniAbout.Id = 4;
            this.mniAbout.Name = "mniAbout";
            this.mniAbout.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.mniAbout_ItemClick);
            // 
            // barStatusbar
            // 
            this.barStatusbar.BarName = "Status bar";
            this.barStatusbar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom;
            this.barStatusbar.DockCol = 0;
            this.barStatusbar.DockRow = 0;
            this.barStatusbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom;
            this.barStatusbar.OptionsBar.AllowQuickCustomization = false;
            this.barStatusbar.OptionsBar.DrawDragBorder = false;
            this.barStatusbar.OptionsBar.UseWholeRow = true;
            this.barStatusbar.Text = "Status bar";
            // 
            // barAndDockingController1
            // 
            this.barAndDockingController1.PropertiesBar.AllowLinkLighting = false;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            // 
            // dockManager1
            // 
            this.dockManager1.Controller = this.barAndDockingController1;
            this.dockManager1.Form = this;
            this.dockManager1.RootPanels.AddRange(new DevExpress.XtraBars.Docking.DockPanel[] {
            this.dockPanel1});
            this.dockManager1.TopZIndexControls.AddRange(new string[] {
            "DevExpress.XtraBars.BarDockControl",
            "System.Windows.Forms.StatusBar",
            "DevExpress.XtraBars.Ribbon.RibbonStatusBar",
            "DevExpress.XtraBars.Ribbon.RibbonControl"});
            // 
            // dockPanel1
            // 
            this.dockPanel1.Controls.Add(this.dockPanel1_Container);
            this.dockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left;
            this.dockPanel1.ID = new System.Guid("96861675-da30-409c-9438-16edaa527a8e");
            this.dockPanel1.Location = new System.Drawing.Point(0, 70);
            this.dockPanel1.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            this.dockPanel1.Name = "dockPanel1";
            this.dockPanel1.Size = new System.Drawing.Size(315, 923);
            this.dockPanel1.Text = "Úloha";
            // 
            // dockPanel1_Container
            // 
            this.dockPanel1_Container.Controls.Add(this.treeList1);
            this.dockPanel1_Container.Location = new System.Drawing.Point(3, 27);
            this.dockPanel1_Container.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            this.dockPanel1_Container.Name = "dockPanel1_Container";
            this.dockPanel1_Container.Size = new System.Drawing.Size(309, 893);
            this.dockPanel1_Container.TabIndex = 0;
            // 
            // treeList1
            // 
            this.treeList1.Columns.AddRange(new DevExpress.XtraTreeList.Columns.TreeListColumn[] {
            this.treeListColumn1,
            this.treeListColumn2});
            this.treeList1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.treeList1.Location = new System.Drawing.Point(0, 0);
            this.treeList1.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            this.treeList1.Name = "treeList1";
            this.treeList1.BeginUnboundLoad();
            this.treeList1.AppendNode(new object[] {
            "Agendové listy",
            "1"}, -1);
            this.treeList1.EndUnboundLoad();
            this.treeList1.OptionsBehavior.Editable = false;
            this.treeList1.Size = new System.Drawing.Size(309, 893);
            this.treeList1.TabIndex = 0;
            this.treeList1.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.treeList1_MouseDoubleClick);
            // 
            // treeListColumn1
            // 
            this.treeListColumn1.Caption = "Název";
            this.treeListColumn1.FieldName = "treeListColumn1";
            this.treeListColumn1.MinWidth = 56;
            this.treeListColumn1.Name = "treeListColumn1";
            this.treeListColumn1.Visible = true;
            this.treeListColumn1.VisibleIndex = 0;
            this.treeListColumn1.Width = 74;
            // 
            // treeListColumn2
            // 
            this.treeListColumn2.Caption = "ID";
            this.treeListColumn2.FieldName = "ID";
            this.treeListColumn2.Name = "treeListColumn2";
            this.treeListColumn2.Width = 25;
            // 
            // barSubItem5
            // 
            this.barSubItem5.Caption = "Vzhled";
            this.barSubItem5.Id = 11;
            this.barSubItem5.Name = "barSubItem5";
            // 
            // mniOknaMinimalizovat
            // 
            this.mniOknaMinimalizovat.Caption = "Vše minimalizovat";
            this.mniOknaMinimalizovat.Id = 17;
            this.mniOknaMinimalizovat.Name = "mniOknaMinimalizovat";
            // 
            // barButtonItem5
            // 
            this.barButtonItem5.Caption = "Vše obnovit";
            this.barButtonItem5.Id = 18;
            this.barButtonItem5.Name = "barButtonItem5";
            // 
            // mniCisKategorieZamestnance
            // 
            this.mniCisKategorieZamestnance.Caption = "Kategorie zaměstnance...";
            this.mniCisKategorieZamestnance.Description = "Kategorie (role) subjektu údajů z pohledu zaměstnance.";
            this.mniCisKategorieZamestnance.Id = 25;
            this.mniCisKategorieZamestnance.Name = "mniCisKategorieZamestnance";
            // 
            // mniKategorieUdaju
            // 
            this.mniKategorieUdaju.Caption = "Kategorie údajů...";
            this.mniKategorieUdaju.Id = 26;
            this.mniKategorieUdaju.Name = "mniKategorieUdaju";
            // 
            // mniSeznamAplikaci
            // 
            this.mniSeznamAplikaci.Caption = "Seznam agend...";
            this.mniSeznamAplikaci.Id = 30;
            this.mniSeznamAplikaci.Name = "mniSeznamAplikaci";
            // 
            // barButtonItem1
            // 
            this.barButtonItem1.Caption = "444";
            this.barButtonItem1.Id = 32;
            this.barButtonItem1.Name = "barButtonItem1";
            // 
            // barToolbarsListItem1
            // 
            this.barToolbarsListItem1.Caption = "Zobrazení AL";
            this.barToolbarsListItem1.Id = 34;
            this.barToolbarsListItem1.Name = "barToolbarsListItem1";
            // 
            // barSubItem7
            // 
            this.barSubItem7.Caption = "Tisk Al";
            this.barSubItem7.Id = 36;
            this.barSubItem7.Name = "barSubItem7";
            // 
            // mniTestTiskAL
            // 
            this.mniTestTiskAL.Caption = "Tisk AL";
            this.mniTestTiskAL.Id = 37;
            this.mniTestTiskAL.Name = "mniTestTiskAL";
            // 
            // xtraTabbedMdiManager1
            // 
            this.xtraTabbedMdiManager1.Controller = this.barAndDockingController1;
            this.xtraTabbedMdiManager1.MdiParent = this;
            this.xtraTabbedMdiManager1.ToolTipController = this.defaultToolTipController1.DefaultController;
            // 
            // defaultLookAndFeel1
            // 
            this.defaultLookAndFeel1.LookAndFeel.SkinName = "iMaginary";
            // 
            // barSubItem1
            // 
            this.barSubItem1.Caption = "Úloha";
            this.barSubItem1.Id = 0;
            this.barSubItem1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniPrehledMajitelu),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniExit, true)});
            this.barSubItem1.Name = "barSubItem1";
            // 
            // bsiUloha
            // 
            this.bsiUloha.Caption = "Úloha";
            this.bsiUloha.Id = 0;
            this.bsiUloha.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.mniPrehledMajitelu),
            new DevExpress.XtraBars.LinkPersistInfo(this.mniExit, true)});
            this.bsiUloha.Name = "bsiUloha";
            // 
            // barSubItem4
            // 
            this.barSubItem4.Caption = "Nástroje";
            this.barSubItem4.Id = 9;
            this.barSubItem4.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiKonfigurace)});
            this.barSubItem4.Name = "barSubItem4";
            // 
            // barSubItem3
            // 
            this.barSubItem3.Caption = "Okna";
            this.barSubItem3.Id = 6;
            this.barSubItem3.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barMdiChildrenListItem1)});
            this.barSubItem3.Name = "barSubItem3";
            // 
            // FrmMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 19F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1856, 1017);
            this.Controls.Add(this.dockPanel1);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.IsMdiContainer = true;
            this.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            this.Name = "FrmMain";
            this.Text = "Renneren Fenix - Ochrana Osobních Údajů";
            this.Activated += new System.EventHandler(this.FrmMain_Activated);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmMain_FormClosed_1);
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barAndDockingController1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dockManager1)).EndInit();
            this.dockPanel1.ResumeLayout(false);
            this.dockPanel1_Container.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.treeList1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.xtraTabbedMdiManager1)).EndInit();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar barToolbar;
        private DevExpress.XtraBars.Bar barMenu;
        private DevExpress.XtraBars.Bar barStatusbar;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.BarSubItem mnuUloha;
        private DevExpress.XtraBars.BarButtonItem mniPrehledMajitelu;
        private DevExpress.XtraBars.BarButtonItem mniExit;
        private DevExpress.XtraBars.BarSubItem mnuNapoveda;
        private DevExpress.XtraBars.BarButtonItem mniAbout;
        private DevExpress.XtraBars.BarButtonItem barButtonItem4;
        private DevExpress.XtraBars.BarSubItem mnuOkna;
        private DevExpress.XtraBars.BarMdiChildrenListItem barMdiChildrenListItem1;
        private DevExpress.XtraBars.BarSubItem mnuNastroje;
        private DevExpress.XtraBars.BarButtonItem bbiKonfigurace;
        private DevExpress.XtraBars.BarButtonItem mniNovinkyVeVerzi;
        private DevExpress.XtraBars.Docking.DockManager dockManager1;
        private DevExpress.XtraBars.Docking.DockPanel dockPanel1;
        private DevExpress.XtraBars.Docking.ControlContainer dockPanel1_Container;
        private DevExpress.XtraTabbedMdi.XtraTabbedMdiManager xtraTabbedMdiManager1;
        private DevExpress.XtraBars.BarSubItem barSubItem5;
        private DevExpress.LookAndFeel.DefaultLookAndFeel defaultLookAndFeel1;
        private DevExpress.XtraBars.BarAndDockingController barAndDockingController1;
        private DevExpress.XtraTreeList.TreeList treeList1;
        private DevExpress.XtraTreeList.Columns.TreeListColumn treeListColumn1;
        private DevExpress.XtraBars.BarSubItem barSubItem1;
        private DevExpress.XtraBars.BarSubItem bsiUloha;
        private DevExpress.XtraBars.BarSubItem mnuCiselniky;
        private DevExpress.XtraBars.BarSubItem barSubItem4;
        private DevExpress.XtraBars.BarSubItem barSubItem3;
        private DevExpress.Utils.DefaultToolTipController defaultToolTipController1;
        private DevExpress.XtraBars.BarButtonItem mniAgendoveListy;
        private DevExpress.XtraBars.BarButtonItem mniOknaDlazdiceVertikal;
        private DevExpress.XtraBars.BarButtonItem mniOknaKaskada;
        private DevExpress.XtraBars.BarButtonItem mniOknaMinimalizovat;
        private DevExpress.XtraBars.BarButtonItem barButtonItem5;
        private DevExpress.XtraTreeList.Columns.TreeListColumn treeListColumn2;
        private DevExpress.XtraBars.BarButtonItem mniOknaDlazdiceHorizontal;
        private DevExpress.XtraBars.BarButtonItem mniEvidenceSouhlasu;
        private DevExpress.XtraBars.BarButtonItem mniZaznamyOCinnostech;
        private DevExpress.XtraBars.BarButtonItem mniCisLegislativa;
        private DevExpress.XtraBars.BarButtonItem mniCisPravniZaklad;
        private DevExpress.XtraBars.BarButtonItem mniCisKategorieZvlastnichOu;
        private DevExpress.XtraBars.BarButtonItem mniCisKategorieZamestnance;
        private DevExpress.XtraBars.BarButtonItem mniKategorieUdaju;
        private DevExpress.XtraBars.BarButtonItem mniCisSubjektUdajuRole;
        private DevExpress.XtraBars.BarButtonItem mniCisOsobniUdajeAtributy;
        private DevExpress.XtraBars.BarButtonItem mniPrehledAplikaci;
        private DevExpress.XtraBars.BarButtonItem mniSeznamAplikaci;
        private DevExpress.XtraBars.BarSubItem barSubItem2;
        private DevExpress.XtraBars.BarButtonItem barButtonItem1;
        private DevExpress.XtraBars.BarSubItem barSubItem6;
        private DevExpress.XtraBars.BarButtonItem mniTestZobrazeniAL;
        private DevExpress.XtraBars.BarToolbarsListItem barToolbarsListItem1;
        private DevExpress.XtraBars.BarButtonItem mniTestTiskALzAgendy;
        private DevExpress.XtraBars.BarSubItem barSubItem7;
        private DevExpress.XtraBars.BarToolbarsListItem mniTestTiskAL;
    }
}
