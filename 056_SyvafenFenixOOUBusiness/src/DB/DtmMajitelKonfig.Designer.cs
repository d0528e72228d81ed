namespace Syvafen.Fenix.OOU.Business.DB {
    
    
    /// <summary>
    ///Represents a session with a data source </summary>
    public partial class DtmMajitelKonfig : DtmBase {
        
        private System.ComponentModel.IContainer components;
        
        private global::System.Data.OleDb.OleDbDataAdapter odaPrehledMajiteluSubjektu;
        
        private global::System.Data.OleDb.OleDbCommand cmdPrehledMajiteluSubjektuSelect;
        
        private global::System.Data.OleDb.OleDbCommand cmdPrehledSubjektu;
        
        private global::System.Data.OleDb.OleDbDataAdapter odaPrehledSubjektu;
        
        private global::System.Data.OleDb.OleDbCommand cmdUlozSubjektMajiteleInsert;
        
        private global::System.Data.OleDb.OleDbCommand cmdUlozSubjektMajiteleIUpdate;
        
        private global::System.Data.OleDb.OleDbCommand cmdSelectSubjektyAgendy;
        
        private global::System.Data.OleDb.OleDbDataAdapter odaNactiSubjektyAgendy;
        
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
            this.odaPrehledMajiteluSubjektu = new global::System.Data.OleDb.OleDbDataAdapter();
            this.cmdPrehledMajiteluSubjektuSelect = new global::System.Data.OleDb.OleDbCommand();
            this.cmdPrehledSubjektu = new global::System.Data.OleDb.OleDbCommand();
            this.odaPrehledSubjektu = new global::System.Data.OleDb.OleDbDataAdapter();
            this.cmdUlozSubjektMajiteleInsert = new global::System.Data.OleDb.OleDbCommand();
            this.cmdUlozSubjektMajiteleIUpdate = new global::System.Data.OleDb.OleDbCommand();
            this.cmdSelectSubjektyAgendy = new global::System.Data.OleDb.OleDbCommand();
            this.odaNactiSubjektyAgendy = new global::System.Data.OleDb.OleDbDataAdapter();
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
            this.cmdUlozSubjektMajiteleInsert.CommandText = @"INSERT INTO oou_subjekt (id, ico_majitel, id_typ_subjektu, subjekt_ico_majitel, ico, nazev, adresa, kontakt_titul, kontakt_jmeno, kontakt_prijmeni, kontakt_nazev_txt, kontakt_telefon, kontakt_email) VALUES (@id, @ico_majitel, @id_typ_subjektu, @subjekt_ico_majitel, @ico, @nazev, @adresa, @kontakt_titul, @kontakt_jmeno, @kontakt_prijmeni, @kontakt_nazev_txt, @kontakt_telefon, @kontakt_email)";
            this.cmdUlozSubjektMajiteleInsert.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektMajiteleInsert.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
                        new System.Data.OleDb.OleDbParameter("id", System.Data.OleDb.OleDbType.Integer, 4, "id"),
                        new System.Data.OleDb.OleDbParameter("ico_majitel", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null),
                        new System.Data.OleDb.OleDbParameter("id_typ_subjektu", System.Data.OleDb.OleDbType.Integer, 4, "id_typ_subjektu"),
                        new System.Data.OleDb.OleDbParameter("subjekt_ico_majitel", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
                        new System.Data.OleDb.OleDbParameter("ico", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
                        new System.Data.OleDb.OleDbParameter("nazev", System.Data.OleDb.OleDbType.VarChar, 255, "nazev"),
                        new System.Data.OleDb.OleDbParameter("adresa", System.Data.OleDb.OleDbType.VarChar, 1000, "adresa"),
                        new System.Data.OleDb.OleDbParameter("kontakt_titul", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_titul"),
                        new System.Data.OleDb.OleDbParameter("kontakt_jmeno", System.Data.OleDb.OleDbType.VarChar, 100, "kontakt_jmeno"),
                        new System.Data.OleDb.OleDbParameter("kontakt_prijmeni", System.Data.OleDb.OleDbType.VarChar, 100, "kontakt_prijmeni"),
                        new System.Data.OleDb.OleDbParameter("kontakt_nazev_txt", System.Data.OleDb.OleDbType.VarChar, 255, "kontakt_nazev_txt"),
                        new System.Data.OleDb.OleDbParameter("kontakt_telefon", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_telefon"),
                        new System.Data.OleDb.OleDbParameter("kontakt_email", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_email")});
            // 
            // cmdUlozSubjektMajiteleIUpdate
            // 
            this.cmdUlozSubjektMajiteleIUpdate.CommandText = "UPDATE oou_subjekt SET subjekt_ico_majitel = @subjekt_ico_majitel, ico = @ico, naz" +
                "ev = @nazev, adresa = @adresa, kontakt_titul = @kontakt_titul, kontakt_jmeno = @" +
                "kontakt_jmeno, kontakt_prijmeni = @kontakt_prijmeni, kontakt_nazev_txt = @kontak" +
                "t_nazev_txt, kontakt_telefon = @kontakt_telefon, kontakt_email = @kontakt_email " +
                "WHERE (id = @Original_id)";
            this.cmdUlozSubjektMajiteleIUpdate.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektMajiteleIUpdate.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
                        new System.Data.OleDb.OleDbParameter("subjekt_ico_majitel", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
                        new System.Data.OleDb.OleDbParameter("ico", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
                        new System.Data.OleDb.OleDbParameter("nazev", System.Data.OleDb.OleDbType.VarChar, 255, "nazev"),
                        new System.Data.OleDb.OleDbParameter("adresa", System.Data.OleDb.OleDbType.VarChar, 1000, "adresa"),
                        new System.Data.OleDb.OleDbParameter("kontakt_titul", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_titul"),
                        new System.Data.OleDb.OleDbParameter("kontakt_jmeno", System.Data.OleDb.OleDbType.VarChar, 100, "kontakt_jmeno"),
                        new System.Data.OleDb.OleDbParameter("kontakt_prijmeni", System.Data.OleDb.OleDbType.VarChar, 100, "kontakt_prijmeni"),
                        new System.Data.OleDb.OleDbParameter("kontakt_nazev_txt", System.Data.OleDb.OleDbType.VarChar, 255, "kontakt_nazev_txt"),
                        new System.Data.OleDb.OleDbParameter("kontakt_telefon", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_telefon"),
                        new System.Data.OleDb.OleDbParameter("kontakt_email", System.Data.OleDb.OleDbType.VarChar, 50, "kontakt_email"),
                        new System.Data.OleDb.OleDbParameter("Original_id", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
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
                "ubjekt.id_typ_subjektu WHERE (oou_subjekt_agendy.id_agendovy_list = @id_agendovy" +
                "_list) AND (oou_subjekt.ico_majitel = @ico_majitel)";
            this.cmdSelectSubjektyAgendy.Connection = this.oleConnVyvoj;
            this.cmdSelectSubjektyAgendy.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
                        new System.Data.OleDb.OleDbParameter("id_agendovy_list", System.Data.OleDb.OleDbType.Integer, 4, "id_agendovy_list"),
                        new System.Data.OleDb.OleDbParameter("ico_majitel", System.Data.OleDb.OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null)});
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
