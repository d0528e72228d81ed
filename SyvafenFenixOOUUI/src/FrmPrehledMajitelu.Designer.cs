namespace Syvafen.Fenix.OOU.UI
{
    partial class FrmPrehledMajitelu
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
            DevExpress.XtraGrid.GridLevelNode gridLevelNode1 = new DevExpress.XtraGrid.GridLevelNode();
            this.gridView2 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colid = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colico_majitel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid_typ_subjektu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coltyp_subjektu_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colsubjekt_ico_majitel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colico_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coladresa_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_titul = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_jmeno = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_prijmeni = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_nazev_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_ico = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_adresa = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_kontakt_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_telefon = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_email = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.dtsMajitelKonfig = new Syvafen.Fenix.OOU.Business.DB.DtsMajitelKonfig();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colico = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldic_ico = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnaz_org = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnaz_org1r = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnaz_org2r = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid_uzivatel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.collogin_uziv = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldatumcas_zmeny = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dtmMajitelKonfig = new Syvafen.Fenix.OOU.Business.DB.DtmMajitelKonfig(this.components);
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.bar1 = new DevExpress.XtraBars.Bar();
            this.tbEditovat = new DevExpress.XtraBars.BarButtonItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsMajitelKonfig)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // gridView2
            // 
            this.gridView2.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colid,
            this.colico_majitel,
            this.colid_typ_subjektu,
            this.coltyp_subjektu_nazev,
            this.colsubjekt_ico_majitel,
            this.colico_txt,
            this.colnazev_txt,
            this.coladresa_txt,
            this.colkontakt_titul,
            this.colkontakt_jmeno,
            this.colkontakt_prijmeni,
            this.colkontakt_nazev_txt,
            this.coljeden_subjekt_ico,
            this.coljeden_subjekt_nazev,
            this.coljeden_subjekt_adresa,
            this.coljeden_kontakt_nazev,
            this.colkontakt_telefon,
            this.colkontakt_email});
            this.gridView2.GridControl = this.gridControl1;
            this.gridView2.Name = "gridView2";
            this.gridView2.OptionsBehavior.Editable = false;
            this.gridView2.OptionsDetail.ShowDetailTabs = false;
            this.gridView2.OptionsView.ShowGroupPanel = false;
            // 
            // colid
            // 
            this.colid.Caption = "ID";
            this.colid.FieldName = "id";
            this.colid.Name = "colid";
            // 
            // colico_majitel
            // 
            this.colico_majitel.Caption = "IČ majitele";
            this.colico_majitel.FieldName = "ico_majitel";
            this.colico_majitel.Name = "colico_majitel";
            // 
            // colid_typ_subjektu
            // 
            this.colid_typ_subjektu.Caption = "ID typu subjektu";
            this.colid_typ_subjektu.FieldName = "id_typ_subjektu";
            this.colid_typ_subjektu.Name = "colid_typ_subjektu";
            // 
            // coltyp_subjektu_nazev
            // 
            this.coltyp_subjektu_nazev.Caption = "Typ";
            this.coltyp_subjektu_nazev.FieldName = "typ_subjektu_nazev";
            this.coltyp_subjektu_nazev.Name = "coltyp_subjektu_nazev";
            this.coltyp_subjektu_nazev.Visible = true;
            this.coltyp_subjektu_nazev.VisibleIndex = 0;
            // 
            // colsubjekt_ico_majitel
            // 
            this.colsubjekt_ico_majitel.Caption = "subjekt_ico_majitel";
            this.colsubjekt_ico_majitel.FieldName = "subjekt_ico_majitel";
            this.colsubjekt_ico_majitel.Name = "colsubjekt_ico_majitel";
            // 
            // colico_txt
            // 
            this.colico_txt.Caption = "ico_txt";
            this.colico_txt.FieldName = "ico_txt";
            this.colico_txt.Name = "colico_txt";
            // 
            // colnazev_txt
            // 
            this.colnazev_txt.Caption = "nazev_txt";
            this.colnazev_txt.FieldName = "nazev_txt";
            this.colnazev_txt.Name = "colnazev_txt";
            // 
            // coladresa_txt
            // 
            this.coladresa_txt.Caption = "adresa_txt";
            this.coladresa_txt.FieldName = "adresa_txt";
            this.coladresa_txt.Name = "coladresa_txt";
            // 
            // colkontakt_titul
            // 
            this.colkontakt_titul.Caption = "kontakt_titul";
            this.colkontakt_titul.FieldName = "kontakt_titul";
            this.colkontakt_titul.Name = "colkontakt_titul";
            // 
            // colkontakt_jmeno
            // 
            this.colkontakt_jmeno.Caption = "kontakt_jmeno";
            this.colkontakt_jmeno.FieldName = "kontakt_jmeno";
            this.colkontakt_jmeno.Name = "colkontakt_jmeno";
            // 
            // colkontakt_prijmeni
            // 
            this.colkontakt_prijmeni.Caption = "kontakt_prijmeni";
            this.colkontakt_prijmeni.FieldName = "kontakt_prijmeni";
            this.colkontakt_prijmeni.Name = "colkontakt_prijmeni";
            // 
            // colkontakt_nazev_txt
            // 
            this.colkontakt_nazev_txt.Caption = "kontakt_nazev_txt";
            this.colkontakt_nazev_txt.FieldName = "kontakt_nazev_txt";
            this.colkontakt_nazev_txt.Name = "colkontakt_nazev_txt";
            // 
            // coljeden_subjekt_ico
            // 
            this.coljeden_subjekt_ico.Caption = "IČ";
            this.coljeden_subjekt_ico.DisplayFormat.FormatString = "00000000";
            this.coljeden_subjekt_ico.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.coljeden_subjekt_ico.FieldName = "jeden_subjekt_ico";
            this.coljeden_subjekt_ico.Name = "coljeden_subjekt_ico";
            this.coljeden_subjekt_ico.OptionsColumn.ReadOnly = true;
            this.coljeden_subjekt_ico.Visible = true;
            this.coljeden_subjekt_ico.VisibleIndex = 1;
            // 
            // coljeden_subjekt_nazev
            // 
            this.coljeden_subjekt_nazev.Caption = "Název";
            this.coljeden_subjekt_nazev.FieldName = "jeden_subjekt_nazev";
            this.coljeden_subjekt_nazev.Name = "coljeden_subjekt_nazev";
            this.coljeden_subjekt_nazev.OptionsColumn.ReadOnly = true;
            this.coljeden_subjekt_nazev.Visible = true;
            this.coljeden_subjekt_nazev.VisibleIndex = 2;
            // 
            // coljeden_subjekt_adresa
            // 
            this.coljeden_subjekt_adresa.Caption = "Adresa";
            this.coljeden_subjekt_adresa.FieldName = "jeden_subjekt_adresa";
            this.coljeden_subjekt_adresa.Name = "coljeden_subjekt_adresa";
            this.coljeden_subjekt_adresa.OptionsColumn.ReadOnly = true;
            this.coljeden_subjekt_adresa.Visible = true;
            this.coljeden_subjekt_adresa.VisibleIndex = 3;
            // 
            // coljeden_kontakt_nazev
            // 
            this.coljeden_kontakt_nazev.Caption = "Pověřenec / kontakt";
            this.coljeden_kontakt_nazev.FieldName = "jeden_kontakt_nazev";
            this.coljeden_kontakt_nazev.Name = "coljeden_kontakt_nazev";
            this.coljeden_kontakt_nazev.OptionsColumn.ReadOnly = true;
            this.coljeden_kontakt_nazev.Visible = true;
            this.coljeden_kontakt_nazev.VisibleIndex = 4;
            // 
            // colkontakt_telefon
            // 
            this.colkontakt_telefon.Caption = "Telefon kontaktu";
            this.colkontakt_telefon.FieldName = "kontakt_telefon";
            this.colkontakt_telefon.Name = "colkontakt_telefon";
            this.colkontakt_telefon.Visible = true;
            this.colkontakt_telefon.VisibleIndex = 5;
            // 
            // colkontakt_email
            // 
            this.colkontakt_email.Caption = "Email kontaktu";
            this.colkontakt_email.FieldName = "kontakt_email";
            this.colkontakt_email.Name = "colkontakt_email";
            this.colkontakt_email.Visible = true;
            this.colkontakt_email.VisibleIndex = 6;
            // 
            // gridControl1
            // 
            this.gridControl1.DataMember = "MajitelSubjektZmena";
            this.gridControl1.DataSource = this.dtsMajitelKonfig;
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            gridLevelNode1.LevelTemplate = this.gridView2;
            gridLevelNode1.RelationName = "MajitelSubjektZmena_Subjekty";
            this.gridControl1.LevelTree.Nodes.AddRange(new DevExpress.XtraGrid.GridLevelNode[] {
            gridLevelNode1});
            this.gridControl1.Location = new System.Drawing.Point(0, 24);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(800, 426);
            this.gridControl1.TabIndex = 0;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1,
            this.gridView2});
            // 
            // dtsMajitelKonfig
            // 
            this.dtsMajitelKonfig.DataSetName = "DtsMajitelKonfig";
            this.dtsMajitelKonfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colico,
            this.coldic_ico,
            this.colnaz_org,
            this.colnaz_org1r,
            this.colnaz_org2r,
            this.colid_uzivatel,
            this.collogin_uziv,
            this.coldatumcas_zmeny});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsView.ShowAutoFilterRow = true;
            this.gridView1.DoubleClick += new System.EventHandler(this.gridView1_DoubleClick);
            // 
            // colico
            // 
            this.colico.Caption = "IČ";
            this.colico.DisplayFormat.FormatString = "00000000";
            this.colico.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.colico.FieldName = "ico";
            this.colico.Name = "colico";
            this.colico.Visible = true;
            this.colico.VisibleIndex = 0;
            this.colico.Width = 85;
            // 
            // coldic_ico
            // 
            this.coldic_ico.Caption = "DIČ";
            this.coldic_ico.FieldName = "dic_ico";
            this.coldic_ico.Name = "coldic_ico";
            this.coldic_ico.Width = 85;
            // 
            // colnaz_org
            // 
            this.colnaz_org.Caption = "Zkrácený název";
            this.colnaz_org.FieldName = "naz_org";
            this.colnaz_org.Name = "colnaz_org";
            this.colnaz_org.Visible = true;
            this.colnaz_org.VisibleIndex = 1;
            this.colnaz_org.Width = 146;
            // 
            // colnaz_org1r
            // 
            this.colnaz_org1r.Caption = "Název";
            this.colnaz_org1r.FieldName = "naz_org1r";
            this.colnaz_org1r.Name = "colnaz_org1r";
            this.colnaz_org1r.Visible = true;
            this.colnaz_org1r.VisibleIndex = 2;
            this.colnaz_org1r.Width = 202;
            // 
            // colnaz_org2r
            // 
            this.colnaz_org2r.Caption = "Název 2. řádek";
            this.colnaz_org2r.FieldName = "naz_org2r";
            this.colnaz_org2r.Name = "colnaz_org2r";
            this.colnaz_org2r.Visible = true;
            this.colnaz_org2r.VisibleIndex = 3;
            this.colnaz_org2r.Width = 137;
            // 
            // colid_uzivatel
            // 
            this.colid_uzivatel.Caption = "ID Uživatel";
            this.colid_uzivatel.FieldName = "id_uzivatel";
            this.colid_uzivatel.Name = "colid_uzivatel";
            // 
            // collogin_uziv
            // 
            this.collogin_uziv.Caption = "Změnil";
            this.collogin_uziv.FieldName = "login_uziv";
            this.collogin_uziv.Name = "collogin_uziv";
            this.collogin_uziv.Visible = true;
            this.collogin_uziv.VisibleIndex = 4;
            this.collogin_uziv.Width = 103;
            // 
            // coldatumcas_zmeny
            // 
            this.coldatumcas_zmeny.Caption = "Datum změny";
            this.coldatumcas_zmeny.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm";
            this.coldatumcas_zmeny.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
            this.coldatumcas_zmeny.FieldName = "datumcas_zmeny";
            this.coldatumcas_zmeny.Name = "coldatumcas_zmeny";
            this.coldatumcas_zmeny.Visible = true;
            this.coldatumcas_zmeny.VisibleIndex = 5;
            this.coldatumcas_zmeny.Width = 106;
            // 
            // barManager1
            // 
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.bar1});
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.tbEditovat});
            this.barManager1.MaxItemId = 1;
            // 
            // bar1
            // 
            this.bar1.BarName = "Tools";
            this.bar1.DockCol = 0;
            this.bar1.DockRow = 0;
            this.bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.bar1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.tbEditovat)});
            this.bar1.OptionsBar.AllowQuickCustomization = false;
            this.bar1.OptionsBar.DisableClose = true;
            this.bar1.OptionsBar.DisableCustomization = true;
            this.bar1.OptionsBar.DrawDragBorder = false;
            this.bar1.OptionsBar.UseWholeRow = true;
            this.bar1.Text = "Nástroje";
            // 
            // tbEditovat
            // 
            this.tbEditovat.Caption = "Editovat správce";
            this.tbEditovat.Hint = "Editace identifikačních údajů správce";
            this.tbEditovat.Id = 0;
            this.tbEditovat.Name = "tbEditovat";
            this.tbEditovat.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.tbEditovat_ItemClick);
            // 
            // FrmPrehledMajitelu
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(800, 450);
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "FrmPrehledMajitelu";
            this.Text = "Přehled nastavení majitelů";
            this.Load += new System.EventHandler(this.FrmPrehledMajitelu_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsMajitelKonfig)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView2;
        private Syvafen.Fenix.OOU.Business.DB.DtmMajitelKonfig dtmMajitelKonfig;
        private Syvafen.Fenix.OOU.Business.DB.DtsMajitelKonfig dtsMajitelKonfig;
        private DevExpress.XtraGrid.Columns.GridColumn colid;
        private DevExpress.XtraGrid.Columns.GridColumn colico_majitel;
        private DevExpress.XtraGrid.Columns.GridColumn colid_typ_subjektu;
        private DevExpress.XtraGrid.Columns.GridColumn coltyp_subjektu_nazev;
        private DevExpress.XtraGrid.Columns.GridColumn colsubjekt_ico_majitel;
        private DevExpress.XtraGrid.Columns.GridColumn colico_txt;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_txt;
        private DevExpress.XtraGrid.Columns.GridColumn coladresa_txt;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_titul;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_jmeno;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_prijmeni;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_nazev_txt;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_telefon;
        private DevExpress.XtraGrid.Columns.GridColumn colkontakt_email;
        private DevExpress.XtraGrid.Columns.GridColumn coljeden_kontakt_nazev;
        private DevExpress.XtraGrid.Columns.GridColumn coljeden_subjekt_ico;
        private DevExpress.XtraGrid.Columns.GridColumn coljeden_subjekt_nazev;
        private DevExpress.XtraGrid.Columns.GridColumn coljeden_subjekt_adresa;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn colico;
        private DevExpress.XtraGrid.Columns.GridColumn coldic_ico;
        private DevExpress.XtraGrid.Columns.GridColumn colnaz_org;
        private DevExpress.XtraGrid.Columns.GridColumn colnaz_org1r;
        private DevExpress.XtraGrid.Columns.GridColumn colnaz_org2r;
        private DevExpress.XtraGrid.Columns.GridColumn colid_uzivatel;
        private DevExpress.XtraGrid.Columns.GridColumn collogin_uziv;
        private DevExpress.XtraGrid.Columns.GridColumn coldatumcas_zmeny;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar bar1;
        private DevExpress.XtraBars.BarButtonItem tbEditovat;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
    }
}
