/*
 * Reads the code lists into typed tables of a DtsCiselniky dataset and writes edited legislation
 * rows back. InitializeComponent builds one select command and one adapter per list, all bound to
 * the inherited connection oleConnVyvoj. Each load method clears its table and fills it through
 * the matching adapter. UpdateCisLegislativa opens a transaction and keeps it in the Transaction
 * property. For each modified row it calls the data update and then the change stamp, and both
 * enlist in that stored transaction.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
using System.Text;
using Syvafen.Fenix.SpolecneKlient;

namespace Syvafen.Fenix.OOU.Business.DB {

    /// <summary>
    /// Loads the protection module's code lists and saves edited legislation rows. Every public
    /// method opens the shared connection and closes it again unless the caller has kept it open.
    /// </summary>
    public class DtmCiselniky : DtmBase {

        private IContainer components;
        private OleDbCommand cmdNactiAplikace;
        private OleDbDataAdapter odaNactiAplikace;
        private OleDbCommand cmdNactiCisLegislativa;
        private OleDbDataAdapter odaNactiCisLegislativa;
        private OleDbCommand cmdNactiCisPravniZaklad;
        private OleDbDataAdapter odaNactiCisPravniZaklad;
        private OleDbCommand cmdNactiCisKategorieOuZvlastni;
        /// <summary>
        /// The adapter for the special categories list also carries insert, update and delete
        /// commands. Its update and delete commands match a row on both its original id and its
        /// original nazev.
        /// </summary>
        private OleDbCommand oleDbInsertCommand2;
        private OleDbCommand oleDbUpdateCommand2;
        private OleDbCommand oleDbDeleteCommand2;
        private OleDbDataAdapter odaNactiCisKategorieOuZvlastni;
        private OleDbCommand cmdNactiCisSubjektUdajuRole;
        private OleDbDataAdapter odaNactiCisSubjektUdajuRole;
        private OleDbCommand cmdNactiCisOsobniUdajeAtributy;
        private OleDbDataAdapter odaNactiCisOsobniUdajeAtributy;
        /// <summary>
        /// Updates kod and nazev of one legislation row by id. Its three '?' placeholders are bound
        /// by position in the order kod, nazev, Original_id.
        /// </summary>
        private OleDbCommand cmdUlozCisLegislativa;
        private OleDbCommand oleDbCommand1;

        /// <summary>
        /// InitializeComponent must run first, because it creates every command and adapter that
        /// the load and save methods use.
        /// </summary>
        public DtmCiselniky() {
            InitializeComponent();
            InitDbConnection();
        }

        /// <summary>
        /// Adding the instance to the container lets the container dispose it together with its
        /// other components.
        /// </summary>
        public DtmCiselniky(IContainer container) {
            container.Add(this);
            InitializeComponent();
            InitDbConnection();
        }

        /// <summary>
        /// Holds the transaction of a running UpdateCisLegislativa call and is null otherwise. The
        /// two row-saving helpers read it, so they only work while that call has it set.
        /// </summary>
        private OleDbTransaction Transaction {
            get;
            set;
        }

        /// <summary>
        /// Clearing before Fill replaces the table's rows instead of merging them. If Fill throws,
        /// the table is left empty and the exception reaches the caller after the connection is
        /// closed.
        /// </summary>
        public void NactiCisLegislativa(DtsCiselniky.CisLegislativaDataTable table)
        {
            try 
            {
                OpenDbConnection();
                table.Clear();
                odaNactiCisLegislativa.Fill(table);
            }
            catch {
                throw;
            }
            finally
            {
                CloseDbConnection();
            }
        }

        public void NactiCisPravniZaklad(DtsCiselniky.CisPravniZakladDataTable table)
        {
            try 
            {
                OpenDbConnection();
                table.Clear();
                odaNactiCisPravniZaklad.Fill(table);
            }
            catch {
                throw;
            }
            finally
            {
                CloseDbConnection();
            }
        }

        public void NactiCisKategorieOuZvlastni(DtsCiselniky.CisKategorieOuZvlastniDataTable table)
        {
            try 
            {
                OpenDbConnection();
                table.Clear();
                odaNactiCisKategorieOuZvlastni.Fill(table);
            }
            catch {
                throw;
            }
            finally
            {
                CloseDbConnection();
            }
        }

        /// <summary>
        /// Follows the same pattern as the other loads but without the catch block. An exception
        /// still propagates after CloseDbConnection runs.
        /// </summary>
        public void NactiCisSubjektUdajuRole(DtsCiselniky.CisSubjektUdajuRoleDataTable table)
        {
            try
            {
                OpenDbConnection();
                table.Clear();
                odaNactiCisSubjektUdajuRole.Fill(table);
            }
            finally
            {
                CloseDbConnection();
            }
        }

        public void NactiCisOsobniUdajeAtributy(DtsCiselniky.CisOsobniUdajeAtributyDataTable table)
        {
            try
            {
                OpenDbConnection();
                table.Clear();
                odaNactiCisOsobniUdajeAtributy.Fill(table);
            }
            finally
            {
                CloseDbConnection();
            }
        }

        /// <summary>
        /// This method does not accept the rows after the commit, so they keep their Modified state
        /// and a second call writes them again.
        /// </summary>
        public void UpdateCisLegislativa(DtsCiselniky dts)
        {
            try
            {
                OpenDbConnection();
                // One transaction covers every modified row, so either all edits and their change
                // stamps are stored or none are.
                Transaction = oleConnVyvoj.BeginTransaction();
                foreach (var row in dts.CisLegislativa)
                {
                    // Only Modified rows are written. Added and Deleted rows are skipped here and
                    // never reach the database.
                    if (row.RowState == DataRowState.Modified)
                    {
                        UlozCisLegislativaRow(row);
                        // The stamp runs after the data update and inside the same transaction, so
                        // a row is never stamped without its edit being saved.
                        UlozDatumZmenyCisLegislativaRow(row);
                    }
                }

                Transaction.Commit();
            }
            catch
            {
                // A failing rollback is swallowed so that the original exception is the one
                // rethrown.
                try { if (Transaction != null) Transaction.Rollback(); }
                catch { }
                throw;
            }
            finally
            {
                CloseDbConnection();
                // Cleared after the close so that later commands do not pick up a finished
                // transaction.
                Transaction = null;
            }
        }

        private void UlozCisLegislativaRow(DtsCiselniky.CisLegislativaRow row)
        {
            // The command is shared across calls, so it must be rebound to the current transaction
            // each time. A command without it fails on a connection with a pending transaction.
            cmdUlozCisLegislativa.Transaction = Transaction;
            // Parameters are looked up by name but sent by position, so kod, nazev and Original_id
            // must stay in the order of the SQL placeholders.
            cmdUlozCisLegislativa.Parameters["kod"].Value = row.kod;
            cmdUlozCisLegislativa.Parameters["nazev"].Value = row.nazev;
            // The key comes from the row's current id and is not taken from its original version.
            // Changing id in the table therefore targets a different row.
            cmdUlozCisLegislativa.Parameters["Original_id"].Value = row.id;
            cmdUlozCisLegislativa.ExecuteNonQuery();
        }

        private void UlozDatumZmenyCisLegislativaRow(DtsCiselniky.CisLegislativaRow row)
        {
            // The user id is read from the client singleton at save time, so the stamp records
            // whoever is logged in when the save runs.
            var paramUser = new OleDbParameter("id_uzivatel", OleDbType.Integer) { Value = FenixClient.Instance.UserFenix.ID };
            var paramId = new OleDbParameter("id", OleDbType.Integer) { Value = row.id };

            // A fresh command is built for each row and bound to the same connection and
            // transaction as the data update.
            var cmdUpdateDateChange = new OleDbCommand
            {
                Connection = oleConnVyvoj,
                Transaction = Transaction,
                Parameters = { paramUser, paramId }
            };

            // The timestamp is the server-side date expression built into the SQL text, not a
            // parameter, so the time comes from the database server and not the client. OLE DB
            // binds '?' by position, so paramUser must be added before paramId.
            string commandWithTime = "UPDATE oou_cis_legislativa SET id_uzivatel = ?, datumcas_zmeny = " + DbFunkce.SQLGetDate() + " WHERE id = ?";
            cmdUpdateDateChange.CommandText = commandWithTime;
            cmdUpdateDateChange.ExecuteNonQuery();
        }

        /// <summary>
        /// The components container, when present, is disposed only on an explicit dispose. The
        /// base class then releases its own resources.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the commands and adapters and assigns the connection string of oleConnVyvoj. Each
        /// load adapter maps the result set named Table onto the DtsCiselniky table of the same
        /// list, so Fill finds columns by the mapped names. The role and attribute queries are read
        /// from the class resources rather than written inline. The legislation save command sizes
        /// kod at 50 and nazev at 255 characters.
        /// </summary>
        private void InitializeComponent() {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(DtmCiselniky));
            cmdNactiAplikace = new OleDbCommand();
            odaNactiAplikace = new OleDbDataAdapter();
            cmdNactiCisLegislativa = new OleDbCommand();
            odaNactiCisLegislativa = new OleDbDataAdapter();
            cmdNactiCisPravniZaklad = new OleDbCommand();
            odaNactiCisPravniZaklad = new OleDbDataAdapter();
            cmdNactiCisKategorieOuZvlastni = new OleDbCommand();
            oleDbInsertCommand2 = new OleDbCommand();
            oleDbUpdateCommand2 = new OleDbCommand();
            oleDbDeleteCommand2 = new OleDbCommand();
            odaNactiCisKategorieOuZvlastni = new OleDbDataAdapter();
            cmdNactiCisSubjektUdajuRole = new OleDbCommand();
            odaNactiCisSubjektUdajuRole = new OleDbDataAdapter();
            cmdNactiCisOsobniUdajeAtributy = new OleDbCommand();
            odaNactiCisOsobniUdajeAtributy = new OleDbDataAdapter();
            cmdUlozCisLegislativa = new OleDbCommand();
            oleDbCommand1 = new OleDbCommand();
            // 
            // oleConnVyvoj
            // 
            oleConnVyvoj.ConnectionString = "Provider=SQLOLEDB;Data Source=(local)\\mssql2014;Persist Security Info=True;Password=<password>;User ID=fenix;Initial Catalog=fenix841_oou";
            // 
            // cmdNactiAplikace
            // 
            cmdNactiAplikace.CommandText = "SELECT        id_apl, prefix_apl, nazev_apl\r\nFROM            aplikace\r\nWHERE        (prefix_apl = ?)";
            cmdNactiAplikace.Connection = oleConnVyvoj;
            cmdNactiAplikace.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("prefix_apl", OleDbType.Char, 5, ParameterDirection.Input, false, 0, 0, "prefix_apl", DataRowVersion.Current, "IRE")});
            // 
            // odaNactiAplikace
            // 
            odaNactiAplikace.SelectCommand = cmdNactiAplikace;
            odaNactiAplikace.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "aplikace", new DataColumnMapping[] {
                    new DataColumnMapping("id_apl", "id_apl"),
                    new DataColumnMapping("prefix_apl", "prefix_apl"),
                    new DataColumnMapping("nazev_apl", "nazev_apl")})});
            // 
            // cmdNactiCisLegislativa
            // 
            cmdNactiCisLegislativa.CommandText = "SELECT        id, kod, nazev\r\nFROM            oou_cis_legislativa";
            cmdNactiCisLegislativa.Connection = oleConnVyvoj;
            // 
            // odaNactiCisLegislativa
            // 
            odaNactiCisLegislativa.SelectCommand = cmdNactiCisLegislativa;
            odaNactiCisLegislativa.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "CisLegislativa", new DataColumnMapping[] {
                    new DataColumnMapping("id", "id"),
                    new DataColumnMapping("kod", "kod"),
                    new DataColumnMapping("nazev", "nazev")})});
            // 
            // cmdNactiCisPravniZaklad
            // 
            cmdNactiCisPravniZaklad.CommandText = "SELECT        id, nazev\r\nFROM            oou_cis_pravni_zaklad";
            cmdNactiCisPravniZaklad.Connection = oleConnVyvoj;
            // 
            // odaNactiCisPravniZaklad
            // 
            odaNactiCisPravniZaklad.SelectCommand = cmdNactiCisPravniZaklad;
            odaNactiCisPravniZaklad.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "CisPravniZaklad", new DataColumnMapping[] {
                    new DataColumnMapping("id", "id"),
                    new DataColumnMapping("nazev", "nazev")})});
            // 
            // cmdNactiCisKategorieOuZvlastni
            // 
            cmdNactiCisKategorieOuZvlastni.CommandText = "SELECT        id, nazev\r\nFROM            oou_cis_kategorie_ou_zvlastni";
            cmdNactiCisKategorieOuZvlastni.Connection = oleConnVyvoj;
            // 
            // oleDbInsertCommand2
            // 
            oleDbInsertCommand2.CommandText = "INSERT INTO [oou_cis_kategorie_ou_zvlastni] ([id], [nazev]) VALUES (?, ?)";
            oleDbInsertCommand2.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("id", OleDbType.Integer, 0, "id"),
                new OleDbParameter("nazev", OleDbType.VarChar, 0, "nazev")});
            // 
            // oleDbUpdateCommand2
            // 
            oleDbUpdateCommand2.CommandText = "UPDATE [oou_cis_kategorie_ou_zvlastni] SET [id] = ?, [nazev] = ? WHERE (([id] = ?) AND ([nazev] = ?))";
            oleDbUpdateCommand2.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("id", OleDbType.Integer, 0, "id"),
                new OleDbParameter("nazev", OleDbType.VarChar, 0, "nazev"),
                new OleDbParameter("Original_id", OleDbType.Integer, 0, ParameterDirection.Input, false, 0, 0, "id", DataRowVersion.Original, null),
                new OleDbParameter("Original_nazev", OleDbType.VarChar, 0, ParameterDirection.Input, false, 0, 0, "nazev", DataRowVersion.Original, null)});
            // 
            // oleDbDeleteCommand2
            // 
            oleDbDeleteCommand2.CommandText = "DELETE FROM [oou_cis_kategorie_ou_zvlastni] WHERE (([id] = ?) AND ([nazev] = ?))";
            oleDbDeleteCommand2.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("Original_id", OleDbType.Integer, 0, ParameterDirection.Input, false, 0, 0, "id", DataRowVersion.Original, null),
                new OleDbParameter("Original_nazev", OleDbType.VarChar, 0, ParameterDirection.Input, false, 0, 0, "nazev", DataRowVersion.Original, null)});
            // 
            // odaNactiCisKategorieOuZvlastni
            // 
            odaNactiCisKategorieOuZvlastni.DeleteCommand = oleDbDeleteCommand2;
            odaNactiCisKategorieOuZvlastni.InsertCommand = oleDbInsertCommand2;
            odaNactiCisKategorieOuZvlastni.SelectCommand = cmdNactiCisKategorieOuZvlastni;
            odaNactiCisKategorieOuZvlastni.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "CisKategorieOuZvlastni", new DataColumnMapping[] {
                    new DataColumnMapping("id", "id"),
                    new DataColumnMapping("nazev", "nazev")})});
            odaNactiCisKategorieOuZvlastni.UpdateCommand = oleDbUpdateCommand2;
            // 
            // cmdNactiCisSubjektUdajuRole
            // 
            cmdNactiCisSubjektUdajuRole.CommandText = resources.GetString("cmdNactiCisSubjektUdajuRole.CommandText");
            cmdNactiCisSubjektUdajuRole.Connection = oleConnVyvoj;
            // 
            // odaNactiCisSubjektUdajuRole
            // 
            odaNactiCisSubjektUdajuRole.SelectCommand = cmdNactiCisSubjektUdajuRole;
            odaNactiCisSubjektUdajuRole.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "CisSubjektUdajuRole", new DataColumnMapping[] {
                    new DataColumnMapping("id_role", "id_role"),
                    new DataColumnMapping("nazev_role", "nazev_role"),
                    new DataColumnMapping("je_z_pohledu_obcana", "je_z_pohledu_obcana"),
                    new DataColumnMapping("nazev_kategorie", "nazev_kategorie"),
                    new DataColumnMapping("popis_kategorie", "popis_kategorie"),
                    new DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                    new DataColumnMapping("nazev_apl", "nazev_apl"),
                    new DataColumnMapping("z_pohledu", "z_pohledu")})});
            // 
            // cmdNactiCisOsobniUdajeAtributy
            // 
            cmdNactiCisOsobniUdajeAtributy.CommandText = resources.GetString("cmdNactiCisOsobniUdajeAtributy.CommandText");
            cmdNactiCisOsobniUdajeAtributy.Connection = oleConnVyvoj;
            // 
            // odaNactiCisOsobniUdajeAtributy
            // 
            odaNactiCisOsobniUdajeAtributy.SelectCommand = cmdNactiCisOsobniUdajeAtributy;
            odaNactiCisOsobniUdajeAtributy.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "CisOsobniUdajeAtributy", new DataColumnMapping[] {
                    new DataColumnMapping("id_atribut", "id_atribut"),
                    new DataColumnMapping("nazev_atribut", "nazev_atribut"),
                    new DataColumnMapping("nazev_kategorie", "nazev_kategorie"),
                    new DataColumnMapping("popis_kategorie", "popis_kategorie"),
                    new DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                    new DataColumnMapping("nazev_AL", "nazev_AL")})});
            // 
            // cmdUlozCisLegislativa
            // 
            cmdUlozCisLegislativa.CommandText = "UPDATE       oou_cis_legislativa\r\nSET                kod = ?, nazev = ?\r\nWHERE        (id = ?)";
            cmdUlozCisLegislativa.Connection = oleConnVyvoj;
            cmdUlozCisLegislativa.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("kod", OleDbType.VarChar, 50, "kod"),
                new OleDbParameter("nazev", OleDbType.Char, 255, "nazev"),
                new OleDbParameter("Original_id", OleDbType.Integer, 4, ParameterDirection.Input, false, 0, 0, "id", DataRowVersion.Original, null)});
        }
    }
}
