namespace Syvafen.Fenix.OOU.UI
{
    partial class DlgEditAgendovyList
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
            this.dtmAgendoveListy = new Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListy(this.components);
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblAgendaNazev = new DevExpress.XtraEditors.LabelControl();
            this.dataViewMasterRow = new System.Data.DataView();
            this.dtsAgendoveListy = new Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListy();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lblAgendaZkratka = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.chkJeOuZrozsudku = new DevExpress.XtraEditors.CheckEdit();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.txtTechBezpOpatreni = new DevExpress.XtraEditors.MemoEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.cisKategorieOuZvlastni = new DevExpress.XtraGrid.GridControl();
            this.gridView8 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcCisOuAtribut = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace4 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkategorie_nazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.gcPrijemciDat = new DevExpress.XtraGrid.GridControl();
            this.gridView4 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev8 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colpopis1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.gcRoleSuPohledZamestnance = new DevExpress.XtraGrid.GridControl();
            this.dataViewSuRoleZamestnanec = new System.Data.DataView();
            this.gridView3 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkategorie_nazev1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.labelControl13 = new DevExpress.XtraEditors.LabelControl();
            this.gcRoleSuPohledObcana = new DevExpress.XtraGrid.GridControl();
            this.dataViewSuRoleObcan = new System.Data.DataView();
            this.gridView2 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev6 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colkategorie_nazev2 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.gcZdrojeDat = new DevExpress.XtraGrid.GridControl();
            this.gridView5 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev7 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace5 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colpopis = new DevExpress.XtraGrid.Columns.GridColumn();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabZpracovani = new System.Windows.Forms.TabPage();
            this.cisUcelZpracovaniAgenda = new DevExpress.XtraGrid.GridControl();
            this.gridView7 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace1 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.cisOpravnenostZpracovani = new DevExpress.XtraGrid.GridControl();
            this.gridView6 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace = new DevExpress.XtraGrid.Columns.GridColumn();
            this.tabOuAtributy = new System.Windows.Forms.TabPage();
            this.tabRoleSu = new System.Windows.Forms.TabPage();
            this.tabOuListiny = new System.Windows.Forms.TabPage();
            this.gcOuListiny = new DevExpress.XtraGrid.GridControl();
            this.gridView9 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colcheck_aglist3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace3 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.tabZdrojePrijemci = new System.Windows.Forms.TabPage();
            this.tabArchivace = new System.Windows.Forms.TabPage();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.memoDobaArchivace = new DevExpress.XtraEditors.MemoEdit();
            this.tabOpatreni = new System.Windows.Forms.TabPage();
            this.btnStorno = new System.Windows.Forms.Button();
            this.btnOk = new System.Windows.Forms.Button();
            this.panelBtn = new DevExpress.XtraEditors.PanelControl();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewMasterRow)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkJeOuZrozsudku.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTechBezpOpatreni.Properties)).BeginInit();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cisKategorieOuZvlastni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcCisOuAtribut)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            this.groupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcPrijemciDat)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView4)).BeginInit();
            this.groupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcRoleSuPohledZamestnance)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewSuRoleZamestnanec)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcRoleSuPohledObcana)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewSuRoleObcan)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).BeginInit();
            this.groupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcZdrojeDat)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView5)).BeginInit();
            this.tabControl1.SuspendLayout();
            this.tabZpracovani.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cisUcelZpracovaniAgenda)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cisOpravnenostZpracovani)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView6)).BeginInit();
            this.tabOuAtributy.SuspendLayout();
            this.tabRoleSu.SuspendLayout();
            this.tabOuListiny.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcOuListiny)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView9)).BeginInit();
            this.tabZdrojePrijemci.SuspendLayout();
            this.tabArchivace.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.memoDobaArchivace.Properties)).BeginInit();
            this.tabOpatreni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelBtn)).BeginInit();
            this.panelBtn.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.lblAgendaNazev);
            this.groupBox1.Controls.Add(this.labelControl2);
            this.groupBox1.Controls.Add(this.lblAgendaZkratka);
            this.groupBox1.Controls.Add(this.labelControl1);
            this.groupBox1.Location = new System.Drawing.Point(12, 0);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(511, 45);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Agenda";
            // 
            // lblAgendaNazev
            // 
            this.lblAgendaNazev.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAgendaNazev.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.dataViewMasterRow, "nazev_AL", true));
            this.lblAgendaNazev.Location = new System.Drawing.Point(174, 18);
            this.lblAgendaNazev.Name = "lblAgendaNazev";
            this.lblAgendaNazev.Size = new System.Drawing.Size(0, 13);
            this.lblAgendaNazev.TabIndex = 7;
            // 
            // dataViewMasterRow
            // 
            this.dataViewMasterRow.Table = this.dtsAgendoveListy.AgendoveListy;
            // 
            // dtsAgendoveListy
            // 
            this.dtsAgendoveListy.DataSetName = "DtsAgendoveListy";
            this.dtsAgendoveListy.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(134, 18);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(34, 13);
            this.labelControl2.TabIndex = 6;
            this.labelControl2.Text = "Název:";
            // 
            // lblAgendaZkratka
            // 
            this.lblAgendaZkratka.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblAgendaZkratka.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.dataViewMasterRow, "prefix_modulu", true));
            this.lblAgendaZkratka.Location = new System.Drawing.Point(63, 18);
            this.lblAgendaZkratka.Name = "lblAgendaZkratka";
            this.lblAgendaZkratka.Size = new System.Drawing.Size(65, 13);
            this.lblAgendaZkratka.TabIndex = 5;
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(17, 18);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(40, 13);
            this.labelControl1.TabIndex = 4;
            this.labelControl1.Text = "Zkratka:";
            // 
            // chkJeOuZrozsudku
            // 
            this.chkJeOuZrozsudku.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.dataViewMasterRow, "je_ou_z_rozsudku", true));
            this.chkJeOuZrozsudku.Location = new System.Drawing.Point(12, 23);
            this.chkJeOuZrozsudku.Name = "chkJeOuZrozsudku";
            this.chkJeOuZrozsudku.Properties.Caption = "OÚ týkající se rozsudků v trestních věcech a trestných činů";
            this.chkJeOuZrozsudku.Size = new System.Drawing.Size(322, 19);
            this.chkJeOuZrozsudku.TabIndex = 2;
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(13, 14);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(169, 13);
            this.labelControl4.TabIndex = 9;
            this.labelControl4.Text = "Technická a bezpečnostní opatření:";
            // 
            // txtTechBezpOpatreni
            // 
            this.txtTechBezpOpatreni.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtTechBezpOpatreni.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.dataViewMasterRow, "tech_bezpecnost_opatreni", true));
            this.txtTechBezpOpatreni.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.dataViewMasterRow, "tech_bezpecnost_opatreni", true));
            this.txtTechBezpOpatreni.Location = new System.Drawing.Point(13, 33);
            this.txtTechBezpOpatreni.Name = "txtTechBezpOpatreni";
            this.txtTechBezpOpatreni.Properties.MaxLength = 2000;
            this.txtTechBezpOpatreni.Size = new System.Drawing.Size(474, 450);
            this.txtTechBezpOpatreni.TabIndex = 10;
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(13, 230);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(79, 13);
            this.labelControl5.TabIndex = 12;
            this.labelControl5.Text = "Účel zpracování:";
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(14, 208);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(118, 13);
            this.labelControl6.TabIndex = 13;
            this.labelControl6.Text = "Evidované osobní údaje:";
            // 
            // labelControl7
            // 
            this.labelControl7.Location = new System.Drawing.Point(14, 20);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(128, 13);
            this.labelControl7.TabIndex = 14;
            this.labelControl7.Text = "Role SÚ z pohledu občana:";
            // 
            // labelControl8
            // 
            this.labelControl8.Location = new System.Drawing.Point(13, 14);
            this.labelControl8.Name = "labelControl8";
            this.labelControl8.Size = new System.Drawing.Size(122, 13);
            this.labelControl8.TabIndex = 15;
            this.labelControl8.Text = "Oprávněnost zpracování:";
            // 
            // labelControl9
            // 
            this.labelControl9.Location = new System.Drawing.Point(14, 52);
            this.labelControl9.Name = "labelControl9";
            this.labelControl9.Size = new System.Drawing.Size(107, 13);
            this.labelControl9.TabIndex = 16;
            this.labelControl9.Text = "Zvláštní kategorie OÚ:";
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.Controls.Add(this.cisKategorieOuZvlastni);
            this.groupBox2.Controls.Add(this.gcCisOuAtribut);
            this.groupBox2.Controls.Add(this.chkJeOuZrozsudku);
            this.groupBox2.Controls.Add(this.labelControl9);
            this.groupBox2.Controls.Add(this.labelControl6);
            this.groupBox2.Location = new System.Drawing.Point(12, 14);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(468, 460);
            this.groupBox2.TabIndex = 22;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Evidované kategorie osobních údajů";
            // 
            // cisKategorieOuZvlastni
            // 
            this.cisKategorieOuZvlastni.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cisKategorieOuZvlastni.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.cisKategorieOuZvlastni.DataMember = "CisKategorieOuZvlastniAgenda";
            this.cisKategorieOuZvlastni.DataSource = this.dtsAgendoveListy;
            this.cisKategorieOuZvlastni.Location = new System.Drawing.Point(14, 71);
            this.cisKategorieOuZvlastni.MainView = this.gridView8;
            this.cisKategorieOuZvlastni.Name = "cisKategorieOuZvlastni";
            this.cisKategorieOuZvlastni.Size = new System.Drawing.Size(444, 131);
            this.cisKategorieOuZvlastni.TabIndex = 25;
            this.cisKategorieOuZvlastni.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView8});
            // 
            // gridView8
            // 
            this.gridView8.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist2,
            this.colnazev2,
            this.colprefix_aplikace2});
            this.gridView8.GridControl = this.cisKategorieOuZvlastni;
            this.gridView8.Name = "gridView8";
            this.gridView8.OptionsView.ShowDetailButtons = false;
            this.gridView8.OptionsView.ShowGroupPanel = false;
            this.gridView8.OptionsView.ShowIndicator = false;
            this.gridView8.OptionsView.ShowPreviewLines = false;
            this.gridView8.OptionsView.ShowVertLines = false;
            // 
            // colcheck_aglist2
            // 
            this.colcheck_aglist2.Caption = "Použito";
            this.colcheck_aglist2.FieldName = "check_aglist";
            this.colcheck_aglist2.Name = "colcheck_aglist2";
            this.colcheck_aglist2.Visible = true;
            this.colcheck_aglist2.VisibleIndex = 0;
            // 
            // colnazev2
            // 
            this.colnazev2.Caption = "Název";
            this.colnazev2.FieldName = "nazev";
            this.colnazev2.Name = "colnazev2";
            this.colnazev2.OptionsColumn.AllowEdit = false;
            this.colnazev2.Visible = true;
            this.colnazev2.VisibleIndex = 1;
            this.colnazev2.Width = 300;
            // 
            // colprefix_aplikace2
            // 
            this.colprefix_aplikace2.Caption = "Agenda";
            this.colprefix_aplikace2.FieldName = "prefix_aplikace";
            this.colprefix_aplikace2.Name = "colprefix_aplikace2";
            this.colprefix_aplikace2.OptionsColumn.AllowEdit = false;
            // 
            // gcCisOuAtribut
            // 
            this.gcCisOuAtribut.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcCisOuAtribut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.gcCisOuAtribut.DataMember = "CisKategorieOuAtributAgenda";
            this.gcCisOuAtribut.DataSource = this.dtsAgendoveListy;
            this.gcCisOuAtribut.Location = new System.Drawing.Point(14, 227);
            this.gcCisOuAtribut.MainView = this.gridView1;
            this.gcCisOuAtribut.Name = "gcCisOuAtribut";
            this.gcCisOuAtribut.Size = new System.Drawing.Size(444, 220);
            this.gcCisOuAtribut.TabIndex = 24;
            this.gcCisOuAtribut.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist4,
            this.colnazev4,
            this.colprefix_aplikace4,
            this.colkategorie_nazev});
            this.gridView1.GridControl = this.gcCisOuAtribut;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsView.ShowGroupPanel = false;
            this.gridView1.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist4
            // 
            this.colcheck_aglist4.Caption = "Použito";
            this.colcheck_aglist4.FieldName = "check_aglist";
            this.colcheck_aglist4.Name = "colcheck_aglist4";
            this.colcheck_aglist4.Visible = true;
            this.colcheck_aglist4.VisibleIndex = 0;
            this.colcheck_aglist4.Width = 90;
            // 
            // colnazev4
            // 
            this.colnazev4.Caption = "Název";
            this.colnazev4.FieldName = "nazev";
            this.colnazev4.Name = "colnazev4";
            this.colnazev4.OptionsColumn.AllowEdit = false;
            this.colnazev4.Visible = true;
            this.colnazev4.VisibleIndex = 1;
            this.colnazev4.Width = 236;
            // 
            // colprefix_aplikace4
            // 
            this.colprefix_aplikace4.Caption = "Agenda";
            this.colprefix_aplikace4.FieldName = "prefix_aplikace";
            this.colprefix_aplikace4.Name = "colprefix_aplikace4";
            this.colprefix_aplikace4.OptionsColumn.AllowEdit = false;
            // 
            // colkategorie_nazev
            // 
            this.colkategorie_nazev.Caption = "Kategorie OÚ";
            this.colkategorie_nazev.FieldName = "kategorie_nazev";
            this.colkategorie_nazev.Name = "colkategorie_nazev";
            this.colkategorie_nazev.OptionsColumn.AllowEdit = false;
            this.colkategorie_nazev.Visible = true;
            this.colkategorie_nazev.VisibleIndex = 2;
            this.colkategorie_nazev.Width = 170;
            // 
            // groupBox3
            // 
            this.groupBox3.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox3.Controls.Add(this.gcPrijemciDat);
            this.groupBox3.Location = new System.Drawing.Point(12, 252);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(466, 230);
            this.groupBox3.TabIndex = 23;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Příjemci dat";
            // 
            // gcPrijemciDat
            // 
            this.gcPrijemciDat.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcPrijemciDat.DataMember = "CisPrijemceDatAgenda";
            this.gcPrijemciDat.DataSource = this.dtsAgendoveListy;
            this.gcPrijemciDat.Location = new System.Drawing.Point(12, 21);
            this.gcPrijemciDat.MainView = this.gridView4;
            this.gcPrijemciDat.Name = "gcPrijemciDat";
            this.gcPrijemciDat.Size = new System.Drawing.Size(450, 200);
            this.gcPrijemciDat.TabIndex = 28;
            this.gcPrijemciDat.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView4});
            // 
            // gridView4
            // 
            this.gridView4.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist8,
            this.colnazev8,
            this.colprefix_aplikace6,
            this.colpopis1});
            this.gridView4.GridControl = this.gcPrijemciDat;
            this.gridView4.Name = "gridView4";
            this.gridView4.OptionsView.ShowGroupPanel = false;
            this.gridView4.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist8
            // 
            this.colcheck_aglist8.Caption = "Použito";
            this.colcheck_aglist8.FieldName = "check_aglist";
            this.colcheck_aglist8.Name = "colcheck_aglist8";
            this.colcheck_aglist8.Visible = true;
            this.colcheck_aglist8.VisibleIndex = 0;
            this.colcheck_aglist8.Width = 70;
            // 
            // colnazev8
            // 
            this.colnazev8.Caption = "Název";
            this.colnazev8.FieldName = "nazev";
            this.colnazev8.Name = "colnazev8";
            this.colnazev8.OptionsColumn.AllowEdit = false;
            this.colnazev8.Visible = true;
            this.colnazev8.VisibleIndex = 1;
            this.colnazev8.Width = 130;
            // 
            // colprefix_aplikace6
            // 
            this.colprefix_aplikace6.Caption = "prefix_aplikace";
            this.colprefix_aplikace6.FieldName = "prefix_aplikace";
            this.colprefix_aplikace6.Name = "colprefix_aplikace6";
            this.colprefix_aplikace6.OptionsColumn.AllowEdit = false;
            // 
            // colpopis1
            // 
            this.colpopis1.Caption = "Popis";
            this.colpopis1.FieldName = "popis";
            this.colpopis1.Name = "colpopis1";
            this.colpopis1.Visible = true;
            this.colpopis1.VisibleIndex = 2;
            this.colpopis1.Width = 246;
            // 
            // groupBox4
            // 
            this.groupBox4.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox4.Controls.Add(this.gcRoleSuPohledZamestnance);
            this.groupBox4.Controls.Add(this.labelControl13);
            this.groupBox4.Controls.Add(this.gcRoleSuPohledObcana);
            this.groupBox4.Controls.Add(this.labelControl7);
            this.groupBox4.Location = new System.Drawing.Point(12, 14);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(472, 460);
            this.groupBox4.TabIndex = 24;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Evidované role subjektu údajů";
            // 
            // gcRoleSuPohledZamestnance
            // 
            this.gcRoleSuPohledZamestnance.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcRoleSuPohledZamestnance.DataSource = this.dataViewSuRoleZamestnanec;
            this.gcRoleSuPohledZamestnance.Location = new System.Drawing.Point(14, 256);
            this.gcRoleSuPohledZamestnance.MainView = this.gridView3;
            this.gcRoleSuPohledZamestnance.Name = "gcRoleSuPohledZamestnance";
            this.gcRoleSuPohledZamestnance.Size = new System.Drawing.Size(450, 192);
            this.gcRoleSuPohledZamestnance.TabIndex = 27;
            this.gcRoleSuPohledZamestnance.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView3});
            // 
            // dataViewSuRoleZamestnanec
            // 
            this.dataViewSuRoleZamestnanec.RowFilter = "je_z_pohledu_obcana = 0";
            this.dataViewSuRoleZamestnanec.Table = this.dtsAgendoveListy.CisSuRoleAgenda;
            // 
            // gridView3
            // 
            this.gridView3.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist5,
            this.colnazev5,
            this.colkategorie_nazev1});
            this.gridView3.GridControl = this.gcRoleSuPohledZamestnance;
            this.gridView3.Name = "gridView3";
            this.gridView3.OptionsView.ShowGroupPanel = false;
            this.gridView3.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist5
            // 
            this.colcheck_aglist5.Caption = "Použito";
            this.colcheck_aglist5.FieldName = "check_aglist";
            this.colcheck_aglist5.Name = "colcheck_aglist5";
            this.colcheck_aglist5.Visible = true;
            this.colcheck_aglist5.VisibleIndex = 0;
            this.colcheck_aglist5.Width = 100;
            // 
            // colnazev5
            // 
            this.colnazev5.Caption = "Název";
            this.colnazev5.FieldName = "nazev";
            this.colnazev5.Name = "colnazev5";
            this.colnazev5.OptionsColumn.AllowEdit = false;
            this.colnazev5.Visible = true;
            this.colnazev5.VisibleIndex = 1;
            this.colnazev5.Width = 262;
            // 
            // colkategorie_nazev1
            // 
            this.colkategorie_nazev1.Caption = "Kategorie";
            this.colkategorie_nazev1.FieldName = "kategorie_nazev";
            this.colkategorie_nazev1.Name = "colkategorie_nazev1";
            this.colkategorie_nazev1.OptionsColumn.AllowEdit = false;
            this.colkategorie_nazev1.Visible = true;
            this.colkategorie_nazev1.VisibleIndex = 2;
            this.colkategorie_nazev1.Width = 120;
            // 
            // labelControl13
            // 
            this.labelControl13.Location = new System.Drawing.Point(14, 238);
            this.labelControl13.Name = "labelControl13";
            this.labelControl13.Size = new System.Drawing.Size(156, 13);
            this.labelControl13.TabIndex = 26;
            this.labelControl13.Text = "Role SÚ z pohledu zaměstnance:";
            // 
            // gcRoleSuPohledObcana
            // 
            this.gcRoleSuPohledObcana.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcRoleSuPohledObcana.DataSource = this.dataViewSuRoleObcan;
            this.gcRoleSuPohledObcana.Location = new System.Drawing.Point(14, 39);
            this.gcRoleSuPohledObcana.MainView = this.gridView2;
            this.gcRoleSuPohledObcana.Name = "gcRoleSuPohledObcana";
            this.gcRoleSuPohledObcana.Size = new System.Drawing.Size(450, 193);
            this.gcRoleSuPohledObcana.TabIndex = 25;
            this.gcRoleSuPohledObcana.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView2});
            // 
            // dataViewSuRoleObcan
            // 
            this.dataViewSuRoleObcan.RowFilter = "je_z_pohledu_obcana = 1";
            this.dataViewSuRoleObcan.Table = this.dtsAgendoveListy.CisSuRoleAgenda;
            // 
            // gridView2
            // 
            this.gridView2.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist6,
            this.colnazev6,
            this.colkategorie_nazev2});
            this.gridView2.GridControl = this.gcRoleSuPohledObcana;
            this.gridView2.Name = "gridView2";
            this.gridView2.OptionsView.ShowGroupPanel = false;
            this.gridView2.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist6
            // 
            this.colcheck_aglist6.Caption = "Použito";
            this.colcheck_aglist6.FieldName = "check_aglist";
            this.colcheck_aglist6.Name = "colcheck_aglist6";
            this.colcheck_aglist6.Visible = true;
            this.colcheck_aglist6.VisibleIndex = 0;
            this.colcheck_aglist6.Width = 90;
            // 
            // colnazev6
            // 
            this.colnazev6.Caption = "Název";
            this.colnazev6.FieldName = "nazev";
            this.colnazev6.Name = "colnazev6";
            this.colnazev6.OptionsColumn.AllowEdit = false;
            this.colnazev6.Visible = true;
            this.colnazev6.VisibleIndex = 1;
            this.colnazev6.Width = 236;
            // 
            // colkategorie_nazev2
            // 
            this.colkategorie_nazev2.Caption = "Kategorie";
            this.colkategorie_nazev2.FieldName = "kategorie_nazev";
            this.colkategorie_nazev2.Name = "colkategorie_nazev2";
            this.colkategorie_nazev2.OptionsColumn.AllowEdit = false;
            this.colkategorie_nazev2.Visible = true;
            this.colkategorie_nazev2.VisibleIndex = 2;
            this.colkategorie_nazev2.Width = 120;
            // 
            // groupBox5
            // 
            this.groupBox5.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox5.Controls.Add(this.gcZdrojeDat);
            this.groupBox5.Location = new System.Drawing.Point(12, 14);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(466, 230);
            this.groupBox5.TabIndex = 24;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "Zdroje dat";
            // 
            // gcZdrojeDat
            // 
            this.gcZdrojeDat.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcZdrojeDat.DataMember = "CisZdrojDatAgenda";
            this.gcZdrojeDat.DataSource = this.dtsAgendoveListy;
            this.gcZdrojeDat.Location = new System.Drawing.Point(12, 20);
            this.gcZdrojeDat.MainView = this.gridView5;
            this.gcZdrojeDat.Name = "gcZdrojeDat";
            this.gcZdrojeDat.Size = new System.Drawing.Size(450, 200);
            this.gcZdrojeDat.TabIndex = 29;
            this.gcZdrojeDat.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView5});
            // 
            // gridView5
            // 
            this.gridView5.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist7,
            this.colnazev7,
            this.colprefix_aplikace5,
            this.colpopis});
            this.gridView5.GridControl = this.gcZdrojeDat;
            this.gridView5.Name = "gridView5";
            this.gridView5.OptionsView.ShowGroupPanel = false;
            this.gridView5.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist7
            // 
            this.colcheck_aglist7.Caption = "Použito";
            this.colcheck_aglist7.FieldName = "check_aglist";
            this.colcheck_aglist7.Name = "colcheck_aglist7";
            this.colcheck_aglist7.Visible = true;
            this.colcheck_aglist7.VisibleIndex = 0;
            this.colcheck_aglist7.Width = 70;
            // 
            // colnazev7
            // 
            this.colnazev7.Caption = "Název";
            this.colnazev7.FieldName = "nazev";
            this.colnazev7.Name = "colnazev7";
            this.colnazev7.OptionsColumn.AllowEdit = false;
            this.colnazev7.Visible = true;
            this.colnazev7.VisibleIndex = 1;
            this.colnazev7.Width = 130;
            // 
            // colprefix_aplikace5
            // 
            this.colprefix_aplikace5.Caption = "prefix_aplikace";
            this.colprefix_aplikace5.FieldName = "prefix_aplikace";
            this.colprefix_aplikace5.Name = "colprefix_aplikace5";
            this.colprefix_aplikace5.OptionsColumn.AllowEdit = false;
            // 
            // colpopis
            // 
            this.colpopis.Caption = "Popis";
            this.colpopis.FieldName = "popis";
            this.colpopis.Name = "colpopis";
            this.colpopis.Visible = true;
            this.colpopis.VisibleIndex = 2;
            this.colpopis.Width = 246;
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControl1.Controls.Add(this.tabZpracovani);
            this.tabControl1.Controls.Add(this.tabOuAtributy);
            this.tabControl1.Controls.Add(this.tabRoleSu);
            this.tabControl1.Controls.Add(this.tabOuListiny);
            this.tabControl1.Controls.Add(this.tabZdrojePrijemci);
            this.tabControl1.Controls.Add(this.tabArchivace);
            this.tabControl1.Controls.Add(this.tabOpatreni);
            this.tabControl1.Location = new System.Drawing.Point(12, 58);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(511, 517);
            this.tabControl1.TabIndex = 25;
            // 
            // tabZpracovani
            // 
            this.tabZpracovani.Controls.Add(this.cisUcelZpracovaniAgenda);
            this.tabZpracovani.Controls.Add(this.cisOpravnenostZpracovani);
            this.tabZpracovani.Controls.Add(this.labelControl8);
            this.tabZpracovani.Controls.Add(this.labelControl5);
            this.tabZpracovani.Location = new System.Drawing.Point(4, 22);
            this.tabZpracovani.Name = "tabZpracovani";
            this.tabZpracovani.Padding = new System.Windows.Forms.Padding(3);
            this.tabZpracovani.Size = new System.Drawing.Size(503, 491);
            this.tabZpracovani.TabIndex = 0;
            this.tabZpracovani.Text = "Zpracování";
            this.tabZpracovani.UseVisualStyleBackColor = true;
            // 
            // cisUcelZpracovaniAgenda
            // 
            this.cisUcelZpracovaniAgenda.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cisUcelZpracovaniAgenda.DataMember = "CisUcelZpracovaniAgenda";
            this.cisUcelZpracovaniAgenda.DataSource = this.dtsAgendoveListy;
            this.cisUcelZpracovaniAgenda.Location = new System.Drawing.Point(13, 249);
            this.cisUcelZpracovaniAgenda.MainView = this.gridView7;
            this.cisUcelZpracovaniAgenda.Name = "cisUcelZpracovaniAgenda";
            this.cisUcelZpracovaniAgenda.Size = new System.Drawing.Size(474, 228);
            this.cisUcelZpracovaniAgenda.TabIndex = 23;
            this.cisUcelZpracovaniAgenda.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView7});
            // 
            // gridView7
            // 
            this.gridView7.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist1,
            this.colnazev1,
            this.colprefix_aplikace1});
            this.gridView7.GridControl = this.cisUcelZpracovaniAgenda;
            this.gridView7.Name = "gridView7";
            this.gridView7.OptionsView.ShowDetailButtons = false;
            this.gridView7.OptionsView.ShowGroupPanel = false;
            this.gridView7.OptionsView.ShowIndicator = false;
            this.gridView7.OptionsView.ShowPreviewLines = false;
            this.gridView7.OptionsView.ShowVertLines = false;
            // 
            // colcheck_aglist1
            // 
            this.colcheck_aglist1.Caption = "Použito";
            this.colcheck_aglist1.FieldName = "check_aglist";
            this.colcheck_aglist1.Name = "colcheck_aglist1";
            this.colcheck_aglist1.Visible = true;
            this.colcheck_aglist1.VisibleIndex = 0;
            // 
            // colnazev1
            // 
            this.colnazev1.Caption = "Název";
            this.colnazev1.FieldName = "nazev";
            this.colnazev1.Name = "colnazev1";
            this.colnazev1.OptionsColumn.AllowEdit = false;
            this.colnazev1.OptionsColumn.ReadOnly = true;
            this.colnazev1.Visible = true;
            this.colnazev1.VisibleIndex = 1;
            this.colnazev1.Width = 300;
            // 
            // colprefix_aplikace1
            // 
            this.colprefix_aplikace1.Caption = "Agenda";
            this.colprefix_aplikace1.FieldName = "prefix_aplikace";
            this.colprefix_aplikace1.Name = "colprefix_aplikace1";
            this.colprefix_aplikace1.OptionsColumn.AllowEdit = false;
            this.colprefix_aplikace1.OptionsColumn.ReadOnly = true;
            // 
            // cisOpravnenostZpracovani
            // 
            this.cisOpravnenostZpracovani.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cisOpravnenostZpracovani.DataMember = "CisOpravnenostZpracovaniAgenda";
            this.cisOpravnenostZpracovani.DataSource = this.dtsAgendoveListy;
            this.cisOpravnenostZpracovani.Location = new System.Drawing.Point(13, 33);
            this.cisOpravnenostZpracovani.MainView = this.gridView6;
            this.cisOpravnenostZpracovani.Name = "cisOpravnenostZpracovani";
            this.cisOpravnenostZpracovani.Size = new System.Drawing.Size(474, 183);
            this.cisOpravnenostZpracovani.TabIndex = 22;
            this.cisOpravnenostZpracovani.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView6});
            // 
            // gridView6
            // 
            this.gridView6.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist,
            this.colnazev,
            this.colprefix_aplikace});
            this.gridView6.GridControl = this.cisOpravnenostZpracovani;
            this.gridView6.Name = "gridView6";
            this.gridView6.OptionsView.ShowDetailButtons = false;
            this.gridView6.OptionsView.ShowGroupPanel = false;
            this.gridView6.OptionsView.ShowIndicator = false;
            this.gridView6.OptionsView.ShowPreviewLines = false;
            this.gridView6.OptionsView.ShowVertLines = false;
            // 
            // colcheck_aglist
            // 
            this.colcheck_aglist.Caption = "Použito";
            this.colcheck_aglist.FieldName = "check_aglist";
            this.colcheck_aglist.Name = "colcheck_aglist";
            this.colcheck_aglist.Visible = true;
            this.colcheck_aglist.VisibleIndex = 0;
            // 
            // colnazev
            // 
            this.colnazev.Caption = "Název";
            this.colnazev.FieldName = "nazev";
            this.colnazev.Name = "colnazev";
            this.colnazev.OptionsColumn.AllowEdit = false;
            this.colnazev.Visible = true;
            this.colnazev.VisibleIndex = 1;
            this.colnazev.Width = 300;
            // 
            // colprefix_aplikace
            // 
            this.colprefix_aplikace.Caption = "Agenda";
            this.colprefix_aplikace.FieldName = "prefix_aplikace";
            this.colprefix_aplikace.Name = "colprefix_aplikace";
            this.colprefix_aplikace.OptionsColumn.AllowEdit = false;
            // 
            // tabOuAtributy
            // 
            this.tabOuAtributy.Controls.Add(this.groupBox2);
            this.tabOuAtributy.Location = new System.Drawing.Point(4, 22);
            this.tabOuAtributy.Name = "tabOuAtributy";
            this.tabOuAtributy.Padding = new System.Windows.Forms.Padding(3);
            this.tabOuAtributy.Size = new System.Drawing.Size(503, 491);
            this.tabOuAtributy.TabIndex = 4;
            this.tabOuAtributy.Text = "OÚ - Atributy";
            this.tabOuAtributy.UseVisualStyleBackColor = true;
            // 
            // tabRoleSu
            // 
            this.tabRoleSu.Controls.Add(this.groupBox4);
            this.tabRoleSu.Location = new System.Drawing.Point(4, 22);
            this.tabRoleSu.Name = "tabRoleSu";
            this.tabRoleSu.Padding = new System.Windows.Forms.Padding(3);
            this.tabRoleSu.Size = new System.Drawing.Size(503, 491);
            this.tabRoleSu.TabIndex = 3;
            this.tabRoleSu.Text = "OÚ - Role SÚ";
            this.tabRoleSu.UseVisualStyleBackColor = true;
            // 
            // tabOuListiny
            // 
            this.tabOuListiny.Controls.Add(this.gcOuListiny);
            this.tabOuListiny.Controls.Add(this.labelControl10);
            this.tabOuListiny.Location = new System.Drawing.Point(4, 22);
            this.tabOuListiny.Name = "tabOuListiny";
            this.tabOuListiny.Padding = new System.Windows.Forms.Padding(3);
            this.tabOuListiny.Size = new System.Drawing.Size(503, 491);
            this.tabOuListiny.TabIndex = 5;
            this.tabOuListiny.Text = "OÚ v listinách";
            this.tabOuListiny.UseVisualStyleBackColor = true;
            // 
            // gcOuListiny
            // 
            this.gcOuListiny.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcOuListiny.DataMember = "CisListinnaPodobaOuAgenda";
            this.gcOuListiny.DataSource = this.dtsAgendoveListy;
            this.gcOuListiny.Location = new System.Drawing.Point(13, 33);
            this.gcOuListiny.MainView = this.gridView9;
            this.gcOuListiny.Name = "gcOuListiny";
            this.gcOuListiny.Size = new System.Drawing.Size(480, 442);
            this.gcOuListiny.TabIndex = 25;
            this.gcOuListiny.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView9});
            // 
            // gridView9
            // 
            this.gridView9.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colcheck_aglist3,
            this.colnazev3,
            this.colprefix_aplikace3});
            this.gridView9.GridControl = this.gcOuListiny;
            this.gridView9.Name = "gridView9";
            this.gridView9.OptionsView.ShowGroupPanel = false;
            this.gridView9.OptionsView.ShowIndicator = false;
            // 
            // colcheck_aglist3
            // 
            this.colcheck_aglist3.Caption = "Použito";
            this.colcheck_aglist3.FieldName = "check_aglist";
            this.colcheck_aglist3.Name = "colcheck_aglist3";
            this.colcheck_aglist3.Visible = true;
            this.colcheck_aglist3.VisibleIndex = 0;
            // 
            // colnazev3
            // 
            this.colnazev3.Caption = "Název";
            this.colnazev3.FieldName = "nazev";
            this.colnazev3.Name = "colnazev3";
            this.colnazev3.OptionsColumn.AllowEdit = false;
            this.colnazev3.Visible = true;
            this.colnazev3.VisibleIndex = 1;
            this.colnazev3.Width = 300;
            // 
            // colprefix_aplikace3
            // 
            this.colprefix_aplikace3.Caption = "Agenda";
            this.colprefix_aplikace3.FieldName = "prefix_aplikace";
            this.colprefix_aplikace3.Name = "colprefix_aplikace3";
            this.colprefix_aplikace3.OptionsColumn.AllowEdit = false;
            // 
            // labelControl10
            // 
            this.labelControl10.Location = new System.Drawing.Point(13, 14);
            this.labelControl10.Name = "labelControl10";
            this.labelControl10.Size = new System.Drawing.Size(200, 13);
            this.labelControl10.TabIndex = 4;
            this.labelControl10.Text = "Osobní údaje evidované v listinné podobě";
            // 
            // tabZdrojePrijemci
            // 
            this.tabZdrojePrijemci.Controls.Add(this.groupBox3);
            this.tabZdrojePrijemci.Controls.Add(this.groupBox5);
            this.tabZdrojePrijemci.Location = new System.Drawing.Point(4, 22);
            this.tabZdrojePrijemci.Name = "tabZdrojePrijemci";
            this.tabZdrojePrijemci.Padding = new System.Windows.Forms.Padding(3);
            this.tabZdrojePrijemci.Size = new System.Drawing.Size(503, 491);
            this.tabZdrojePrijemci.TabIndex = 1;
            this.tabZdrojePrijemci.Text = "Zdroje a Příjemci";
            this.tabZdrojePrijemci.UseVisualStyleBackColor = true;
            // 
            // tabArchivace
            // 
            this.tabArchivace.Controls.Add(this.labelControl11);
            this.tabArchivace.Controls.Add(this.memoDobaArchivace);
            this.tabArchivace.Location = new System.Drawing.Point(4, 22);
            this.tabArchivace.Name = "tabArchivace";
            this.tabArchivace.Size = new System.Drawing.Size(503, 491);
            this.tabArchivace.TabIndex = 6;
            this.tabArchivace.Text = "Doba archivace";
            this.tabArchivace.UseVisualStyleBackColor = true;
            // 
            // labelControl11
            // 
            this.labelControl11.Location = new System.Drawing.Point(13, 18);
            this.labelControl11.Name = "labelControl11";
            this.labelControl11.Size = new System.Drawing.Size(78, 13);
            this.labelControl11.TabIndex = 4;
            this.labelControl11.Text = "Doba archivace:";
            // 
            // memoDobaArchivace
            // 
            this.memoDobaArchivace.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.memoDobaArchivace.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.dataViewMasterRow, "doba_archivace", true));
            this.memoDobaArchivace.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.dataViewMasterRow, "doba_archivace", true));
            this.memoDobaArchivace.Location = new System.Drawing.Point(13, 33);
            this.memoDobaArchivace.Name = "memoDobaArchivace";
            this.memoDobaArchivace.Properties.Appearance.BackColor = System.Drawing.Color.White;
            this.memoDobaArchivace.Properties.Appearance.Options.UseBackColor = true;
            this.memoDobaArchivace.Size = new System.Drawing.Size(474, 450);
            this.memoDobaArchivace.TabIndex = 11;
            // 
            // tabOpatreni
            // 
            this.tabOpatreni.Controls.Add(this.labelControl4);
            this.tabOpatreni.Controls.Add(this.txtTechBezpOpatreni);
            this.tabOpatreni.Location = new System.Drawing.Point(4, 22);
            this.tabOpatreni.Name = "tabOpatreni";
            this.tabOpatreni.Padding = new System.Windows.Forms.Padding(3);
            this.tabOpatreni.Size = new System.Drawing.Size(503, 491);
            this.tabOpatreni.TabIndex = 2;
            this.tabOpatreni.Text = "Opatření";
            this.tabOpatreni.UseVisualStyleBackColor = true;
            // 
            // btnStorno
            // 
            this.btnStorno.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnStorno.Location = new System.Drawing.Point(418, 13);
            this.btnStorno.Name = "btnStorno";
            this.btnStorno.Size = new System.Drawing.Size(90, 25);
            this.btnStorno.TabIndex = 103;
            this.btnStorno.Text = "Zrušit";
            this.btnStorno.UseVisualStyleBackColor = true;
            this.btnStorno.Click += new System.EventHandler(this.btnStorno_Click);
            // 
            // btnOk
            // 
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(322, 13);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(90, 25);
            this.btnOk.TabIndex = 102;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // panelBtn
            // 
            this.panelBtn.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.panelBtn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.panelBtn.Controls.Add(this.btnStorno);
            this.panelBtn.Controls.Add(this.btnOk);
            this.panelBtn.Location = new System.Drawing.Point(12, 577);
            this.panelBtn.Name = "panelBtn";
            this.panelBtn.Size = new System.Drawing.Size(511, 41);
            this.panelBtn.TabIndex = 104;
            // 
            // DlgEditAgendovyList
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnStorno;
            this.ClientSize = new System.Drawing.Size(534, 621);
            this.Controls.Add(this.panelBtn);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.groupBox1);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(550, 660);
            this.Name = "DlgEditAgendovyList";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Editace agendového listu";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DlgEditAgendovyList_FormClosing);
            this.Load += new System.EventHandler(this.DlgEditAgendovyList_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewMasterRow)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkJeOuZrozsudku.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTechBezpOpatreni.Properties)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cisKategorieOuZvlastni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcCisOuAtribut)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            this.groupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcPrijemciDat)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView4)).EndInit();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcRoleSuPohledZamestnance)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewSuRoleZamestnanec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcRoleSuPohledObcana)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataViewSuRoleObcan)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView2)).EndInit();
            this.groupBox5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcZdrojeDat)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView5)).EndInit();
            this.tabControl1.ResumeLayout(false);
            this.tabZpracovani.ResumeLayout(false);
            this.tabZpracovani.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cisUcelZpracovaniAgenda)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cisOpravnenostZpracovani)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView6)).EndInit();
            this.tabOuAtributy.ResumeLayout(false);
            this.tabRoleSu.ResumeLayout(false);
            this.tabOuListiny.ResumeLayout(false);
            this.tabOuListiny.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcOuListiny)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView9)).EndInit();
            this.tabZdrojePrijemci.ResumeLayout(false);
            this.tabArchivace.ResumeLayout(false);
            this.tabArchivace.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.memoDobaArchivace.Properties)).EndInit();
            this.tabOpatreni.ResumeLayout(false);
            this.tabOpatreni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.panelBtn)).EndInit();
            this.panelBtn.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListy dtmAgendoveListy;
        private System.Windows.Forms.GroupBox groupBox1;
        private DevExpress.XtraEditors.LabelControl lblAgendaNazev;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl lblAgendaZkratka;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.CheckEdit chkJeOuZrozsudku;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.MemoEdit txtTechBezpOpatreni;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.LabelControl labelControl8;
        private DevExpress.XtraEditors.LabelControl labelControl9;
        private System.Windows.Forms.GroupBox groupBox2;
        private DevExpress.XtraGrid.GridControl gcCisOuAtribut;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.GroupBox groupBox4;
        private DevExpress.XtraGrid.GridControl gcRoleSuPohledObcana;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView2;
        private DevExpress.XtraGrid.GridControl gcRoleSuPohledZamestnance;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView3;
        private DevExpress.XtraEditors.LabelControl labelControl13;
        private System.Windows.Forms.GroupBox groupBox5;
        private DevExpress.XtraGrid.GridControl gcPrijemciDat;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView4;
        private DevExpress.XtraGrid.GridControl gcZdrojeDat;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView5;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tabZpracovani;
        private System.Windows.Forms.TabPage tabOuAtributy;
        private System.Windows.Forms.TabPage tabRoleSu;
        private System.Windows.Forms.TabPage tabZdrojePrijemci;
        private System.Windows.Forms.TabPage tabOpatreni;
        private System.Windows.Forms.Button btnStorno;
        private System.Windows.Forms.Button btnOk;
        private Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListy dtsAgendoveListy;
        private DevExpress.XtraGrid.GridControl cisOpravnenostZpracovani;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView6;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist;
        private DevExpress.XtraGrid.GridControl cisUcelZpracovaniAgenda;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView7;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist1;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev1;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace1;
        private System.Data.DataView dataViewMasterRow;
        private DevExpress.XtraGrid.GridControl cisKategorieOuZvlastni;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView8;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist2;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev2;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace2;
        private System.Windows.Forms.TabPage tabOuListiny;
        private DevExpress.XtraGrid.GridControl gcOuListiny;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView9;
        private DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev3;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace3;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist3;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev4;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace4;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist4;
        private DevExpress.XtraGrid.Columns.GridColumn colkategorie_nazev;
        private System.Data.DataView dataViewSuRoleObcan;
        private System.Data.DataView dataViewSuRoleZamestnanec;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev5;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist5;
        private DevExpress.XtraGrid.Columns.GridColumn colkategorie_nazev1;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist6;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev6;
        private DevExpress.XtraGrid.Columns.GridColumn colkategorie_nazev2;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist7;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev7;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace5;
        private DevExpress.XtraGrid.Columns.GridColumn colpopis;
        private DevExpress.XtraGrid.Columns.GridColumn colcheck_aglist8;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev8;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace6;
        private DevExpress.XtraGrid.Columns.GridColumn colpopis1;
        private DevExpress.XtraEditors.PanelControl panelBtn;
        private System.Windows.Forms.TabPage tabArchivace;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.MemoEdit memoDobaArchivace;
    }
}
