namespace Syvafen.Fenix.OOU.UI {
    partial class DlgEditAgendaSpravce {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblMajitelNazev = new DevExpress.XtraEditors.LabelControl();
            this.majitelBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtsFenix = new Syvafen.Fenix.OOU.Business.DB.DtsFenix();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lblMajitelIco = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.pgSpravce = new System.Windows.Forms.TabPage();
            this.gbPoverenec = new System.Windows.Forms.GroupBox();
            this.lblPoverenecNazev = new DevExpress.XtraEditors.LabelControl();
            this.txtPoverenecNazev = new DevExpress.XtraEditors.TextEdit();
            this.spravceDataView = new System.Data.DataView();
            this.dtsAgendoveListyKonfig = new Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListyKonfig();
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
            this.spravceAgendaBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.gbUdajeSpravceRucne = new System.Windows.Forms.GroupBox();
            this.txtSpravceAdresa = new DevExpress.XtraEditors.TextEdit();
            this.txtSpravceNazev = new DevExpress.XtraEditors.TextEdit();
            this.txtSpravceIco = new DevExpress.XtraEditors.TextEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.pgZpracovatel = new System.Windows.Forms.TabPage();
            this.gbKontakt = new System.Windows.Forms.GroupBox();
            this.labelControl14 = new DevExpress.XtraEditors.LabelControl();
            this.txtKontaktNazev = new DevExpress.XtraEditors.TextEdit();
            this.zpracovatelDataView = new System.Data.DataView();
            this.txtKontaktEmail = new DevExpress.XtraEditors.TextEdit();
            this.txtKontaktTelefon = new DevExpress.XtraEditors.TextEdit();
            this.labelControl15 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl16 = new DevExpress.XtraEditors.LabelControl();
            this.panelKontaktFo = new System.Windows.Forms.Panel();
            this.labelControl17 = new DevExpress.XtraEditors.LabelControl();
            this.txtKontaktPrijmeni = new DevExpress.XtraEditors.TextEdit();
            this.txtKontaktJmeno = new DevExpress.XtraEditors.TextEdit();
            this.labelControl18 = new DevExpress.XtraEditors.LabelControl();
            this.txtKontaktTitul = new DevExpress.XtraEditors.TextEdit();
            this.labelControl19 = new DevExpress.XtraEditors.LabelControl();
            this.rioKontaktTypPo = new DevExpress.XtraEditors.RadioGroup();
            this.gbUdajeZpracovateleRucne = new System.Windows.Forms.GroupBox();
            this.txtZpracovatelAdresa = new DevExpress.XtraEditors.TextEdit();
            this.txtZpracovatelNazev = new DevExpress.XtraEditors.TextEdit();
            this.txtZpracovatelIco = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl12 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl13 = new DevExpress.XtraEditors.LabelControl();
            this.cbMajitelJakoZpracovatel = new DevExpress.XtraEditors.LookUpEdit();
            this.zpracovatelAgendaBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.rioZpracovatelJinyMajitel = new DevExpress.XtraEditors.RadioGroup();
            this.btnOk = new System.Windows.Forms.Button();
            this.btnStorno = new System.Windows.Forms.Button();
            this.dataView1 = new System.Data.DataView();
            this.masterBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtmFenix = new Syvafen.Fenix.OOU.Business.DB.DtmFenix(this.components);
            this.subjektyAgendaDataView = new System.Data.DataView();
            this.dtmAgendoveListyKonfig = new Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListyKonfig(this.components);
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.majitelBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).BeginInit();
            this.tabControl1.SuspendLayout();
            this.pgSpravce.SuspendLayout();
            this.gbPoverenec.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceDataView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListyKonfig)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecEmail.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTelefon.Properties)).BeginInit();
            this.panelPoverenecFo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecPrijmeni.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecJmeno.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecTitul.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioPoverenecTypPo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioSpravceJinyMajitel.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMajitelJakoSpravce.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceAgendaBindingSource)).BeginInit();
            this.gbUdajeSpravceRucne.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceAdresa.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceIco.Properties)).BeginInit();
            this.pgZpracovatel.SuspendLayout();
            this.gbKontakt.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelDataView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktEmail.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktTelefon.Properties)).BeginInit();
            this.panelKontaktFo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktPrijmeni.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktJmeno.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktTitul.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioKontaktTypPo.Properties)).BeginInit();
            this.gbUdajeZpracovateleRucne.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelAdresa.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelNazev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelIco.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMajitelJakoZpracovatel.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelAgendaBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioZpracovatelJinyMajitel.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.masterBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.subjektyAgendaDataView)).BeginInit();
            this.SuspendLayout();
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
            this.groupBox1.Size = new System.Drawing.Size(444, 49);
            this.groupBox1.TabIndex = 1;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Majitel";
            // 
            // lblMajitelNazev
            // 
            this.lblMajitelNazev.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblMajitelNazev.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            this.lblMajitelNazev.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.majitelBindingSource, "naz_org1r", true));
            this.lblMajitelNazev.Location = new System.Drawing.Point(172, 20);
            this.lblMajitelNazev.Name = "lblMajitelNazev";
            this.lblMajitelNazev.Size = new System.Drawing.Size(266, 13);
            this.lblMajitelNazev.TabIndex = 3;
            this.lblMajitelNazev.Text = ".";
            // 
            // majitelBindingSource
            // 
            this.majitelBindingSource.AllowNew = false;
            this.majitelBindingSource.DataMember = "Majitel";
            this.majitelBindingSource.DataSource = this.dtsFenix;
            // 
            // dtsFenix
            // 
            this.dtsFenix.DataSetName = "DtsFenix";
            this.dtsFenix.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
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
            this.lblMajitelIco.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            this.lblMajitelIco.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.majitelBindingSource, "dic_ico", true));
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
            this.tabControl1.Controls.Add(this.pgZpracovatel);
            this.tabControl1.Location = new System.Drawing.Point(12, 67);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(444, 421);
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
            this.pgSpravce.Size = new System.Drawing.Size(436, 395);
            this.pgSpravce.TabIndex = 0;
            this.pgSpravce.Text = "Správce";
            this.pgSpravce.UseVisualStyleBackColor = true;
            // 
            // gbPoverenec
            // 
            this.gbPoverenec.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.gbPoverenec.Controls.Add(this.lblPoverenecNazev);
            this.gbPoverenec.Controls.Add(this.txtPoverenecNazev);
            this.gbPoverenec.Controls.Add(this.txtPoverenecEmail);
            this.gbPoverenec.Controls.Add(this.txtPoverenecTelefon);
            this.gbPoverenec.Controls.Add(this.labelControl10);
            this.gbPoverenec.Controls.Add(this.labelControl9);
            this.gbPoverenec.Controls.Add(this.panelPoverenecFo);
            this.gbPoverenec.Controls.Add(this.rioPoverenecTypPo);
            this.gbPoverenec.Location = new System.Drawing.Point(15, 193);
            this.gbPoverenec.Name = "gbPoverenec";
            this.gbPoverenec.Size = new System.Drawing.Size(403, 186);
            this.gbPoverenec.TabIndex = 11;
            this.gbPoverenec.TabStop = false;
            this.gbPoverenec.Text = "Kontakt";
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
            this.spravceDataView.RowFilter = "id_typ_subjektu=1";
            this.spravceDataView.Table = this.dtsAgendoveListyKonfig.SubjektyAgenda;
            // 
            // dtsAgendoveListyKonfig
            // 
            this.dtsAgendoveListyKonfig.DataSetName = "DtsAgendoveListyKonfig";
            this.dtsAgendoveListyKonfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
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
            this.rioSpravceJinyMajitel.EditValueChanged += new System.EventHandler(this.rioSpravceJinyMajitel_EditValueChanged);
            // 
            // cbMajitelJakoSpravce
            // 
            this.cbMajitelJakoSpravce.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.spravceDataView, "subjekt_ico_majitel", true));
            this.cbMajitelJakoSpravce.Location = new System.Drawing.Point(168, 13);
            this.cbMajitelJakoSpravce.Name = "cbMajitelJakoSpravce";
            this.cbMajitelJakoSpravce.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)});
            this.cbMajitelJakoSpravce.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ico", "IČ", 32, DevExpress.Utils.FormatType.Numeric, "00000000", true, DevExpress.Utils.HorzAlignment.Far, DevExpress.Data.ColumnSortOrder.None),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("dic_ico", "DIČ", 30, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org", "Zrácený název", 45, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org1r", "Název", 55, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org2r", "Název 2. řádek", 55, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None)});
            this.cbMajitelJakoSpravce.Properties.DataSource = this.spravceAgendaBindingSource;
            this.cbMajitelJakoSpravce.Properties.DisplayMember = "naz_org1r";
            this.cbMajitelJakoSpravce.Properties.NullText = "[nezadáno]";
            this.cbMajitelJakoSpravce.Properties.PopupWidth = 400;
            this.cbMajitelJakoSpravce.Properties.ValueMember = "ico";
            this.cbMajitelJakoSpravce.Size = new System.Drawing.Size(250, 20);
            this.cbMajitelJakoSpravce.TabIndex = 4;
            // 
            // spravceAgendaBindingSource
            // 
            this.spravceAgendaBindingSource.AllowNew = false;
            this.spravceAgendaBindingSource.DataMember = "Majitel";
            this.spravceAgendaBindingSource.DataSource = this.dtsFenix;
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
            // pgZpracovatel
            // 
            this.pgZpracovatel.Controls.Add(this.gbKontakt);
            this.pgZpracovatel.Controls.Add(this.gbUdajeZpracovateleRucne);
            this.pgZpracovatel.Controls.Add(this.cbMajitelJakoZpracovatel);
            this.pgZpracovatel.Controls.Add(this.rioZpracovatelJinyMajitel);
            this.pgZpracovatel.Location = new System.Drawing.Point(4, 22);
            this.pgZpracovatel.Name = "pgZpracovatel";
            this.pgZpracovatel.Padding = new System.Windows.Forms.Padding(3);
            this.pgZpracovatel.Size = new System.Drawing.Size(436, 395);
            this.pgZpracovatel.TabIndex = 1;
            this.pgZpracovatel.Text = "Zpracovatel";
            this.pgZpracovatel.UseVisualStyleBackColor = true;
            // 
            // gbKontakt
            // 
            this.gbKontakt.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.gbKontakt.Controls.Add(this.labelControl14);
            this.gbKontakt.Controls.Add(this.txtKontaktNazev);
            this.gbKontakt.Controls.Add(this.txtKontaktEmail);
            this.gbKontakt.Controls.Add(this.txtKontaktTelefon);
            this.gbKontakt.Controls.Add(this.labelControl15);
            this.gbKontakt.Controls.Add(this.labelControl16);
            this.gbKontakt.Controls.Add(this.panelKontaktFo);
            this.gbKontakt.Controls.Add(this.rioKontaktTypPo);
            this.gbKontakt.Location = new System.Drawing.Point(15, 193);
            this.gbKontakt.Name = "gbKontakt";
            this.gbKontakt.Size = new System.Drawing.Size(403, 186);
            this.gbKontakt.TabIndex = 37;
            this.gbKontakt.TabStop = false;
            this.gbKontakt.Text = "Kontakt";
            // 
            // labelControl14
            // 
            this.labelControl14.Enabled = false;
            this.labelControl14.Location = new System.Drawing.Point(19, 103);
            this.labelControl14.Name = "labelControl14";
            this.labelControl14.Size = new System.Drawing.Size(34, 13);
            this.labelControl14.TabIndex = 14;
            this.labelControl14.Text = "Název:";
            // 
            // txtKontaktNazev
            // 
            this.txtKontaktNazev.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_nazev_txt", true));
            this.txtKontaktNazev.Enabled = false;
            this.txtKontaktNazev.Location = new System.Drawing.Point(65, 100);
            this.txtKontaktNazev.Name = "txtKontaktNazev";
            this.txtKontaktNazev.Properties.MaxLength = 255;
            this.txtKontaktNazev.Size = new System.Drawing.Size(323, 20);
            this.txtKontaktNazev.TabIndex = 43;
            // 
            // zpracovatelDataView
            // 
            this.zpracovatelDataView.RowFilter = "id_typ_subjektu=2";
            this.zpracovatelDataView.Table = this.dtsAgendoveListyKonfig.SubjektyAgenda;
            // 
            // txtKontaktEmail
            // 
            this.txtKontaktEmail.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_email", true));
            this.txtKontaktEmail.EditValue = "";
            this.txtKontaktEmail.Location = new System.Drawing.Point(65, 152);
            this.txtKontaktEmail.Name = "txtKontaktEmail";
            this.txtKontaktEmail.Properties.MaxLength = 50;
            this.txtKontaktEmail.Size = new System.Drawing.Size(323, 20);
            this.txtKontaktEmail.TabIndex = 45;
            // 
            // txtKontaktTelefon
            // 
            this.txtKontaktTelefon.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_telefon", true));
            this.txtKontaktTelefon.EditValue = "";
            this.txtKontaktTelefon.Location = new System.Drawing.Point(65, 126);
            this.txtKontaktTelefon.Name = "txtKontaktTelefon";
            this.txtKontaktTelefon.Properties.MaxLength = 50;
            this.txtKontaktTelefon.Size = new System.Drawing.Size(323, 20);
            this.txtKontaktTelefon.TabIndex = 44;
            // 
            // labelControl15
            // 
            this.labelControl15.Location = new System.Drawing.Point(19, 155);
            this.labelControl15.Name = "labelControl15";
            this.labelControl15.Size = new System.Drawing.Size(32, 13);
            this.labelControl15.TabIndex = 20;
            this.labelControl15.Text = "E-mail:";
            // 
            // labelControl16
            // 
            this.labelControl16.Location = new System.Drawing.Point(19, 129);
            this.labelControl16.Name = "labelControl16";
            this.labelControl16.Size = new System.Drawing.Size(40, 13);
            this.labelControl16.TabIndex = 19;
            this.labelControl16.Text = "Telefon:";
            // 
            // panelKontaktFo
            // 
            this.panelKontaktFo.Controls.Add(this.labelControl17);
            this.panelKontaktFo.Controls.Add(this.txtKontaktPrijmeni);
            this.panelKontaktFo.Controls.Add(this.txtKontaktJmeno);
            this.panelKontaktFo.Controls.Add(this.labelControl18);
            this.panelKontaktFo.Controls.Add(this.txtKontaktTitul);
            this.panelKontaktFo.Controls.Add(this.labelControl19);
            this.panelKontaktFo.Location = new System.Drawing.Point(18, 39);
            this.panelKontaktFo.Name = "panelKontaktFo";
            this.panelKontaktFo.Size = new System.Drawing.Size(380, 60);
            this.panelKontaktFo.TabIndex = 39;
            // 
            // labelControl17
            // 
            this.labelControl17.Location = new System.Drawing.Point(164, 38);
            this.labelControl17.Name = "labelControl17";
            this.labelControl17.Size = new System.Drawing.Size(41, 13);
            this.labelControl17.TabIndex = 18;
            this.labelControl17.Text = "Příjmení:";
            // 
            // txtKontaktPrijmeni
            // 
            this.txtKontaktPrijmeni.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_prijmeni", true));
            this.txtKontaktPrijmeni.Location = new System.Drawing.Point(211, 35);
            this.txtKontaktPrijmeni.Name = "txtKontaktPrijmeni";
            this.txtKontaktPrijmeni.Properties.MaxLength = 100;
            this.txtKontaktPrijmeni.Size = new System.Drawing.Size(159, 20);
            this.txtKontaktPrijmeni.TabIndex = 42;
            // 
            // txtKontaktJmeno
            // 
            this.txtKontaktJmeno.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_jmeno", true));
            this.txtKontaktJmeno.Location = new System.Drawing.Point(211, 9);
            this.txtKontaktJmeno.Name = "txtKontaktJmeno";
            this.txtKontaktJmeno.Properties.MaxLength = 100;
            this.txtKontaktJmeno.Size = new System.Drawing.Size(159, 20);
            this.txtKontaktJmeno.TabIndex = 41;
            // 
            // labelControl18
            // 
            this.labelControl18.Location = new System.Drawing.Point(170, 12);
            this.labelControl18.Name = "labelControl18";
            this.labelControl18.Size = new System.Drawing.Size(35, 13);
            this.labelControl18.TabIndex = 15;
            this.labelControl18.Text = "Jméno:";
            // 
            // txtKontaktTitul
            // 
            this.txtKontaktTitul.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "kontakt_titul", true));
            this.txtKontaktTitul.Location = new System.Drawing.Point(47, 9);
            this.txtKontaktTitul.Name = "txtKontaktTitul";
            this.txtKontaktTitul.Properties.MaxLength = 50;
            this.txtKontaktTitul.Size = new System.Drawing.Size(110, 20);
            this.txtKontaktTitul.TabIndex = 40;
            // 
            // labelControl19
            // 
            this.labelControl19.Location = new System.Drawing.Point(1, 12);
            this.labelControl19.Name = "labelControl19";
            this.labelControl19.Size = new System.Drawing.Size(24, 13);
            this.labelControl19.TabIndex = 13;
            this.labelControl19.Text = "Titul:";
            // 
            // rioKontaktTypPo
            // 
            this.rioKontaktTypPo.Location = new System.Drawing.Point(18, 20);
            this.rioKontaktTypPo.Name = "rioKontaktTypPo";
            this.rioKontaktTypPo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rioKontaktTypPo.Properties.Columns = 2;
            this.rioKontaktTypPo.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(0D, "Fyzická osoba"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(1D, "Právnická osoba")});
            this.rioKontaktTypPo.Size = new System.Drawing.Size(208, 22);
            this.rioKontaktTypPo.TabIndex = 38;
            this.rioKontaktTypPo.Visible = false;
            // 
            // gbUdajeZpracovateleRucne
            // 
            this.gbUdajeZpracovateleRucne.Controls.Add(this.txtZpracovatelAdresa);
            this.gbUdajeZpracovateleRucne.Controls.Add(this.txtZpracovatelNazev);
            this.gbUdajeZpracovateleRucne.Controls.Add(this.txtZpracovatelIco);
            this.gbUdajeZpracovateleRucne.Controls.Add(this.labelControl11);
            this.gbUdajeZpracovateleRucne.Controls.Add(this.labelControl12);
            this.gbUdajeZpracovateleRucne.Controls.Add(this.labelControl13);
            this.gbUdajeZpracovateleRucne.Location = new System.Drawing.Point(15, 71);
            this.gbUdajeZpracovateleRucne.Name = "gbUdajeZpracovateleRucne";
            this.gbUdajeZpracovateleRucne.Size = new System.Drawing.Size(403, 116);
            this.gbUdajeZpracovateleRucne.TabIndex = 33;
            this.gbUdajeZpracovateleRucne.TabStop = false;
            this.gbUdajeZpracovateleRucne.Text = "Údaje zpracovatele";
            // 
            // txtZpracovatelAdresa
            // 
            this.txtZpracovatelAdresa.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "adresa_txt", true));
            this.txtZpracovatelAdresa.Location = new System.Drawing.Point(65, 79);
            this.txtZpracovatelAdresa.Name = "txtZpracovatelAdresa";
            this.txtZpracovatelAdresa.Properties.MaxLength = 1000;
            this.txtZpracovatelAdresa.Size = new System.Drawing.Size(323, 20);
            this.txtZpracovatelAdresa.TabIndex = 36;
            // 
            // txtZpracovatelNazev
            // 
            this.txtZpracovatelNazev.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "nazev_txt", true));
            this.txtZpracovatelNazev.Location = new System.Drawing.Point(65, 53);
            this.txtZpracovatelNazev.Name = "txtZpracovatelNazev";
            this.txtZpracovatelNazev.Properties.MaxLength = 255;
            this.txtZpracovatelNazev.Size = new System.Drawing.Size(323, 20);
            this.txtZpracovatelNazev.TabIndex = 35;
            // 
            // txtZpracovatelIco
            // 
            this.txtZpracovatelIco.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "ico_txt", true));
            this.txtZpracovatelIco.EditValue = "";
            this.txtZpracovatelIco.Location = new System.Drawing.Point(65, 27);
            this.txtZpracovatelIco.Name = "txtZpracovatelIco";
            this.txtZpracovatelIco.Properties.Mask.EditMask = "00000000";
            this.txtZpracovatelIco.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtZpracovatelIco.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtZpracovatelIco.Size = new System.Drawing.Size(80, 20);
            this.txtZpracovatelIco.TabIndex = 34;
            // 
            // labelControl11
            // 
            this.labelControl11.Location = new System.Drawing.Point(19, 82);
            this.labelControl11.Name = "labelControl11";
            this.labelControl11.Size = new System.Drawing.Size(38, 13);
            this.labelControl11.TabIndex = 5;
            this.labelControl11.Text = "Adresa:";
            // 
            // labelControl12
            // 
            this.labelControl12.Location = new System.Drawing.Point(19, 30);
            this.labelControl12.Name = "labelControl12";
            this.labelControl12.Size = new System.Drawing.Size(15, 13);
            this.labelControl12.TabIndex = 4;
            this.labelControl12.Text = "IČ:";
            // 
            // labelControl13
            // 
            this.labelControl13.Location = new System.Drawing.Point(19, 56);
            this.labelControl13.Name = "labelControl13";
            this.labelControl13.Size = new System.Drawing.Size(34, 13);
            this.labelControl13.TabIndex = 3;
            this.labelControl13.Text = "Název:";
            // 
            // cbMajitelJakoZpracovatel
            // 
            this.cbMajitelJakoZpracovatel.DataBindings.Add(new System.Windows.Forms.Binding("EditValue", this.zpracovatelDataView, "subjekt_ico_majitel", true));
            this.cbMajitelJakoZpracovatel.Location = new System.Drawing.Point(168, 13);
            this.cbMajitelJakoZpracovatel.Name = "cbMajitelJakoZpracovatel";
            this.cbMajitelJakoZpracovatel.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)});
            this.cbMajitelJakoZpracovatel.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ico", "ID IČ", 32, DevExpress.Utils.FormatType.Numeric, "", false, DevExpress.Utils.HorzAlignment.Far, DevExpress.Data.ColumnSortOrder.None),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("dic_ico", "IČ", 30, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org", "Zkrácený název", 45, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org1r", "Název", 55, DevExpress.Utils.FormatType.None, "", true, DevExpress.Utils.HorzAlignment.Near),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("naz_org2r", "Název 2. řádek", 55, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Near, DevExpress.Data.ColumnSortOrder.None)});
            this.cbMajitelJakoZpracovatel.Properties.DataSource = this.zpracovatelAgendaBindingSource;
            this.cbMajitelJakoZpracovatel.Properties.DisplayMember = "naz_org1r";
            this.cbMajitelJakoZpracovatel.Properties.NullText = "[nezadáno]";
            this.cbMajitelJakoZpracovatel.Properties.PopupWidth = 400;
            this.cbMajitelJakoZpracovatel.Properties.ValueMember = "ico";
            this.cbMajitelJakoZpracovatel.Size = new System.Drawing.Size(250, 20);
            this.cbMajitelJakoZpracovatel.TabIndex = 32;
            // 
            // zpracovatelAgendaBindingSource
            // 
            this.zpracovatelAgendaBindingSource.AllowNew = false;
            this.zpracovatelAgendaBindingSource.DataMember = "Majitel";
            this.zpracovatelAgendaBindingSource.DataSource = this.dtsFenix;
            // 
            // rioZpracovatelJinyMajitel
            // 
            this.rioZpracovatelJinyMajitel.EditValue = true;
            this.rioZpracovatelJinyMajitel.Location = new System.Drawing.Point(20, 7);
            this.rioZpracovatelJinyMajitel.Name = "rioZpracovatelJinyMajitel";
            this.rioZpracovatelJinyMajitel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rioZpracovatelJinyMajitel.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(true, "Majitel jako zpracovatel"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(false, "Ručně zadaný zpracovatel")});
            this.rioZpracovatelJinyMajitel.Size = new System.Drawing.Size(152, 58);
            this.rioZpracovatelJinyMajitel.TabIndex = 31;
            this.rioZpracovatelJinyMajitel.EditValueChanged += new System.EventHandler(this.rioZpracovatelJinyMajitel_EditValueChanged);
            // 
            // btnOk
            // 
            this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(266, 499);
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
            this.btnStorno.Location = new System.Drawing.Point(362, 499);
            this.btnStorno.Name = "btnStorno";
            this.btnStorno.Size = new System.Drawing.Size(90, 25);
            this.btnStorno.TabIndex = 101;
            this.btnStorno.Text = "Zrušit";
            this.btnStorno.UseVisualStyleBackColor = true;
            // 
            // masterBindingSource
            // 
            this.masterBindingSource.DataMember = "AgendoveListy";
            this.masterBindingSource.DataSource = this.dtsAgendoveListyKonfig;
            // 
            // subjektyAgendaDataView
            // 
            this.subjektyAgendaDataView.AllowDelete = false;
            this.subjektyAgendaDataView.Table = this.dtsAgendoveListyKonfig.SubjektyAgenda;
            // 
            // DlgEditAgendaSpravce
            // 
            this.AcceptButton = this.btnOk;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnStorno;
            this.ClientSize = new System.Drawing.Size(468, 536);
            this.Controls.Add(this.btnStorno);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DlgEditAgendaSpravce";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Editace identifikačních údajů modulu";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DlgEditAgendaSpravce_FormClosing);
            this.Load += new System.EventHandler(this.DlgEditAgendaSpravce_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.majitelBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).EndInit();
            this.tabControl1.ResumeLayout(false);
            this.pgSpravce.ResumeLayout(false);
            this.gbPoverenec.ResumeLayout(false);
            this.gbPoverenec.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPoverenecNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spravceDataView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListyKonfig)).EndInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.spravceAgendaBindingSource)).EndInit();
            this.gbUdajeSpravceRucne.ResumeLayout(false);
            this.gbUdajeSpravceRucne.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceAdresa.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpravceIco.Properties)).EndInit();
            this.pgZpracovatel.ResumeLayout(false);
            this.gbKontakt.ResumeLayout(false);
            this.gbKontakt.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelDataView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktEmail.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktTelefon.Properties)).EndInit();
            this.panelKontaktFo.ResumeLayout(false);
            this.panelKontaktFo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktPrijmeni.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktJmeno.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKontaktTitul.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioKontaktTypPo.Properties)).EndInit();
            this.gbUdajeZpracovateleRucne.ResumeLayout(false);
            this.gbUdajeZpracovateleRucne.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelAdresa.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelNazev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZpracovatelIco.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbMajitelJakoZpracovatel.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.zpracovatelAgendaBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rioZpracovatelJinyMajitel.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.masterBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.subjektyAgendaDataView)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage pgSpravce;
        private System.Windows.Forms.TabPage pgZpracovatel;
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
        private System.Windows.Forms.GroupBox gbKontakt;
        private DevExpress.XtraEditors.LabelControl labelControl14;
        private DevExpress.XtraEditors.TextEdit txtKontaktNazev;
        private DevExpress.XtraEditors.TextEdit txtKontaktEmail;
        private DevExpress.XtraEditors.TextEdit txtKontaktTelefon;
        private DevExpress.XtraEditors.LabelControl labelControl15;
        private DevExpress.XtraEditors.LabelControl labelControl16;
        private System.Windows.Forms.Panel panelKontaktFo;
        private DevExpress.XtraEditors.LabelControl labelControl17;
        private DevExpress.XtraEditors.TextEdit txtKontaktPrijmeni;
        private DevExpress.XtraEditors.TextEdit txtKontaktJmeno;
        private DevExpress.XtraEditors.LabelControl labelControl18;
        private DevExpress.XtraEditors.TextEdit txtKontaktTitul;
        private DevExpress.XtraEditors.LabelControl labelControl19;
        private DevExpress.XtraEditors.RadioGroup rioKontaktTypPo;
        private System.Windows.Forms.GroupBox gbUdajeZpracovateleRucne;
        private DevExpress.XtraEditors.TextEdit txtZpracovatelAdresa;
        private DevExpress.XtraEditors.TextEdit txtZpracovatelNazev;
        private DevExpress.XtraEditors.TextEdit txtZpracovatelIco;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.LabelControl labelControl12;
        private DevExpress.XtraEditors.LabelControl labelControl13;
        private DevExpress.XtraEditors.LookUpEdit cbMajitelJakoZpracovatel;
        private DevExpress.XtraEditors.RadioGroup rioZpracovatelJinyMajitel;
        private Business.DB.DtmFenix dtmFenix;
        private Business.DB.DtsFenix dtsFenix;
        private System.Windows.Forms.BindingSource spravceAgendaBindingSource;
        private System.Windows.Forms.BindingSource zpracovatelAgendaBindingSource;
        private System.Data.DataView subjektyAgendaDataView;
        private System.Windows.Forms.BindingSource masterBindingSource;
        private System.Data.DataView spravceDataView;
        private System.Data.DataView zpracovatelDataView;
        private System.Data.DataView dataView1;
        private Business.DB.DtsAgendoveListyKonfig dtsAgendoveListyKonfig;
        private Business.DB.DtmAgendoveListyKonfig dtmAgendoveListyKonfig;
        private System.Windows.Forms.BindingSource majitelBindingSource;
    }
}
