namespace Syvafen.Fenix.OOU.Business.DB {
    
    
    /// <summary>
    ///Represents a session with a data source </summary>
    public partial class DtmMajitelKonfig : DtmBase {
        
        private System.ComponentModel.IContainer components;
        
        private global::OleDbDataAdapter odaPrehledMajiteluSubjektu;
        
        private global::OleDbCommand cmdPrehledMajiteluSubjektuSelect;
        
        private global::OleDbCommand cmdPrehledSubjektu;
        
        private global::OleDbDataAdapter odaPrehledSubjektu;
        
        private global::OleDbCommand cmdUlozSubjektMajiteleInsert;
        
        private global::OleDbCommand cmdUlozSubjektMajiteleIUpdate;
        
        private global::OleDbCommand cmdSelectSubjektyAgendy;
        
        private global::OleDbDataAdapter odaNactiSubjektyAgendy;
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public DtmMajitelKonfig() {
            this.InitializeComponent();
            this.InitDbConnection();
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public DtmMajitelKonfig(System.ComponentModel.IContainer container) {
            container.Add(this);
            this.InitializeComponent();
            this.InitDbConnection();
        }
        
        protected override void Dispose(bool disposing) {
            if (disposing && (this.components != null)) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void InitializeComponent() {
            this.odaPrehledMajiteluSubjektu = new global::OleDbDataAdapter();
            this.cmdPrehledMajiteluSubjektuSelect = new global::OleDbCommand();
            this.cmdPrehledSubjektu = new global::OleDbCommand();
            this.odaPrehledSubjektu = new global::OleDbDataAdapter();
            this.cmdUlozSubjektMajiteleInsert = new global::OleDbCommand();
            this.cmdUlozSubjektMajiteleIUpdate = new global::OleDbCommand();
            this.cmdSelectSubjektyAgendy = new global::OleDbCommand();
            this.odaNactiSubjektyAgendy = new global::OleDbDataAdapter();
            // 
            // oleConnVyvoj
            // 
            this.oleConnVyvoj.ConnectionString = "Provider=SQLOLEDB;Data Source=(local)\\mssql2014;User ID=fenix;Initial Catalog=Feni" +
                "x_oou_14";
            // 
            // odaPrehledMajiteluSubjektu
            // 
            this.odaPrehledMajiteluSubjektu.SelectCommand = this.cmdPrehledMajiteluSubjektuSelect;
            this.odaPrehledMajiteluSubjektu.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                        new System.Data.Common.DataTableMapping("Table", "MajitelSubjektZmena", new System.Data.Common.DataColumnMapping[] {
                                new System.Data.Common.DataColumnMapping("ico", "ico"),
                                new System.Data.Common.DataColumnMapping("naz_org", "naz_org"),
                                new System.Data.Common.DataColumnMapping("dic_ico", "dic_ico"),
                                new System.Data.Common.DataColumnMapping("naz_org1r", "naz_org1r"),
                                new System.Data.Common.DataColumnMapping("naz_org2r", "naz_org2r"),
                                new System.Data.Common.DataColumnMapping("id_uzivatel", "id_uzivatel"),
                                new System.Data.Common.DataColumnMapping("datumcas_zmeny", "datumcas_zmeny"),
                                new System.Data.Common.DataColumnMapping("login_uziv", "login_uziv")})});
            // 
            // cmdPrehledMajiteluSubjektuSelect
            // 
            this.cmdPrehledMajiteluSubjektuSelect.CommandText = "SELECT majitel.ico, majitel.naz_org, majitel.dic_ico, majitel.naz_org1r, majitel." +
                "naz_org2r, uziv.id AS id_uzivatel, zmena.datumcas_zmeny, uziv.login_uziv FROM ma" +
                "jitel LEFT OUTER JOIN SPOLECNE.dbo.oou_zmena_majitel_subjekt zmena ON zmena.ico_" +
                "majitel = majitel.ico LEFT OUTER JOIN SPOLECNE.dbo.uziv uziv ON uziv.id = zmena." +
                "id_uzivatel ORDER BY majitel.naz_org";
            this.cmdPrehledMajiteluSubjektuSelect.Connection = this.oleConnVyvoj;
            // 
            // cmdPrehledSubjektu
            // 
            this.cmdPrehledSubjektu.CommandText = @"SELECT oou_subjekt.id, oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu, oou_cis_typ_subjektu.nazev AS typ_subjektu_nazev, oou_subjekt.subjekt_ico_majitel, oou_subjekt.ico AS ico_txt, oou_subjekt.nazev AS nazev_txt, oou_subjekt.adresa AS adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno, oou_subjekt.kontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_telefon, oou_subjekt.kontakt_email, CASE WHEN kontakt_nazev_txt IS NOT NULL THEN kontakt_nazev_txt ELSE kontakt_titul +' ' + kontakt_jmeno + ' ' + kontakt_prijmeni END AS jeden_kontakt_nazev, CASE WHEN subjekt_ico_majitel IS NOT NULL THEN subjekt_ico_majitel ELSE oou_subjekt.ico END AS jeden_subjekt_ico, CASE WHEN subjekt_ico_majitel IS NOT NULL THEN majitel.naz_org ELSE oou_subjekt.nazev END AS jeden_subjekt_nazev, CASE WHEN subjekt_ico_majitel IS NOT NULL THEN ' ' ELSE oou_subjekt.adresa END AS jeden_subjekt_adresa FROM oou_subjekt LEFT OUTER JOIN oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_subjekt.id_typ_subjektu LEFT OUTER JOIN majitel ON oou_subjekt.subjekt_ico_majitel = majitel.ico WHERE oou_subjekt.id_typ_subjektu = 5 ORDER BY oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu";
            this.cmdPrehledSubjektu.Connection = this.oleConnVyvoj;
            // 
            // odaPrehledSubjektu
            // 
            this.odaPrehledSubjektu.SelectCommand = this.cmdPrehledSubjektu;
            this.odaPrehledSubjektu.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                        new System.Data.Common.DataTableMapping("Table", "Subjekty", new System.Data.Common.DataColumnMapping[] {
                                new System.Data.Common.DataColumnMapping("id", "id"),
                                new System.Data.Common.DataColumnMapping("ico_majitel", "ico_majitel"),
                                new System.Data.Common.DataColumnMapping("id_typ_subjektu", "id_typ_subjektu"),
                                new System.Data.Common.DataColumnMapping("typ_subjektu_nazev", "typ_subjektu_nazev"),
                                new System.Data.Common.DataColumnMapping("subjekt_ico_majitel", "subjekt_ico_majitel"),
                                new System.Data.Common.DataColumnMapping("ico_txt", "ico_txt"),
                                new System.Data.Common.DataColumnMapping("nazev_txt", "nazev_txt"),
                                new System.Data.Common.DataColumnMapping("adresa_txt", "adresa_txt"),
                                new System.Data.Common.DataColumnMapping("kontakt_titul", "kontakt_titul"),
                                new System.Data.Common.DataColumnMapping("kontakt_jmeno", "kontakt_jmeno"),
                                new System.Data.Common.DataColumnMapping("kontakt_prijmeni", "kontakt_prijmeni"),
                                new System.Data.Common.DataColumnMapping("kontakt_nazev_txt", "kontakt_nazev_txt"),
                                new System.Data.Common.DataColumnMapping("kontakt_telefon", "kontakt_telefon"),
                                new System.Data.Common.DataColumnMapping("kontakt_email", "kontakt_email"),
                                new System.Data.Common.DataColumnMapping("jeden_kontakt_nazev", "jeden_kontakt_nazev"),
                                new System.Data.Common.DataColumnMapping("jeden_subjekt_ico", "jeden_subjekt_ico"),
                                new System.Data.Common.DataColumnMapping("jeden_subjekt_nazev", "jeden_subjekt_nazev"),
                                new System.Data.Common.DataColumnMapping("jeden_subjekt_adresa", "jeden_subjekt_adresa")})});
            // 
            // cmdUlozSubjektMajiteleInsert
            // 
            this.cmdUlozSubjektMajiteleInsert.CommandText = @"INSERT INTO oou_subjekt (id, ico_majitel, id_typ_subjektu, subjekt_ico_majitel, ico, nazev, adresa, kontakt_titul, kontakt_jmeno, kontakt_prijmeni, kontakt_nazev_txt, kontakt_telefon, kontakt_email) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
            this.cmdUlozSubjektMajiteleInsert.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektMajiteleInsert.Parameters.AddRange(new OleDbParameter[] {
                        new OleDbParameter("id", OleDbType.Integer, 4, "id"),
                        new OleDbParameter("ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null),
                        new OleDbParameter("id_typ_subjektu", OleDbType.Integer, 4, "id_typ_subjektu"),
                        new OleDbParameter("subjekt_ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
                        new OleDbParameter("ico", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
                        new OleDbParameter("nazev", OleDbType.VarChar, 255, "nazev"),
                        new OleDbParameter("adresa", OleDbType.VarChar, 1000, "adresa"),
                        new OleDbParameter("kontakt_titul", OleDbType.VarChar, 50, "kontakt_titul"),
                        new OleDbParameter("kontakt_jmeno", OleDbType.VarChar, 100, "kontakt_jmeno"),
                        new OleDbParameter("kontakt_prijmeni", OleDbType.VarChar, 100, "kontakt_prijmeni"),
                        new OleDbParameter("kontakt_nazev_txt", OleDbType.VarChar, 255, "kontakt_nazev_txt"),
                        new OleDbParameter("kontakt_telefon", OleDbType.VarChar, 50, "kontakt_telefon"),
                        new OleDbParameter("kontakt_email", OleDbType.VarChar, 50, "kontakt_email")});
            // 
            // cmdUlozSubjektMajiteleIUpdate
            // 
            this.cmdUlozSubjektMajiteleIUpdate.CommandText = "UPDATE oou_subjekt SET subjekt_ico_majitel = ?, ico = ?, naz" +
                "ev = ?, adresa = ?, kontakt_titul = ?, kontakt_jmeno = ?" +
                ", kontakt_prijmeni = ?, kontakt_nazev_txt = ?" +
                ", kontakt_telefon = ?, kontakt_email = ? " +
                "WHERE (id = ?)";
            this.cmdUlozSubjektMajiteleIUpdate.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektMajiteleIUpdate.Parameters.AddRange(new OleDbParameter[] {
                        new OleDbParameter("subjekt_ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
                        new OleDbParameter("ico", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
                        new OleDbParameter("nazev", OleDbType.VarChar, 255, "nazev"),
                        new OleDbParameter("adresa", OleDbType.VarChar, 1000, "adresa"),
                        new OleDbParameter("kontakt_titul", OleDbType.VarChar, 50, "kontakt_titul"),
                        new OleDbParameter("kontakt_jmeno", OleDbType.VarChar, 100, "kontakt_jmeno"),
                        new OleDbParameter("kontakt_prijmeni", OleDbType.VarChar, 100, "kontakt_prijmeni"),
                        new OleDbParameter("kontakt_nazev_txt", OleDbType.VarChar, 255, "kontakt_nazev_txt"),
                        new OleDbParameter("kontakt_telefon", OleDbType.VarChar, 50, "kontakt_telefon"),
                        new OleDbParameter("kontakt_email", OleDbType.VarChar, 50, "kontakt_email"),
                        new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdSelectSubjektyAgendy
            // 
            this.cmdSelectSubjektyAgendy.CommandText = "SELECT oou_subjekt.id, oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu, oou_" +
                "cis_typ_subjektu.nazev AS typ_subjektu_nazev, oou_subjekt.subjekt_ico_majitel, o" +
                "ou_subjekt.ico AS ico_txt, oou_subjekt.nazev AS nazev_txt, oou_subjekt.adresa AS" +
                " adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno, oou_subjekt.k" +
                "ontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_email FROM o" +
                "ou_subjekt INNER JOIN oou_subjekt_agendy ON oou_subjekt_agendy.id_subjekt = oou_s" +
                "ubjekt.id LEFT OUTER JOIN oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_s" +
                "ubjekt.id_typ_subjektu WHERE (oou_subjekt_agendy.id_agendovy_list = ?" +
                ") AND (oou_subjekt.ico_majitel = ?)";
            this.cmdSelectSubjektyAgendy.Connection = this.oleConnVyvoj;
            this.cmdSelectSubjektyAgendy.Parameters.AddRange(new OleDbParameter[] {
                        new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
                        new OleDbParameter("ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null)});
            // 
            // odaNactiSubjektyAgendy
            // 
            this.odaNactiSubjektyAgendy.SelectCommand = this.cmdSelectSubjektyAgendy;
            this.odaNactiSubjektyAgendy.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                        new System.Data.Common.DataTableMapping("Table", "oou_subjekt", new System.Data.Common.DataColumnMapping[] {
                                new System.Data.Common.DataColumnMapping("id", "id"),
                                new System.Data.Common.DataColumnMapping("ico_majitel", "ico_majitel"),
                                new System.Data.Common.DataColumnMapping("id_typ_subjektu", "id_typ_subjektu"),
                                new System.Data.Common.DataColumnMapping("typ_subjektu_nazev", "typ_subjektu_nazev"),
                                new System.Data.Common.DataColumnMapping("subjekt_ico_majitel", "subjekt_ico_majitel"),
                                new System.Data.Common.DataColumnMapping("ico_txt", "ico_txt"),
                                new System.Data.Common.DataColumnMapping("nazev_txt", "nazev_txt"),
                                new System.Data.Common.DataColumnMapping("adresa_txt", "adresa_txt"),
                                new System.Data.Common.DataColumnMapping("kontakt_titul", "kontakt_titul"),
                                new System.Data.Common.DataColumnMapping("kontakt_jmeno", "kontakt_jmeno"),
                                new System.Data.Common.DataColumnMapping("kontakt_prijmeni", "kontakt_prijmeni"),
                                new System.Data.Common.DataColumnMapping("kontakt_nazev_txt", "kontakt_nazev_txt"),
                                new System.Data.Common.DataColumnMapping("kontakt_email", "kontakt_email")})});
        }
    }
}
