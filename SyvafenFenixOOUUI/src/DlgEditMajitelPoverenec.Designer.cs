namespace Syvafen.Fenix.OOU.UI
{
    partial class DlgEditMajitelPoverenec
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
            this.colIdAgendovyList = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colico_majitel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid_typ_subjektu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colsubjekt_ico_majitel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colico_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coladresa_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_titul = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_jmeno = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_prijmeni = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_nazev_txt = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coltyp_subjektu_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_ico = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_subjekt_adresa = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coljeden_kontakt_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_telefon = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkontakt_email = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.dtsAgendoveListyKonfig = new Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListyKonfig();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colid_agendovy_list = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colje_ou_z_rozsudku = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldoba_archivace = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coltech_bezpecnost_opatreni = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid_uzivatel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldatumcas_zmeny = new DevExpress.XtraGrid.Columns.GridColumn();
            this.collogin_uziv = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_apl = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_modulu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_AL = new DevExpress.XtraGrid.Columns.GridColumn();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblMajitelNazev = new DevExpress.XtraEditors.LabelControl();
            this.masterBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtsMajitelKonfig = new Syvafen.Fenix.OOU.Business.DB.DtsMajitelKonfig();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lblMajitelIco = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.pgSpravce = new System.Windows.Forms.TabPage();
            this.gbPoverenec = new System.Windows.Forms.GroupBox();
            this.lblPoverenecNazev = new DevExpress.XtraEditors.LabelControl();
            this.txtPoverenecNazev = new DevExpress.XtraEditors.TextEdit();
            this.spravceDataView = new System.Data.DataView();
            this.txtPoverenecEmail = new DevExpress.XtraEditors.TextEdit();
            this.txtPoverenecTelefon = new DevExpress.XtraEditors.TextEdit();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.panelPoverenecFo = new System.Windows.Forms.Panel();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.txtPoverenecPrijmeni = new DevExpress.XtraEditors.TextEdit();
            this.txtPoverenecJmeno = new DevExpress.XtraEditors.TextEdit();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.txtPoverenecTitul = new DevExpress.XtraEditors.TextEdit();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.rioPoverenecTypPo = new DevExpress.XtraEditors.RadioGroup();
            this.rioSpravceJinyMajitel = new DevExpress.XtraEditors.RadioGroup();
            this.cbMajitelJakoSpravce = new DevExpress.XtraEditors.LookUpEdit();
            this.spravceMajitelBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.gbUdajeSpravceRucne = new System.Windows.Forms.GroupBox();
            this.txtSpravceAdresa = new DevExpress.XtraEditors.TextEdit();
            this.txtSpravceNazev = new DevExpress.XtraEditors.TextEdit();
            this.txtSpravceIco = new DevExpress.XtraEditors.TextEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.pgAgendy = new System.Windows.Forms.TabPage();
            this.dtsFenix = new Syvafen.Fenix.OOU.Business.DB.DtsFenix();
            this.zpracovatelDataView = new System.Data.DataView();
            this.zpracovatelMajitelBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.btnOk = new System.Windows.Forms.Button();
            this.btnStorno = new System.Windows.Forms.Button();
            this.dataView1 = new System.Data.DataView();
            this.dtmMajitelKonfig = new Syvafen.Fenix.OOU.Business.DB.DtmMajitelKonfig(this.components);
            this.dtmFenix = new Syvafen.Fenix.OOU.Business.DB.DtmFenix(this.components);
            this.subjektyDataView = new System.Data.DataView();
            this.agendoveListyBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dataView2 = new System.Data.DataView();
            this.dtmAgendoveListyKonfig = new Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListyKonfig(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListyKonfig)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.masterBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsMajitelKonfig)).BeginInit();
            this.tabControl1.SuspendLayout();
            this.pgSpravce.SuspendLayout();
            this.gbPoverenec.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceDataView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecEmail.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTelefon.Properties)).BeginInit();
            this.panelPoverenecFo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecPrijmeni.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecJmeno.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTitul.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioPoverenecTypPo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioSpravceJinyMajitel.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMajitelJakoSpravce.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceMajitelBindingSource)).BeginInit();
            this.gbUdajeSpravceRucne.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceAdresa.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceIco.Properties)).BeginInit();
            this.pgAgendy.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelDataView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelMajitelBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.subjektyDataView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.agendoveListyBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView2)).BeginInit();
            this.SuspendLayout();
            // 
            // gridView2
            // 
            this.gridView2.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colIdAgendovyList,
            this.colid,
            this.colico_majitel,
            this.colid_typ_subjektu,
            this.colsubjekt_ico_majitel,
            this.colico_txt,
            this.colnazev_txt,
            this.coladresa_txt,
            this.colkontakt_titul,
            this.colkontakt_jmeno,
            this.colkontakt_prijmeni,
            this.colkontakt_nazev_txt,
            this.coltyp_subjektu_nazev,
            this.coljeden_subjekt_ico,
            this.coljeden_subjekt_nazev,
            this.coljeden_subjekt_adresa,
            this.coljeden_kontakt_nazev,
            this.colkontakt_telefon,
            this.colkontakt_email});
            this.gridView2.GridControl = this.gridControl1;
            this.gridView2.Name = "gridView2";
            this.gridView2.OptionsBehavior.Editable = false;
            this.gridView2.OptionsView.ShowGroupPanel = false;
            // 
            // colIdAgendovyList
            // 
            this.colIdAgendovyList.Caption = "id_agendovy_list";
            this.colIdAgendovyList.FieldName = "id_agendovy_list";
            this.colIdAgendovyList.Name = "colIdAgendovyList";
            // 
            // colid
            // 
            this.colid.Caption = "id";
            this.colid.FieldName = "id";
            this.colid.Name = "colid";
            // 
            // colico_majitel
            // 
            this.colico_majitel.Caption = "ico_majitel";
            this.colico_majitel.FieldName = "ico_majitel";
            this.colico_majitel.Name = "colico_majitel";
            // 
            // colid_typ_subjektu
            // 
            this.colid_typ_subjektu.Caption = "id_typ_subjektu";
            this.colid_typ_subjektu.FieldName = "id_typ_subjektu";
            this.colid_typ_subjektu.Name = "colid_typ_subjektu";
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
            // coltyp_subjektu_nazev
            // 
            this.coltyp_subjektu_nazev.Caption = "Typ";
            this.coltyp_subjektu_nazev.FieldName = "typ_subjektu_nazev";
            this.coltyp_subjektu_nazev.Name = "coltyp_subjektu_nazev";
            this.coltyp_subjektu_nazev.Visible = true;
            this.coltyp_subjektu_nazev.VisibleIndex = 0;
            // 
            // coljeden_subjekt_ico
            // 
            this.coljeden_subjekt_ico.Caption = "Ič";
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
            this.coljeden_kontakt_nazev.Caption = "Kontakt";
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
            this.gridControl1.DataMember = "AgendoveListy";
            this.gridControl1.DataSource = this.dtsAgendoveListyKonfig;
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            gridLevelNode1.LevelTemplate = this.gridView2;
            gridLevelNode1.RelationName = "AgendoveListy_SubjektyAgenda";
            this.gridControl1.LevelTree.Nodes.AddRange(new DevExpress.XtraGrid.GridLevelNode[] {
            gridLevelNode1});
            this.gridControl1.Location = new System.Drawing.Point(0, 0);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(768, 395);
            this.gridControl1.TabIndex = 0;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1,
            this.gridView2});
            // 
            // dtsAgendoveListyKonfig
            // 
            this.dtsAgendoveListyKonfig.DataSetName = "DtsAgendoveListyKonfig";
            this.dtsAgendoveListyKonfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colid_agendovy_list,
            this.colprefix_aplikace,
            this.colje_ou_z_rozsudku,
            this.coldoba_archivace,
            this.coltech_bezpecnost_opatreni,
            this.colid_uzivatel,
            this.coldatumcas_zmeny,
            this.collogin_uziv,
            this.colnazev_apl,
            this.colprefix_modulu,
            this.colnazev_AL});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsDetail.ShowDetailTabs = false;
            this.gridView1.OptionsView.ShowAutoFilterRow = true;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.DoubleClick += new System.EventHandler(this.gridView1_DoubleClick);
            // 
            // colid_agendovy_list
            // 
            this.colid_agendovy_list.Caption = "id_agendovy_list";
            this.colid_agendovy_list.FieldName = "IdAgendovyList";
            this.colid_agendovy_list.Name = "colid_agendovy_list";
            // 
            // colprefix_aplikace
            // 
            this.colprefix_aplikace.Caption = "prefix_aplikace";
            this.colprefix_aplikace.FieldName = "prefix_aplikace";
            this.colprefix_aplikace.Name = "colprefix_aplikace";
            // 
            // colje_ou_z_rozsudku
            // 
            this.colje_ou_z_rozsudku.Caption = "je_ou_z_rozsudku";
            this.colje_ou_z_rozsudku.FieldName = "je_ou_z_rozsudku";
            this.colje_ou_z_rozsudku.Name = "colje_ou_z_rozsudku";
            // 
            // coldoba_archivace
            // 
            this.coldoba_archivace.Caption = "doba_archivace";
            this.coldoba_archivace.FieldName = "doba_archivace";
            this.coldoba_archivace.Name = "coldoba_archivace";
            // 
            // coltech_bezpecnost_opatreni
            // 
            this.coltech_bezpecnost_opatreni.Caption = "tech_bezpecnost_opatreni";
            this.coltech_bezpecnost_opatreni.FieldName = "tech_bezpecnost_opatreni";
            this.coltech_bezpecnost_opatreni.Name = "coltech_bezpecnost_opatreni";
            // 
            // colid_uzivatel
            // 
            this.colid_uzivatel.Caption = "id_uzivatel";
            this.colid_uzivatel.FieldName = "id_uzivatel";
            this.colid_uzivatel.Name = "colid_uzivatel";
            // 
            // coldatumcas_zmeny
            // 
            this.coldatumcas_zmeny.Caption = "datumcas_zmeny";
            this.coldatumcas_zmeny.FieldName = "datumcas_zmeny";
            this.coldatumcas_zmeny.Name = "coldatumcas_zmeny";
            // 
            // collogin_uziv
            // 
            this.collogin_uziv.Caption = "login_uziv";
            this.collogin_uziv.FieldName = "login_uziv";
            this.collogin_uziv.Name = "collogin_uziv";
            // 
            // colnazev_apl
            // 
            this.colnazev_apl.Caption = "nazev_apl";
            this.colnazev_apl.FieldName = "nazev_apl";
            this.colnazev_apl.Name = "colnazev_apl";
            // 
            // colprefix_modulu
            // 
            this.colprefix_modulu.Caption = "Modul";
            this.colprefix_modulu.FieldName = "prefix_modulu";
            this.colprefix_modulu.Name = "colprefix_modulu";
            this.colprefix_modulu.Visible = true;
            this.colprefix_modulu.VisibleIndex = 0;
            // 
            // colnazev_AL
            // 
            this.colnazev_AL.Caption = "Název AL";
            this.colnazev_AL.FieldName = "nazev_al";
            this.colnazev_AL.Name = "colnazev_AL";
            this.colnazev_AL.Visible = true;
            this.colnazev_AL.VisibleIndex = 1;
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.lblMajitelNazev);
            this.groupBox1.Controls.Add(this.labelControl2);
            this.groupBox1.Controls.Add(this.lblMajitelIco);
            this.groupBox1.Controls.Add(this.labelControl1);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(776, 49);
            this.groupBox1.TabIndex = 1;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Majitel";
            // 
            // lblMajitelNazev
            // 
            this.lblMajitelNazev.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblMajitelNazev.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblMajitelNazev.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.masterBindingSource, "naz_org1r", true));
            this.lblMajitelNazev.Location = new System.Drawing.Point(172, 20);
            this.lblMajitelNazev.Name = "lblMajitelNazev";
            this.lblMajitelNazev.Size = new System.Drawing.Size(598, 13);
            this.lblMajitelNazev.TabIndex = 3;
            this.lblMajitelNazev.Text = ".";
            // 
            // masterBindingSource
            // 
            this.masterBindingSource.DataMember = "MajitelSubjektZmena";
            this.masterBindingSource.DataSource = this.dtsMajitelKonfig;
            // 
            // dtsMajitelKonfig
            // 
            this.dtsMajitelKonfig.DataSetName = "DtsMajitelKonfig";
            this.dtsMajitelKonfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(132, 20);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(34, 13);
            this.labelControl2.TabIndex = 2;
            this.labelControl2.Text = "Název:";
            // 
            // lblMajitelIco
            // 
            this.lblMajitelIco.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblMajitelIco.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.masterBindingSource, "ico", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "00000000"));
            this.lblMajitelIco.Location = new System.Drawing.Point(37, 20);
            this.lblMajitelIco.Name = "lblMajitelIco";
            this.lblMajitelIco.Size = new System.Drawing.Size(80, 13);
            this.lblMajitelIco.TabIndex = 1;
            this.lblMajitelIco.Text = ".";
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(16, 20);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(15, 13);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "IČ:";
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControl1.Controls.Add(this.pgSpravce);
            this.tabControl1.Controls.Add(this.pgAgendy);
            this.tabControl1.Location = new System.Drawing.Point(12, 67);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(776, 421);
            this.tabControl1.TabIndex = 2;
            // 
            // pgSpravce
            // 
            this.pgSpravce.Controls.Add(this.gbPoverenec);
            this.pgSpravce.Controls.Add(this.rioSpravceJinyMajitel);
            this.pgSpravce.Controls.Add(this.cbMajitelJakoSpravce);
            this.pgSpravce.Controls.Add(this.gbUdajeSpravceRucne);
            this.pgSpravce.Location = new System.Drawing.Point(4, 22);
            this.pgSpravce.Name = "pgSpravce";
            this.pgSpravce.Padding = new System.Windows.Forms.Padding(3);
            this.pgSpravce.Size = new System.Drawing.Size(768, 395);
            this.pgSpravce.TabIndex = 0;
            this.pgSpravce.Text = "Pověřenec";
            this.pgSpravce.UseVisualStyleBackColor = true;
            // 
            // gbPoverenec
            // 
            this.gbPoverenec.Controls.Add(this.lblPoverenecNazev);
            this.gbPoverenec.Controls.Add(this.txtPoverenecNazev);
            this.gbPoverenec.Controls.Add(this.txtPoverenecEmail);
            this.gbPoverenec.Controls.Add(this.txtPoverenecTelefon);
            this.gbPoverenec.Controls.Add(this.labelControl10);
            this.gbPoverenec.Controls.Add(this.labelControl9);
            this.gbPoverenec.Controls.Add(this.panelPoverenecFo);
            this.gbPoverenec.Controls.Add(this.rioPoverenecTypPo);
            this.gbPoverenec.Location = new System.Drawing.Point(15, 7);
            this.gbPoverenec.Name = "gbPoverenec";
            this.gbPoverenec.Size = new System.Drawing.Size(403, 186);
            this.gbPoverenec.TabIndex = 11;
            this.gbPoverenec.TabStop = false;
            this.gbPoverenec.Text = "Pověřenec - kontaktní osoba";
            // 
            // lblPoverenecNazev
            // 
            this.lblPoverenecNazev.Location = new System.Drawing.Point(19, 103);
            this.lblPoverenecNazev.Name = "lblPoverenecNazev";
            this.lblPoverenecNazev.Size = new System.Drawing.Size(34, 13);
            this.lblPoverenecNazev.TabIndex = 14;
            this.lblPoverenecNazev.Text = "Název:";
            // 
            // txtPoverenecNazev
            // 
            this.txtPoverenecNazev.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_nazev_txt", true));
            this.txtPoverenecNazev.Location = new System.Drawing.Point(65, 100);
            this.txtPoverenecNazev.Name = "txtPoverenecNazev";
            this.txtPoverenecNazev.Properties.MaxLength = 255;
            this.txtPoverenecNazev.Size = new System.Drawing.Size(323, 20);
            this.txtPoverenecNazev.TabIndex = 17;
            // 
            // spravceDataView
            // 
            this.spravceDataView.RowFilter = "id_typ_subjektu = 1";
            this.spravceDataView.Table = this.dtsMajitelKonfig.Subjekty;
            // 
            // txtPoverenecEmail
            // 
            this.txtPoverenecEmail.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_email", true));
            this.txtPoverenecEmail.EditValue = "";
            this.txtPoverenecEmail.Location = new System.Drawing.Point(65, 152);
            this.txtPoverenecEmail.Name = "txtPoverenecEmail";
            this.txtPoverenecEmail.Properties.MaxLength = 50;
            this.txtPoverenecEmail.Size = new System.Drawing.Size(323, 20);
            this.txtPoverenecEmail.TabIndex = 19;
            // 
            // txtPoverenecTelefon
            // 
            this.txtPoverenecTelefon.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_telefon", true));
            this.txtPoverenecTelefon.EditValue = "";
            this.txtPoverenecTelefon.Location = new System.Drawing.Point(65, 126);
            this.txtPoverenecTelefon.Name = "txtPoverenecTelefon";
            this.txtPoverenecTelefon.Properties.MaxLength = 50;
            this.txtPoverenecTelefon.Size = new System.Drawing.Size(323, 20);
            this.txtPoverenecTelefon.TabIndex = 18;
            // 
            // labelControl10
            // 
            this.labelControl10.Location = new System.Drawing.Point(19, 155);
            this.labelControl10.Name = "labelControl10";
            this.labelControl10.Size = new System.Drawing.Size(32, 13);
            this.labelControl10.TabIndex = 20;
            this.labelControl10.Text = "E-mail:";
            // 
            // labelControl9
            // 
            this.labelControl9.Location = new System.Drawing.Point(19, 129);
            this.labelControl9.Name = "labelControl9";
            this.labelControl9.Size = new System.Drawing.Size(40, 13);
            this.labelControl9.TabIndex = 19;
            this.labelControl9.Text = "Telefon:";
            // 
            // panelPoverenecFo
            // 
            this.panelPoverenecFo.Controls.Add(this.labelControl8);
            this.panelPoverenecFo.Controls.Add(this.txtPoverenecPrijmeni);
            this.panelPoverenecFo.Controls.Add(this.txtPoverenecJmeno);
            this.panelPoverenecFo.Controls.Add(this.labelControl7);
            this.panelPoverenecFo.Controls.Add(this.txtPoverenecTitul);
            this.panelPoverenecFo.Controls.Add(this.labelControl6);
            this.panelPoverenecFo.Location = new System.Drawing.Point(18, 39);
            this.panelPoverenecFo.Name = "panelPoverenecFo";
            this.panelPoverenecFo.Size = new System.Drawing.Size(380, 60);
            this.panelPoverenecFo.TabIndex = 13;
            // 
            // labelControl8
            // 
            this.labelControl8.Location = new System.Drawing.Point(164, 38);
            this.labelControl8.Name = "labelControl8";
            this.labelControl8.Size = new System.Drawing.Size(41, 13);
            this.labelControl8.TabIndex = 18;
            this.labelControl8.Text = "Příjmení:";
            // 
            // txtPoverenecPrijmeni
            // 
            this.txtPoverenecPrijmeni.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_prijmeni", true));
            this.txtPoverenecPrijmeni.Location = new System.Drawing.Point(211, 35);
            this.txtPoverenecPrijmeni.Name = "txtPoverenecPrijmeni";
            this.txtPoverenecPrijmeni.Properties.MaxLength = 100;
            this.txtPoverenecPrijmeni.Size = new System.Drawing.Size(159, 20);
            this.txtPoverenecPrijmeni.TabIndex = 16;
            // 
            // txtPoverenecJmeno
            // 
            this.txtPoverenecJmeno.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_jmeno", true));
            this.txtPoverenecJmeno.Location = new System.Drawing.Point(211, 9);
            this.txtPoverenecJmeno.Name = "txtPoverenecJmeno";
            this.txtPoverenecJmeno.Properties.MaxLength = 100;
            this.txtPoverenecJmeno.Size = new System.Drawing.Size(159, 20);
            this.txtPoverenecJmeno.TabIndex = 15;
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(170, 12);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(35, 13);
            this.labelControl7.TabIndex = 15;
            this.labelControl7.Text = "Jméno:";
            // 
            // txtPoverenecTitul
            // 
            this.txtPoverenecTitul.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "kontakt_titul", true));
            this.txtPoverenecTitul.Location = new System.Drawing.Point(47, 9);
            this.txtPoverenecTitul.Name = "txtPoverenecTitul";
            this.txtPoverenecTitul.Properties.MaxLength = 50;
            this.txtPoverenecTitul.Size = new System.Drawing.Size(110, 20);
            this.txtPoverenecTitul.TabIndex = 14;
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(1, 12);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(24, 13);
            this.labelControl6.TabIndex = 13;
            this.labelControl6.Text = "Titul:";
            // 
            // rioPoverenecTypPo
            // 
            this.rioPoverenecTypPo.EditValue = true;
            this.rioPoverenecTypPo.Location = new System.Drawing.Point(18, 20);
            this.rioPoverenecTypPo.Name = "rioPoverenecTypPo";
            this.rioPoverenecTypPo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rioPoverenecTypPo.Properties.Columns = 2;
            this.rioPoverenecTypPo.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(false, "Fyzická osoba"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(true, "Právnická osoba")});
            this.rioPoverenecTypPo.Size = new System.Drawing.Size(208, 22);
            this.rioPoverenecTypPo.TabIndex = 12;
            this.rioPoverenecTypPo.EditValueChanged += new System.EventHandler(this.rioPoverenecTypPo_EditValueChanged);
            // 
            // rioSpravceJinyMajitel
            // 
            this.rioSpravceJinyMajitel.EditValue = true;
            this.rioSpravceJinyMajitel.Location = new System.Drawing.Point(20, 7);
            this.rioSpravceJinyMajitel.Name = "rioSpravceJinyMajitel";
            this.rioSpravceJinyMajitel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rioSpravceJinyMajitel.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(true, "Majitel jako správce"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(false, "Ručně zadaný správce")});
            this.rioSpravceJinyMajitel.Size = new System.Drawing.Size(140, 58);
            this.rioSpravceJinyMajitel.TabIndex = 3;
            this.rioSpravceJinyMajitel.Visible = false;
            // 
            // cbMajitelJakoSpravce
            // 
            this.cbMajitelJakoSpravce.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "subjekt_ico_majitel", true));
            this.cbMajitelJakoSpravce.Location = new System.Drawing.Point(168, 13);
            this.cbMajitelJakoSpravce.Name = "cbMajitelJakoSpravce";
            this.cbMajitelJakoSpravce.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbMajitelJakoSpravce.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ico", "IČ", 32, DevExpress.Utils.FormatType.Numeric, "00000000", true, DevExpress.Utils.HorzAlignment.Far, DevExpress.Data.ColumnSortOrder.None),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("dic_ico", "DIČ", 30, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org", "Zrácený název", 45, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org1r", "Název", 55, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org2r", "Název 2. řádek", 55, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None)});
            this.cbMajitelJakoSpravce.Properties.DataSource = this.spravceMajitelBindingSource;
            this.cbMajitelJakoSpravce.Properties.DisplayMember = "naz_org1r";
            this.cbMajitelJakoSpravce.Properties.NullText = "[nezadáno]";
            this.cbMajitelJakoSpravce.Properties.PopupWidth = 400;
            this.cbMajitelJakoSpravce.Properties.ValueMember = "ico";
            this.cbMajitelJakoSpravce.Size = new System.Drawing.Size(250, 20);
            this.cbMajitelJakoSpravce.TabIndex = 4;
            this.cbMajitelJakoSpravce.Visible = false;
            // 
            // spravceMajitelBindingSource
            // 
            this.spravceMajitelBindingSource.AllowNew = false;
            this.spravceMajitelBindingSource.DataMember = "Subjekty";
            this.spravceMajitelBindingSource.DataSource = this.dtsMajitelKonfig;
            // 
            // gbUdajeSpravceRucne
            // 
            this.gbUdajeSpravceRucne.Controls.Add(this.txtSpravceAdresa);
            this.gbUdajeSpravceRucne.Controls.Add(this.txtSpravceNazev);
            this.gbUdajeSpravceRucne.Controls.Add(this.txtSpravceIco);
            this.gbUdajeSpravceRucne.Controls.Add(this.labelControl5);
            this.gbUdajeSpravceRucne.Controls.Add(this.labelControl4);
            this.gbUdajeSpravceRucne.Controls.Add(this.labelControl3);
            this.gbUdajeSpravceRucne.Location = new System.Drawing.Point(15, 71);
            this.gbUdajeSpravceRucne.Name = "gbUdajeSpravceRucne";
            this.gbUdajeSpravceRucne.Size = new System.Drawing.Size(403, 116);
            this.gbUdajeSpravceRucne.TabIndex = 5;
            this.gbUdajeSpravceRucne.TabStop = false;
            this.gbUdajeSpravceRucne.Text = "Údaje správce";
            this.gbUdajeSpravceRucne.Visible = false;
            // 
            // txtSpravceAdresa
            // 
            this.txtSpravceAdresa.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "adresa_txt", true));
            this.txtSpravceAdresa.Location = new System.Drawing.Point(65, 79);
            this.txtSpravceAdresa.Name = "txtSpravceAdresa";
            this.txtSpravceAdresa.Properties.MaxLength = 1000;
            this.txtSpravceAdresa.Size = new System.Drawing.Size(323, 20);
            this.txtSpravceAdresa.TabIndex = 8;
            // 
            // txtSpravceNazev
            // 
            this.txtSpravceNazev.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "nazev_txt", true));
            this.txtSpravceNazev.Location = new System.Drawing.Point(65, 53);
            this.txtSpravceNazev.Name = "txtSpravceNazev";
            this.txtSpravceNazev.Properties.MaxLength = 255;
            this.txtSpravceNazev.Size = new System.Drawing.Size(323, 20);
            this.txtSpravceNazev.TabIndex = 7;
            // 
            // txtSpravceIco
            // 
            this.txtSpravceIco.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "ico_txt", true));
            this.txtSpravceIco.EditValue = "";
            this.txtSpravceIco.Location = new System.Drawing.Point(65, 27);
            this.txtSpravceIco.Name = "txtSpravceIco";
            this.txtSpravceIco.Properties.Mask.EditMask = "00000000";
            this.txtSpravceIco.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtSpravceIco.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtSpravceIco.Size = new System.Drawing.Size(80, 20);
            this.txtSpravceIco.TabIndex = 6;
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(19, 82);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(38, 13);
            this.labelControl5.TabIndex = 5;
            this.labelControl5.Text = "Adresa:";
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(19, 30);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(15, 13);
            this.labelControl4.TabIndex = 4;
            this.labelControl4.Text = "IČ:";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(19, 56);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(34, 13);
            this.labelControl3.TabIndex = 3;
            this.labelControl3.Text = "Název:";
            // 
            // pgAgendy
            // 
            this.pgAgendy.Controls.Add(this.gridControl1);
            this.pgAgendy.Location = new System.Drawing.Point(4, 22);
            this.pgAgendy.Name = "pgAgendy";
            this.pgAgendy.Size = new System.Drawing.Size(768, 395);
            this.pgAgendy.TabIndex = 1;
            this.pgAgendy.Text = "Agendy";
            this.pgAgendy.UseVisualStyleBackColor = true;
            // 
            // dtsFenix
            // 
            this.dtsFenix.DataSetName = "DtsFenix";
            this.dtsFenix.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // zpracovatelDataView
            // 
            this.zpracovatelDataView.RowFilter = "id_typ_subjektu = 2";
            this.zpracovatelDataView.Table = this.dtsMajitelKonfig.Subjekty;
            // 
            // zpracovatelMajitelBindingSource
            // 
            this.zpracovatelMajitelBindingSource.AllowNew = false;
            this.zpracovatelMajitelBindingSource.DataMember = "Subjekty";
            this.zpracovatelMajitelBindingSource.DataSource = this.dtsMajitelKonfig;
            // 
            // btnOk
            // 
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(598, 499);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(90, 25);
            this.btnOk.TabIndex = 100;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            // 
            // btnStorno
            // 
            this.btnStorno.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnStorno.Location = new System.Drawing.Point(694, 499);
            this.btnStorno.Name = "btnStorno";
            this.btnStorno.Size = new System.Drawing.Size(90, 25);
            this.btnStorno.TabIndex = 101;
            this.btnStorno.Text = "Zrušit";
            this.btnStorno.UseVisualStyleBackColor = true;
            // 
            // subjektyDataView
            // 
            this.subjektyDataView.AllowDelete = false;
            this.subjektyDataView.Table = this.dtsMajitelKonfig.Subjekty;
            // 
            // agendoveListyBindingSource
            // 
            this.agendoveListyBindingSource.DataMember = "AgendoveListy";
            this.agendoveListyBindingSource.DataSource = this.dtsAgendoveListyKonfig;
            // 
            // DlgEditMajitelPoverenec
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnStorno;
            this.ClientSize = new System.Drawing.Size(800, 536);
            this.Controls.Add(this.btnStorno);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.groupBox1);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(816, 575);
            this.Name = "DlgEditMajitelPoverenec";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Editace identifikačních údajů majitele";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DlgEditMajitelPoverenec_FormClosing);
            this.Load += new System.EventHandler(this.DlgEditMajitelPoverenec_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListyKonfig)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.masterBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsMajitelKonfig)).EndInit();
            this.tabControl1.ResumeLayout(false);
            this.pgSpravce.ResumeLayout(false);
            this.gbPoverenec.ResumeLayout(false);
            this.gbPoverenec.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceDataView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecEmail.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTelefon.Properties)).EndInit();
            this.panelPoverenecFo.ResumeLayout(false);
            this.panelPoverenecFo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecPrijmeni.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecJmeno.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTitul.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioPoverenecTypPo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioSpravceJinyMajitel.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMajitelJakoSpravce.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceMajitelBindingSource)).EndInit();
            this.gbUdajeSpravceRucne.ResumeLayout(false);
            this.gbUdajeSpravceRucne.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceAdresa.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceIco.Properties)).EndInit();
            this.pgAgendy.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelDataView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelMajitelBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.subjektyDataView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.agendoveListyBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView2)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage pgSpravce;
        private DevExpress.XtraEditors.LabelControl lblMajitelNazev;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl lblMajitelIco;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private System.Windows.Forms.Button btnOk;
        private System.Windows.Forms.Button btnStorno;
        private DevExpress.XtraEditors.RadioGroup rioSpravceJinyMajitel;
        private DevExpress.XtraEditors.LookUpEdit cbMajitelJakoSpravce;
        private System.Windows.Forms.GroupBox gbUdajeSpravceRucne;
        private DevExpress.XtraEditors.TextEdit txtSpravceIco;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.TextEdit txtSpravceAdresa;
        private DevExpress.XtraEditors.TextEdit txtSpravceNazev;
        private System.Windows.Forms.GroupBox gbPoverenec;
        private DevExpress.XtraEditors.RadioGroup rioPoverenecTypPo;
        private System.Windows.Forms.Panel panelPoverenecFo;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.TextEdit txtPoverenecEmail;
        private DevExpress.XtraEditors.TextEdit txtPoverenecTelefon;
        private DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraEditors.LabelControl labelControl9;
        private DevExpress.XtraEditors.LabelControl labelControl8;
        private DevExpress.XtraEditors.TextEdit txtPoverenecPrijmeni;
        private DevExpress.XtraEditors.TextEdit txtPoverenecJmeno;
        private DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.TextEdit txtPoverenecTitul;
        private DevExpress.XtraEditors.LabelControl lblPoverenecNazev;
        private DevExpress.XtraEditors.TextEdit txtPoverenecNazev;
        private Syvafen.Fenix.OOU.Business.DB.DtmMajitelKonfig dtmMajitelKonfig;
        private Syvafen.Fenix.OOU.Business.DB.DtsMajitelKonfig dtsMajitelKonfig;
        private Syvafen.Fenix.OOU.Business.DB.DtmFenix dtmFenix;
        private Syvafen.Fenix.OOU.Business.DB.DtsFenix dtsFenix;
        private System.Windows.Forms.BindingSource spravceMajitelBindingSource;
        private System.Windows.Forms.BindingSource zpracovatelMajitelBindingSource;
        private System.Data.DataView subjektyDataView;
        private System.Windows.Forms.BindingSource masterBindingSource;
        private System.Data.DataView spravceDataView;
        private System.Data.DataView zpracovatelDataView;
        private System.Data.DataView dataView1;
        private System.Windows.Forms.TabPage pgAgendy;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private DevExpress.XtraGrid.Columns.GridColumn colid_agendovy_list;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace;
        private DevExpress.XtraGrid.Columns.GridColumn colje_ou_z_rozsudku;
        private DevExpress.XtraGrid.Columns.GridColumn coldoba_archivace;
        private DevExpress.XtraGrid.Columns.GridColumn coltech_bezpecnost_opatreni;
        private DevExpress.XtraGrid.Columns.GridColumn colid_uzivatel;
        private DevExpress.XtraGrid.Columns.GridColumn coldatumcas_zmeny;
        private DevExpress.XtraGrid.Columns.GridColumn collogin_uziv;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_apl;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_modulu;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_AL;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView2;
        private System.Windows.Forms.BindingSource agendoveListyBindingSource;
        private System.Data.DataView dataView2;
        private Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListyKonfig dtsAgendoveListyKonfig;
        private Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListyKonfig dtmAgendoveListyKonfig;
        private DevExpress.XtraGrid.Columns.GridColumn colIdAgendovyList;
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
    }
}
