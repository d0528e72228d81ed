/*
 * Loads and saves agenda configuration for one owner: agenda records and the subjects linked to
 * them through oou_subjekt_al. NactiAgendoveListy fills both dataset tables from adapters set up
 * in InitializeComponent, choosing SQL Server or Oracle text for the subject query.
 * UlozKonfiguraciSubjektyAgendaMajitel walks the subject rows inside one transaction and sends
 * each row to an insert helper, which writes the subject and its link, or to an update helper,
 * which writes the subject alone; both helpers share one parameter-filling method. Every command
 * runs on the single oleConnVyvoj connection, which each public method opens and closes itself.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using Syvafen.Fenix.SpolecneKlient;

namespace Syvafen.Fenix.OOU.Business.DB
{
    /// <summary>
    /// Data module for agenda records and their linked subjects. Commands and adapters share the
    /// oleConnVyvoj connection from DtmBase.
    /// </summary>
    public class DtmAgendoveListyKonfig : DtmBase
    {
        private IContainer components;
        /// <summary>
        /// Selects the agenda records from SQL kept in the resources. It takes no parameters, so it
        /// does not filter by owner, and it serves as the select command of odaNactiAgendoveListy.
        /// </summary>
        public OleDbCommand cmdNactiAgendoveListy;
        private OleDbDataAdapter odaNactiSubjektyAgenda;
        /// <summary>
        /// Select command behind odaNactiSubjektyAgenda. Its resource SQL is replaced on every
        /// load, but its single ico_majitel parameter is kept and reused.
        /// </summary>
        private OleDbCommand cmdSelectSubjektyAgenda;
        /// <summary>
        /// UPDATE for oou_agendovy_list. Its id condition binds Original_id to the original version
        /// of the row's id, so a changed id in the dataset still targets the stored record.
        /// </summary>
        public OleDbCommand cmdUlozAgendovyList;
        public OleDbDataAdapter odaNactiAgendoveListy;
        private OleDbCommand cmdUlozSubjektInsert;
        private OleDbCommand cmdUlozSubjektAgendaInsert;
        private OleDbCommand cmdUlozSubjektUpdate;

        public DtmAgendoveListyKonfig()
        {
            // InitializeComponent must run first, because it creates the commands and adapters and
            // assigns oleConnVyvoj to each command.
            InitializeComponent();
            InitDbConnection();
        }

        public DtmAgendoveListyKonfig(IContainer container)
        {
            // Registering with the container lets the container dispose this module together with
            // its other components.
            container.Add(this);
            InitializeComponent();
            InitDbConnection();
        }

        /// <summary>
        /// Reloads all agenda records, then the subjects of the owner majitelRow.ico. The
        /// connection is closed even if a fill fails.
        /// </summary>
        public void NactiAgendoveListy(DtsAgendoveListyKonfig dts, DtsMajitelKonfig.MajitelSubjektZmenaRow majitelRow)
        {
            try
            {
                // The combined contact name prefers kontakt_nazev_txt. Otherwise it joins title,
                // first name and surname and trims only the ends. For example, a null title with
                // "Jan" and "Novak" gives " Jan Novak", which becomes "Jan Novak". When
                // subjekt_ico_majitel is set, the ico and name come from the joined majitel row
                // and the address is a single space.
                string sqlSubjektyAgenda = 
                "SELECT oou_agendovy_list.id AS id_agendovy_list, oou_subjekt.id, oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu, " +
                       "oou_cis_typ_subjektu.nazev AS typ_subjektu_nazev, oou_subjekt.subjekt_ico_majitel, oou_subjekt.ico AS ico_txt, " +
                       "oou_subjekt.nazev AS nazev_txt, oou_subjekt.adresa AS adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno, " +
                       "oou_subjekt.kontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_telefon, oou_subjekt.kontakt_email, " +
                       "RTRIM(LTRIM(CASE WHEN kontakt_nazev_txt IS NOT NULL THEN kontakt_nazev_txt ELSE " +
                       "RTRIM(LTRIM(ISNULL(kontakt_titul,'') + ' ' + RTRIM(LTRIM(ISNULL(kontakt_jmeno,''))) + ' ' + RTRIM(LTRIM(ISNULL(kontakt_prijmeni,''))))) END)) " +
                       "AS jeden_kontakt_nazev, " + 
                       "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN subjekt_ico_majitel ELSE oou_subjekt.ico END AS jeden_subjekt_ico, " +
                       "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN majitel.naz_org ELSE oou_subjekt.nazev END AS jeden_subjekt_nazev, " +
                       "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN ' ' ELSE oou_subjekt.adresa END AS jeden_subjekt_adresa " +
                "FROM oou_subjekt INNER JOIN " +
                       "oou_subjekt_al ON oou_subjekt_al.id_subjekt = oou_subjekt.id INNER JOIN " +
                       "oou_agendovy_list ON oou_agendovy_list.id = oou_subjekt_al.id_agendovy_list LEFT OUTER JOIN " +
                       "oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_subjekt.id_typ_subjektu LEFT OUTER JOIN " +
                       "majitel ON oou_subjekt.subjekt_ico_majitel = majitel.ico " +
                "WHERE(oou_subjekt.ico_majitel = ?) " +
                "ORDER BY oou_subjekt.id_typ_subjektu";
                // Oracle needs its own text because it uses TRIM and || in place of LTRIM/RTRIM,
                // ISNULL and +. Null name parts become ' ' and are trimmed away.
                if (ConnectionKeeper.JeOracle)
                {
                    sqlSubjektyAgenda =
                        "SELECT oou_agendovy_list.id AS id_agendovy_list, oou_subjekt.id, oou_subjekt.ico_majitel, " +
                            "oou_subjekt.id_typ_subjektu, oou_cis_typ_subjektu.nazev AS typ_subjektu_nazev, " +
                            "oou_subjekt.subjekt_ico_majitel, oou_subjekt.ico AS ico_txt, oou_subjekt.nazev AS nazev_txt, " +
                            "oou_subjekt.adresa AS adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno, " +
                            "oou_subjekt.kontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_telefon, " +
                            "oou_subjekt.kontakt_email, TRIM(CASE WHEN kontakt_nazev_txt IS NOT NULL THEN TRIM(kontakt_nazev_txt) ELSE " +
                            "TRIM(CASE WHEN kontakt_titul IS NULL THEN ' ' ELSE kontakt_titul END) || ' ' || TRIM(CASE WHEN kontakt_jmeno IS NULL THEN ' ' ELSE kontakt_jmeno END) " +
                            "|| ' ' || TRIM(CASE WHEN kontakt_prijmeni IS NULL THEN ' ' ELSE kontakt_prijmeni END) END) AS jeden_kontakt_nazev, " +
                            "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN subjekt_ico_majitel ELSE oou_subjekt.ico END AS jeden_subjekt_ico, " +
                            "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN majitel.naz_org ELSE oou_subjekt.nazev END AS jeden_subjekt_nazev, " +
                            "CASE WHEN subjekt_ico_majitel IS NOT NULL THEN ' ' ELSE oou_subjekt.adresa END AS jeden_subjekt_adresa " +
                            "FROM oou_subjekt INNER JOIN " +
                            "oou_subjekt_al ON oou_subjekt_al.id_subjekt = oou_subjekt.id INNER JOIN " +
                            "oou_agendovy_list ON oou_agendovy_list.id = oou_subjekt_al.id_agendovy_list LEFT OUTER JOIN " +
                            "oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_subjekt.id_typ_subjektu LEFT OUTER JOIN " +
                            "majitel ON oou_subjekt.subjekt_ico_majitel = majitel.ico " +
                        "WHERE(oou_subjekt.ico_majitel = ?) " +
                            "ORDER BY oou_subjekt.id_typ_subjektu";
                }

                // The connection is opened only after the SQL text is chosen. Opening it inside
                // the try ensures that the finally block closes it whenever a fill throws.
                OpenDbConnection();

                // Both tables are cleared before filling, so a reload replaces the rows instead of
                // merging with the earlier ones.
                dts.AgendoveListy.Clear();
                dts.SubjektyAgenda.Clear();

                // Agenda records are filled before the subjects, so the subject rows can refer to
                // records already present in dts.
                odaNactiAgendoveListy.Fill(dts.AgendoveListy);

                // This assignment overwrites the resource SQL set in InitializeComponent on every
                // call, so the SQL Server or Oracle choice follows the current ConnectionKeeper
                // state.
                cmdSelectSubjektyAgenda.CommandText = sqlSubjektyAgenda;
                // OleDb binds the single ? by position, so this must stay the only parameter in
                // both SQL variants.
                cmdSelectSubjektyAgenda.Parameters["ico_majitel"].Value = majitelRow.ico;

                // Rows come back ordered by id_typ_subjektu, so subjects of one type sit next to
                // each other in SubjektyAgenda.
                odaNactiSubjektyAgenda.Fill(dts.SubjektyAgenda);

            }
            finally
            {
                CloseDbConnection();
            }
        }

        /// <summary>
        /// Saves every row of detailDataTable in one transaction. New rows get a subject and a link
        /// to their agenda record, and other rows are updated. masterRow is not read here.
        /// </summary>
        public void UlozKonfiguraciSubjektyAgendaMajitel(DtsAgendoveListyKonfig.AgendoveListyRow masterRow, DtsAgendoveListyKonfig.SubjektyAgendaDataTable detailDataTable)
        {
            // A new DataView shows only current rows, so rows marked Deleted are not in the view
            // and are not saved here. A table whose rows are all deleted counts as empty and
            // throws.
            DataView dvSubjektyAgendaMajitel = new DataView(detailDataTable);
            // An empty table throws before any connection or transaction is opened.
            if (dvSubjektyAgendaMajitel.Count == 0)
            {
                throw new Exception("Chybí data pro uložení konfigurace subjektů agendy.");
            }
            OleDbTransaction transaction = null;
            // ulozeneRadky and puvodniId are parallel lists: index i in one belongs to index i in
            // the other. The catch block depends on this to restore each row's id.
            List<DtsAgendoveListyKonfig.SubjektyAgendaRow> ulozeneRadky = new List<DtsAgendoveListyKonfig.SubjektyAgendaRow>();
            List<object> puvodniId = new List<object>();
            try
            {
                OpenDbConnection();
                // All three save commands must join the transaction, or OleDb rejects them on a
                // connection with a pending transaction.
                transaction = oleConnVyvoj.BeginTransaction();
                cmdUlozSubjektInsert.Transaction = transaction;
                cmdUlozSubjektUpdate.Transaction = transaction;
                cmdUlozSubjektAgendaInsert.Transaction = transaction;

                foreach (DataRowView dv in dvSubjektyAgendaMajitel)
                {
                    DtsAgendoveListyKonfig.SubjektyAgendaRow subjektAgenda = (DtsAgendoveListyKonfig.SubjektyAgendaRow)dv.Row;
                    ulozeneRadky.Add(subjektAgenda);
                    // The id is captured before the insert helper overwrites it. For example, a
                    // new row with id 0 that gets 57 from GetNextId is reset to 0 if the commit
                    // fails, so a retry inserts it again rather than updating a subject that was
                    // rolled back.
                    puvodniId.Add(subjektAgenda["id"]);
                    // A row with id 0 is treated as new even when it is not marked Added.
                    if (subjektAgenda.RowState == DataRowState.Added || subjektAgenda.id == 0)
                    {
                        UlozSubjektAgendaInsert(subjektAgenda, transaction);
                    }
                    else if (subjektAgenda.RowState == DataRowState.Modified || subjektAgenda.RowState == DataRowState.Unchanged)
                    {
                        // Unchanged rows are written too, so every row still in the view is saved,
                        // not just edited ones.
                        UlozSubjektAgendaUpdate(subjektAgenda, transaction);
                    }
                }

                // Nothing is visible to other connections until this commit. A failure in any row
                // reaches the catch block and discards every insert and update of this save.
                transaction.Commit();

                // The rows are accepted only after the commit succeeds.
                foreach (DtsAgendoveListyKonfig.SubjektyAgendaRow ulozenyRadek in ulozeneRadky)
                {
                    // After AcceptChanges the rows are Unchanged and carry their new ids, so the
                    // next save sends them to the update branch.
                    ulozenyRadek.AcceptChanges();
                }

                // The commands are detached after commit so later use does not reference a
                // finished transaction.
                cmdUlozSubjektInsert.Transaction = null;
                cmdUlozSubjektUpdate.Transaction = null;
                cmdUlozSubjektAgendaInsert.Transaction = null;
            }
            catch
            {
                try
                {
                    // transaction is still null if opening the connection or BeginTransaction
                    // threw.
                    if (transaction != null)
                    {
                        // A rollback failure is swallowed so that the bare throw rethrows the
                        // original exception with its stack.
                        transaction.Rollback();
                    }
                }
                catch
                {
                }
                // AcceptChanges never ran on this path, so restored rows keep their Added or
                // Modified state and go to the same branch on a retry.
                for (int i = 0; i < ulozeneRadky.Count; i++)
                {
                    ulozeneRadky[i]["id"] = puvodniId[i];
                }
                // The bare throw keeps the original stack trace for the caller.
                throw;
            }
            finally
            {
                // Runs after both commit and failure, so the connection never stays open after
                // this method returns.
                CloseDbConnection();
            }
        }

        /// <summary>
        /// Inserts the subject under a new id, then inserts its link row into oou_subjekt_al. Both
        /// ids come from GetNextId within the same transaction.
        /// </summary>
        private void UlozSubjektAgendaInsert(DtsAgendoveListyKonfig.SubjektyAgendaRow subjektAgenda, OleDbTransaction transaction)
        {
            //insert subjektu
            OleDbCommand cmd = cmdUlozSubjektInsert;
            // The subject id is taken inside the transaction, so the id and the insert that uses
            // it commit or roll back together.
            int nextId = GetNextId("oou_subjekt", "id", transaction);
            cmd.Parameters["id"].Value = nextId;
            cmd.Parameters["ico_majitel"].Value = subjektAgenda.ico_majitel;
            cmd.Parameters["id_typ_subjektu"].Value = subjektAgenda.id_typ_subjektu;

            // Called after id, ico_majitel and id_typ_subjektu are set. It fills only the data
            // columns, which are shared with the update command.
            NaplnParametryUlozeniSubjekt(cmd, subjektAgenda);
            // The owner and subject type are set only on insert. The update command has no
            // parameters for them.
            cmd.ExecuteNonQuery();

            //v subjektu predana id pro moznosti update v daset
            subjektAgenda.id = nextId;

            // The subject's id was assigned to the row just above. It has to be set before
            // NaplnParametryUlozeniSubjektAgenda, which reads it into id_subjekt, or the link
            // would point at the row's old id, such as 0.
            OleDbCommand cmdSA = cmdUlozSubjektAgendaInsert;
            int subjektAgendaNextId = GetNextId("oou_subjekt_al", "id", transaction);
            cmdSA.Parameters["id"].Value = subjektAgendaNextId;

            NaplnParametryUlozeniSubjektAgenda(subjektAgenda, cmdSA);
            // The link row records the subject's agenda through id_agendovy_list, copied from the
            // dataset row.
            cmdSA.ExecuteNonQuery();
        }

        /// <summary>
        /// Updates only the subject's data columns. The link to the agenda record is left
        /// unchanged.
        /// </summary>
        private void UlozSubjektAgendaUpdate(DtsAgendoveListyKonfig.SubjektyAgendaRow subjektAgenda, OleDbTransaction transaction)
        {
            // The caller has already enlisted this command in the transaction, so it runs inside
            // the same save.
            OleDbCommand cmd = cmdUlozSubjektUpdate;
            //Original
            cmd.Parameters["Original_id"].Value = subjektAgenda.id;
            // The row's current id locates the stored subject. Rows reach this method only when
            // they are not new and their id is not 0.
            NaplnParametryUlozeniSubjekt(cmd, subjektAgenda);
            cmd.ExecuteNonQuery();
        }

        /// <summary>
        /// Copies the agenda id and the subject id from the row into the link insert. It has to run
        /// after the subject insert has set the row's new id.
        /// </summary>
        static private void NaplnParametryUlozeniSubjektAgenda(DtsAgendoveListyKonfig.SubjektyAgendaRow subjektAgenda, OleDbCommand cmdSA)
        {
            cmdSA.Parameters["id_agendovy_list"].Value = subjektAgenda.id_agendovy_list;
            cmdSA.Parameters["id_subjekt"].Value = subjektAgenda.id;
        }

        /// <summary>
        /// Fills the subject data parameters shared by the insert and update commands. Nullable row
        /// columns map to DBNull.
        /// </summary>
        private void NaplnParametryUlozeniSubjekt(OleDbCommand cmd, DtsAgendoveListyKonfig.SubjektyAgendaRow subjektAgenda)
        {
            //defaultni hodnoty NULL
            cmd.Parameters["subjekt_ico_majitel"].Value = DBNull.Value;
            cmd.Parameters["ico"].Value = DBNull.Value;
            cmd.Parameters["nazev"].Value = DBNull.Value;
            cmd.Parameters["adresa"].Value = DBNull.Value;
            cmd.Parameters["kontakt_titul"].Value = DBNull.Value;
            cmd.Parameters["kontakt_jmeno"].Value = DBNull.Value;
            cmd.Parameters["kontakt_prijmeni"].Value = DBNull.Value;
            cmd.Parameters["kontakt_nazev_txt"].Value = DBNull.Value;
            cmd.Parameters["kontakt_telefon"].Value = DBNull.Value;
            cmd.Parameters["kontakt_email"].Value = DBNull.Value;


            // The reset above matters because the same command object serves every row of a save.
            // Without it, a column that is null in this row would keep the value set for the
            // previous row.
            if (!subjektAgenda.Issubjekt_ico_majitelNull())
            {
                // When this owner ico is set, the load query takes the subject's ico and name from
                // the matching majitel row and ignores its own ico, name and address.
                cmd.Parameters["subjekt_ico_majitel"].Value = subjektAgenda.subjekt_ico_majitel;
            }

            if (!subjektAgenda.Isico_txtNull())
            {
                // ico_txt goes into the numeric ico parameter (precision 10). The row's value must
                // convert to a number, or execution fails and the whole save rolls back.
                cmd.Parameters["ico"].Value = subjektAgenda.ico_txt;
            }
            if (!subjektAgenda.Isnazev_txtNull())
            {
                // The nazev parameter is a fixed-length Char of size 255, matching the other text
                // columns that have their own sizes.
                cmd.Parameters["nazev"].Value = subjektAgenda.nazev_txt;
            }
            if (!subjektAgenda.Isadresa_txtNull())
            {
                // The adresa parameter allows up to 1000 characters, the largest of the text
                // parameters.
                cmd.Parameters["adresa"].Value = subjektAgenda.adresa_txt;
            }
            if (!subjektAgenda.Iskontakt_titulNull())
            {
                cmd.Parameters["kontakt_titul"].Value = subjektAgenda.kontakt_titul;
            }
            if (!subjektAgenda.Iskontakt_jmenoNull())
            {
                cmd.Parameters["kontakt_jmeno"].Value = subjektAgenda.kontakt_jmeno;
            }
            if (!subjektAgenda.Iskontakt_prijmeniNull())
            {
                cmd.Parameters["kontakt_prijmeni"].Value = subjektAgenda.kontakt_prijmeni;
            }
           
            if (!subjektAgenda.Iskontakt_nazev_txtNull())
            {
                // When this value is set, the load query shows it as the contact name and ignores
                // the title, first name and surname.
                cmd.Parameters["kontakt_nazev_txt"].Value = subjektAgenda.kontakt_nazev_txt;
            }
            if (!subjektAgenda.Iskontakt_telefonNull())
            {
                cmd.Parameters["kontakt_telefon"].Value = subjektAgenda.kontakt_telefon;
            }
            if (!subjektAgenda.Iskontakt_emailNull())
            {
                // Telefon and email each have a parameter size of 50.
                cmd.Parameters["kontakt_email"].Value = subjektAgenda.kontakt_email;
            }
        }



        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DtmAgendoveListyKonfig));
            this.cmdNactiAgendoveListy = new OleDbCommand();
            this.odaNactiSubjektyAgenda = new OleDbDataAdapter();
            this.cmdSelectSubjektyAgenda = new OleDbCommand();
            this.cmdUlozAgendovyList = new OleDbCommand();
            this.odaNactiAgendoveListy = new OleDbDataAdapter();
            this.cmdUlozSubjektInsert = new OleDbCommand();
            this.cmdUlozSubjektAgendaInsert = new OleDbCommand();
            this.cmdUlozSubjektUpdate = new OleDbCommand();
            // 
            // cmdNactiAgendoveListy
            // 
            this.oleConnVyvoj.ConnectionString = "Provider=SQLOLEDB;Data Source=(local)\\mssql2014;User ID=fenix;Initial Catalog=Fen" +
    "ix_oou_14";
            this.cmdNactiAgendoveListy.CommandText = resources.GetString("cmdNactiAgendoveListy.CommandText");
            this.cmdNactiAgendoveListy.Connection = this.oleConnVyvoj;
            // 
            // odaNactiSubjektyAgenda
            // 
            this.odaNactiSubjektyAgenda.SelectCommand = this.cmdSelectSubjektyAgenda;
            this.odaNactiSubjektyAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_subjekt_al", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("id_subjekt", "id_subjekt")})});
            // 
            // cmdSelectSubjektyAgenda
            // 
            this.cmdSelectSubjektyAgenda.CommandText = resources.GetString("cmdSelectSubjektyAgenda.CommandText");
            this.cmdSelectSubjektyAgenda.Connection = this.oleConnVyvoj;
            this.cmdSelectSubjektyAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null)});
            // 
            // cmdUlozAgendovyList
            // 
            this.cmdUlozAgendovyList.CommandText = "UPDATE       oou_agendovy_list\r\nSET                je_ou_z_rozsudku = ?, doba_archivace " +
    "= ?, tech_bezpecnost_opatreni = ?, id_uzivatel = ?, datumcas_zmeny = ?\r\nWHERE        (" +
    "id = ?)";
            this.cmdUlozAgendovyList.Connection = this.oleConnVyvoj;
            this.cmdUlozAgendovyList.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("je_ou_z_rozsudku", OleDbType.SmallInt, 2, "je_ou_z_rozsudku"),
            new OleDbParameter("doba_archivace", OleDbType.VarChar, 2000, "doba_archivace"),
            new OleDbParameter("tech_bezpecnost_opatreni", OleDbType.VarChar, 2000, "tech_bezpecnost_opatreni"),
            new OleDbParameter("id_uzivatel", OleDbType.Integer, 4, "id_uzivatel"),
            new OleDbParameter("datumcas_zmeny", OleDbType.DBTimeStamp, 8, "datumcas_zmeny"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaNactiAgendoveListy
            // 
            this.odaNactiAgendoveListy.SelectCommand = this.cmdNactiAgendoveListy;
            this.odaNactiAgendoveListy.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "AgendoveListy", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("IdAgendovyList", "IdAgendovyList"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("je_ou_z_rozsudku", "je_ou_z_rozsudku"),
                        new System.Data.Common.DataColumnMapping("doba_archivace", "doba_archivace"),
                        new System.Data.Common.DataColumnMapping("tech_bezpecnost_opatreni", "tech_bezpecnost_opatreni"),
                        new System.Data.Common.DataColumnMapping("id_uzivatel", "id_uzivatel"),
                        new System.Data.Common.DataColumnMapping("datumcas_zmeny", "datumcas_zmeny"),
                        new System.Data.Common.DataColumnMapping("login_uziv", "login_uziv"),
                        new System.Data.Common.DataColumnMapping("nazev_apl", "nazev_apl"),
                        new System.Data.Common.DataColumnMapping("prefix_modulu", "prefix_modulu"),
                        new System.Data.Common.DataColumnMapping("nazev_AL", "nazev_AL")})});
            // 
            // cmdUlozSubjektInsert
            // 
            this.cmdUlozSubjektInsert.CommandText = resources.GetString("cmdUlozSubjektInsert.CommandText");
            this.cmdUlozSubjektInsert.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektInsert.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null),
            new OleDbParameter("id_typ_subjektu", OleDbType.Integer, 4, "id_typ_subjektu"),
            new OleDbParameter("subjekt_ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
            new OleDbParameter("ico", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
            new OleDbParameter("nazev", OleDbType.Char, 255, "nazev"),
            new OleDbParameter("adresa", OleDbType.Char, 1000, "adresa"),
            new OleDbParameter("kontakt_titul", OleDbType.Char, 50, "kontakt_titul"),
            new OleDbParameter("kontakt_jmeno", OleDbType.Char, 100, "kontakt_jmeno"),
            new OleDbParameter("kontakt_prijmeni", OleDbType.Char, 100, "kontakt_prijmeni"),
            new OleDbParameter("kontakt_nazev_txt", OleDbType.Char, 255, "kontakt_nazev_txt"),
            new OleDbParameter("kontakt_telefon", OleDbType.Char, 50, "kontakt_telefon"),
            new OleDbParameter("kontakt_email", OleDbType.Char, 50, "kontakt_email")});
            // 
            // cmdUlozSubjektAgendaInsert
            // 
            this.cmdUlozSubjektAgendaInsert.CommandText = "INSERT INTO oou_subjekt_al\r\n                         (id, id_agendovy_list, i" +
    "d_subjekt)\r\nVALUES        (?,?,?)";
            this.cmdUlozSubjektAgendaInsert.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektAgendaInsert.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_subjekt", OleDbType.Integer, 4, "id_subjekt")});
            // 
            // cmdUlozSubjektUpdate
            // 
            this.cmdUlozSubjektUpdate.CommandText = resources.GetString("cmdUlozSubjektUpdate.CommandText");
            this.cmdUlozSubjektUpdate.Connection = this.oleConnVyvoj;
            this.cmdUlozSubjektUpdate.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("subjekt_ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "subjekt_ico_majitel", System.Data.DataRowVersion.Current, null),
            new OleDbParameter("ico", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico", System.Data.DataRowVersion.Current, null),
            new OleDbParameter("nazev", OleDbType.Char, 255, "nazev"),
            new OleDbParameter("adresa", OleDbType.Char, 1000, "adresa"),
            new OleDbParameter("kontakt_titul", OleDbType.Char, 50, "kontakt_titul"),
            new OleDbParameter("kontakt_jmeno", OleDbType.Char, 100, "kontakt_jmeno"),
            new OleDbParameter("kontakt_prijmeni", OleDbType.Char, 100, "kontakt_prijmeni"),
            new OleDbParameter("kontakt_nazev_txt", OleDbType.Char, 255, "kontakt_nazev_txt"),
            new OleDbParameter("kontakt_telefon", OleDbType.Char, 50, "kontakt_telefon"),
            new OleDbParameter("kontakt_email", OleDbType.Char, 50, "kontakt_email"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});

        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components is disposed only on an explicit Dispose and only when it is set.
            // base.Dispose runs in every case.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
