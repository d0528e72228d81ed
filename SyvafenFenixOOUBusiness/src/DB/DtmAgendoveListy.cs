/*
 * Reads and saves agenda sheets (oou_agendovy_list rows) and the tables linked to them, using OLE
 * DB commands that InitializeComponent builds on the shared base-class connection oleConnVyvoj.
 * Reading fills typed tables of DtsAgendoveListy. NactiAgendoveListy loads the list of sheets, and
 * NactiDataEditaceAgendovehoListu loads nine detail tables for one chosen sheet, each query
 * filtered by that sheet's id. Saving goes through UlozAgendovyList, which opens one transaction
 * and keeps it in the Transaction property; each write helper attaches it to its command before
 * executing, so all writes commit or roll back together. Checkbox tables turn their Modified rows
 * into link inserts, updates or deletes, archiving rows follow their Added, Modified or Deleted
 * state, and GetLicensedModules builds a SQL IN list of module prefixes from the licence.
 */
using System.Data.OleDb;
namespace Syvafen.Fenix.OOU.Business.DB
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.Data.Common;
    using System.Text;
    using Syvafen.Fenix.SpolecneKlient;
    using Syvafen.Fenix.SpolecneKlient.LicensingII;

    /// <summary>
    /// Derives from DtmBase. The code here relies on it for oleConnVyvoj, the connection open and
    /// close helpers and GetNextId, none of which are declared in this class.
    /// </summary>
    public class DtmAgendoveListy : DtmBase
    {
        /// <summary>
        /// Container for designer components. Dispose disposes it only when it has been set.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Select for the list of all sheets. Its text comes from the component resources. On
        /// Oracle, NactiAgendoveListy overwrites it, and the new text then stays on the command for
        /// every later load.
        /// </summary>
        public OleDbCommand cmdNactiAgendoveListy;
        /// <summary>
        /// Fills AgendoveListy through cmdNactiAgendoveListy. Its table mapping maps each returned
        /// column to the DataTable column of the same name, so a renamed column in the query would
        /// no longer land in the typed table.
        /// </summary>
        public OleDbDataAdapter odaNactiAgendoveListy;
        /// <summary>
        /// Each odaNacti adapter and its cmdNacti command read one detail table of the edit screen.
        /// Every such select command has a single id_agendovy_list parameter, which the matching
        /// loader sets before it calls Fill.
        /// </summary>
        public OleDbDataAdapter odaNactiCisOpravnenostZpracovaniAgenda;
        public OleDbCommand cmdNactiCisOpravnenostZpracovaniAgenda;
        public OleDbDataAdapter odaNactiCisUcelZpracovaniAgenda;
        public OleDbCommand cmdNactiCisUcelZpracovaniAgenda;
        public OleDbCommand cmdNactiCisKategorieOuZvlastniAgenda;
        public OleDbDataAdapter odaNactiCisKategorieOuZvlastniAgenda;
        public OleDbCommand cmdNactiCisListinnaPodobaOuAgenda;
        public OleDbDataAdapter odaNactiCisListinnaPodobaOuAgenda;
        public OleDbCommand cmdNactiCisKategorieOuAtributAgenda;
        public OleDbDataAdapter odaNactiCisKategorieOuAtributAgenda;
        public OleDbCommand cmdNactiCisSuRoleAgenda;
        public OleDbDataAdapter odaNactiCisSuRoleAgenda;
        public OleDbCommand cmdNactiCisZdrojDatAgenda;
        public OleDbDataAdapter odaNactiCisZdrojDatAgenda;
        public OleDbCommand cmdNactiCisPrijemceDatAgenda;
        public OleDbDataAdapter odaNactiCisPrijemceDatAgenda;
        /// <summary>
        /// Deletes one legal basis link by its own id. It is the DeleteCommand of
        /// odaOpravnenostZpracovani.
        /// </summary>
        public OleDbCommand oleDbDeleteCommand1;
        /// <summary>
        /// The adapters odaOpravnenostZpracovani, odaUcelZpracovani, odaKategorieOuZvlastni,
        /// odaListinnaPodobaOu, odaKategorieOuAtribut, odaSuRole, odaZdrojDatAgenda,
        /// odaPrijemceDatAgenda and odaArchivace serve as holders of Insert, Update and Delete
        /// commands. The save helpers set parameter values by hand and call ExecuteNonQuery on
        /// those commands directly. DataAdapter.Update is not called, so the source-column bindings
        /// in the parameter definitions play no part in saving.
        /// </summary>
        public OleDbDataAdapter odaOpravnenostZpracovani;
        public OleDbCommand oleDbInsertCommand1;
        public OleDbCommand oleDbInsertCommand2;
        public OleDbCommand oleDbDeleteCommand2;
        public OleDbDataAdapter odaUcelZpracovani;
        public OleDbCommand oleDbDeleteCommand3;
        public OleDbDataAdapter odaKategorieOuZvlastni;
        public OleDbCommand oleDbInsertCmd1;
        public OleDbCommand oleDbSelectCommand1;
        public OleDbCommand oleDbUpdateCommand1;
        public OleDbDataAdapter odaListinnaPodobaOu;
        public OleDbCommand oleDbUpdateCommand2;
        public OleDbCommand oleDbDeleteCommand4;
        public OleDbDataAdapter odaKategorieOuAtribut;
        public OleDbCommand oleDbCommand1;
        public OleDbCommand oleDbSelectCommand2;
        public OleDbCommand oleDbUpdateCommand3;
        public OleDbCommand oleDbDeleteCommand5;
        public OleDbDataAdapter odaSuRole;
        public OleDbCommand oleDbCommand2;
        public OleDbCommand oleDbUpdateCommand4;
        public OleDbCommand oleDbDeleteCommand6;
        public OleDbDataAdapter odaZdrojDatAgenda;
        public OleDbCommand oleDbCommand3;
        public OleDbCommand oleDbUpdateCommand5;
        public OleDbCommand oleDbDeleteCommand7;
        public OleDbDataAdapter odaPrijemceDatAgenda;
        public OleDbCommand oleDbCommand4;
        /// <summary>
        /// Updates the editable columns of one oou_agendovy_list row. UlozAgendovyListRow fills its
        /// six positional markers in the order the parameters were added, ending with Original_id
        /// for the WHERE clause.
        /// </summary>
        public OleDbCommand cmdUlozAgendovyList;
        private OleDbDataAdapter odaNactiSubjektyAgenda;
        private OleDbCommand cmdSelectSubjektyAgenda;
        private OleDbCommand oleDbSelectCommand3;
        private OleDbCommand oleDbInsertCommand3;
        private OleDbCommand oleDbUpdateCommand6;
        private OleDbCommand oleDbDeleteCommand8;
        private OleDbDataAdapter oleDbDataAdapter1;
        private OleDbCommand cmdNactiArchivaceAgenda;
        private OleDbDataAdapter odaNactiArchivaceAgenda;
        private OleDbConnection oleDbConnection1;
        private OleDbCommand oleDbSelectCommand4;
        private OleDbDataAdapter odaArchivace;
        private OleDbCommand oleDbCommand5;
        private OleDbCommand oleDbCommand6;
        private OleDbCommand oleDbCommand7;
        private OleDbCommand oleDbSelectCommand5;
        private OleDbCommand oleDbInsertCommand4;
        private OleDbCommand oleDbUpdateCommand7;
        private OleDbCommand oleDbDeleteCommand9;
        private OleDbDataAdapter oleDbDataAdapter2;
        /// <summary>
        /// Holds a value only while UlozAgendovyList runs, from BeginTransaction until its finally
        /// block clears it. Each write helper copies it onto the command it executes. Outside a
        /// save it is null.
        /// </summary>
        private OleDbTransaction Transaction { get; set; }

        public DtmAgendoveListy() : base()
        {
            // InitializeComponent must run before InitDbConnection, because it creates the
            // commands and assigns oleConnVyvoj as their connection.
            InitializeComponent();
            InitDbConnection();
        }

        /// <summary>
        /// The container takes ownership, so disposing the container also disposes this component.
        /// </summary>
        public DtmAgendoveListy(IContainer container) : base()
        {
            // Same setup as the parameterless constructor, after this instance has been added to
            // the given container.
            container.Add(this);
            InitializeComponent();
            InitDbConnection();
        }

        /// <summary>
        /// Reloads the list of all agenda sheets. The table is cleared first, so the Fill does not
        /// add to or merge with rows from an earlier load.
        /// </summary>
        public void NactiAgendoveListy(DtsAgendoveListy dts)
        {
            // Holds only the Oracle query text. On other databases it stays empty and is not used.
            string commandText = String.Empty;
            try
            {
                // The connection is opened for this single Fill. The finally block closes it even
                // when Clear or Fill throws.
                OpenDbConnection();
                dts.AgendoveListy.Clear();
                // On Oracle the query is built here. It trims both prefixes in the join to
                // aplikace, so padded prefix values still match. Other databases use the query
                // stored in the component resources.
                if (ConnectionKeeper.JeOracle)
                {
                    commandText = "SELECT al.id AS IdAgendovyList, al.prefix_aplikace, al.je_ou_z_rozsudku, al.doba_archivace, " +
                            "al.tech_bezpecnost_opatreni, al.id_uzivatel, al.datumcas_zmeny, uziv.login_uziv, apl.nazev_apl, al.prefix_modulu, al.nazev_al " +
                            "FROM oou_agendovy_list al LEFT OUTER JOIN uzivatel uziv ON al.id_uzivatel = uziv.id_uziv " +
                            "LEFT OUTER JOIN aplikace apl ON TRIM(al.prefix_aplikace) = TRIM(apl.prefix_apl) " +
                            "ORDER BY al.nazev_al";

                    // Nothing in this class restores the resource text afterwards, so on Oracle
                    // every later call also runs this text.
                    cmdNactiAgendoveListy.CommandText = commandText;
                }
                // Fill adds one row per sheet to the cleared table. The Oracle query orders the
                // rows by nazev_al, and the resource query decides the order on other databases.
                odaNactiAgendoveListy.Fill((DataTable)dts.AgendoveListy);
            }
            finally
            {
                CloseDbConnection();
            }
        }

        /// <summary>
        /// Builds a SQL IN list of the licensed module prefixes, such as
        /// "('VaL','UC','OHL','OHLV')" when VIL, UCA and ROB are licensed. Some licence codes are
        /// renamed to the prefix the data uses. ROB expands to two entries. If the licence cannot
        /// be loaded, the result is an empty string. If nothing is licensed, the result is "()".
        /// </summary>
        public string GetLicensedModules()
        {
            // Stays empty when the licence cannot be loaded, which is how the method comes to
            // return an empty string in that case.
            StringBuilder stbModules = new StringBuilder();

            bool lze = true;
            // LoadFromDBFull loads the licence. Its result decides whether any list is built at
            // all.
            Syvafen.Fenix.SpolecneKlient.LicensingII.LicenceChecker klic = new LicenceChecker();
            if (!klic.LoadFromDBFull(""))
            {
                lze = false;
            }
            if (lze)
            {
                // The list holds the features of the AllLicensed kind. Each one is still checked
                // with IsFeatureLicensed before it is written, so only features that pass both
                // checks appear in the result, in the order the list enumerates them.
                LicenceFeatureList _currentFeatures1 = new LicenceFeatureList(LicenceFeatureList.TypeOfContent.AllLicensed);
                // Counts the features written so far. It only decides whether a comma is needed.
                // ROB counts once even though it writes two values, which does not matter because
                // the count is only compared with 1.
                int lpZaznamu = 0;
                stbModules.Append("(");

                foreach (LicenceFeature lf in _currentFeatures1)
                {
                    if (klic.IsFeatureLicensed(lf.Code))
                    {
                        // The comma goes before every entry except the first, so the list never
                        // starts or ends with a separator.
                        if (lpZaznamu >= 1)
                        {
                            stbModules.Append(",");
                        }
                        ++lpZaznamu;
                        // Every entry is wrapped in single quotes. The opening quote is added here
                        // and the closing one after the switch, so each case writes only the bare
                        // prefix.
                        stbModules.Append("'");

                        // Trace with UCA and then ROB licensed: the builder goes from "(" to
                        // "('UC'", then to "('UC','OHL','OHLV'", and after the loop to
                        // "('UC','OHL','OHLV')".
                        switch (lf.Code)
                        {
                            case "VIL":
                                stbModules.Append("VaL");
                                break;

                            case "UCV":
                                stbModules.Append("VYK");
                                break;

                            case "UCA":
                                stbModules.Append("UC");
                                break;
                            // The text between the quotes closes the first value and opens the
                            // second, so ROB produces 'OHL','OHLV'.
                            case "ROB":
                                stbModules.Append("OHL");
                                stbModules.Append("','");
                                stbModules.Append("OHLV");
                                break;
                            case "RUV":
                                stbModules.Append("ROZ");
                                break;
                            // A code that has no mapping is used as it is as the module prefix.
                            default:
                                stbModules.Append(lf.Code);
                                break;
                        }

                        stbModules.Append("'");
                    }
                }

                stbModules.Append(")");
            }

           // The result is raw SQL text. It is meant to be spliced into an IN clause of a query,
           // not bound as a parameter value.
           return stbModules.ToString();
        }

        /// <summary>
        /// Loads every detail table of one sheet. BeginDbConnection and EndDbConnection span all
        /// nine fills, so they share one connection rather than reopening it for each table.
        /// </summary>
        public void NactiDataEditaceAgendovehoListu(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy dts)
        {
            try
            {
                // BeginDbConnection opens the connection for the whole batch. If a loader throws
                // midway, EndDbConnection still runs. Tables loaded before the failure stay
                // filled, the failing table may already be cleared, and the later tables keep
                // their old rows.
                BeginDbConnection();
                // Each loader reads only IdAgendovyList from the sheet row. It writes only into
                // the table it is given.
                NactiCisOpravnenostZpracovaniAgenda(row, dts.CisOpravnenostZpracovaniAgenda);
                NactiCisUcelZpracovaniAgenda(row, dts.CisUcelZpracovaniAgenda);

                NactiCisKategorieOuZvlastniAgenda(row, dts.CisKategorieOuZvlastniAgenda);
                NactiCisListinnaPodobaOuAgenda(row, dts.CisListinnaPodobaOuAgenda);
                NactiCisKategorieOuAtributAgenda(row, dts.CisKategorieOuAtributAgenda);
                NactiCisSuRoleAgenda(row, dts.CisSuRoleAgenda);
                NactiCisZdrojDatAgenda(row, dts.CisZdrojDatAgenda);
                NactiCisPrijemceDatAgenda(row, dts.CisPrijemceDatAgenda);
                // The archiving table is cleared like the others. A reload therefore discards
                // unsaved added, changed or deleted archiving rows.
                NactiArchivaceAgenda(row, dts.ArchivaceAgenda);
                
            }
            finally
            {
                EndDbConnection();
            }
        }

        /// <summary>
        /// Each loader clears its table first and then fills it for the selected sheet. A reload
        /// therefore replaces the data instead of appending to it. Before the Fill, the parameter
        /// must be set to the sheet id.
        /// </summary>
        private void NactiCisOpravnenostZpracovaniAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisOpravnenostZpracovaniAgendaDataTable table)
        {
            table.Clear();
            // The parameter is looked up by name, but OLE DB sends parameters by position. Each
            // select command has just this one, so the name only serves to find it.
            this.odaNactiCisOpravnenostZpracovaniAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            // Fill accepts changes by default, so loaded rows start Unchanged. Only later edits
            // give them the Modified state the save helpers look for. If the connection is closed,
            // Fill opens and closes it itself. NactiDataEditaceAgendovehoListu keeps it open
            // across all the fills.
            this.odaNactiCisOpravnenostZpracovaniAgenda.Fill(table);
        }

        /// <summary>
        /// Same clear, set and fill pattern for the purpose links of the sheet, loaded into
        /// CisUcelZpracovaniAgenda.
        /// </summary>
        private void NactiCisUcelZpracovaniAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisUcelZpracovaniAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisUcelZpracovaniAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisUcelZpracovaniAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for the special personal-data categories. Its rows carry id_propojeni,
        /// which the save code uses to tell existing links from new ones.
        /// </summary>
        private void NactiCisKategorieOuZvlastniAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisKategorieOuZvlastniAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisKategorieOuZvlastniAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisKategorieOuZvlastniAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for paper forms. These rows have no id_propojeni. Their link is the
        /// id_agendovy_list column of the form row itself.
        /// </summary>
        private void NactiCisListinnaPodobaOuAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisListinnaPodobaOuAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisListinnaPodobaOuAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisListinnaPodobaOuAgenda.Fill(table);
        }

        /// <summary>
        /// Unlike the checkbox tables, this one holds archiving rows that the user can add, change
        /// or delete. UlozArchivaceAgenda later acts on their RowState.
        /// </summary>
        private void NactiArchivaceAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.ArchivaceAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiArchivaceAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiArchivaceAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for personal-data attributes. The mapping also brings in kategorie_nazev
        /// for display.
        /// </summary>
        private void NactiCisKategorieOuAtributAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisKategorieOuAtributAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisKategorieOuAtributAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisKategorieOuAtributAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for subject roles. The mapping also brings in je_z_pohledu_obcana for
        /// display.
        /// </summary>
        private void NactiCisSuRoleAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisSuRoleAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisSuRoleAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisSuRoleAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for data sources. These rows also carry popis, the description that
        /// UlozZdrojDatAgendaRowUpdate can change for an existing link.
        /// </summary>
        private void NactiCisZdrojDatAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisZdrojDatAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisZdrojDatAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisZdrojDatAgenda.Fill(table);
        }

        /// <summary>
        /// Same pattern for data recipients. Like the sources, these rows carry popis and
        /// je_editovatelny.
        /// </summary>
        private void NactiCisPrijemceDatAgenda(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy.CisPrijemceDatAgendaDataTable table)
        {
            table.Clear();
            this.odaNactiCisPrijemceDatAgenda.SelectCommand.Parameters["id_agendovy_list"].Value = row.IdAgendovyList;
            this.odaNactiCisPrijemceDatAgenda.Fill(table);
        }

        /// <summary>
        /// Saves every edit of one agenda sheet in a single transaction. The link tables are
        /// written first and the sheet row last. The sheet row is then updated a second time to
        /// stamp the current user and the database time. If any step throws, everything is rolled
        /// back and the original exception is rethrown.
        /// </summary>
        public void UlozAgendovyList(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy dts)
        {
            try
            {
                // The connection must be open before BeginTransaction can be called on it.
                this.OpenDbConnection();
                // oleConnVyvoj is the connection of every command InitializeComponent creates, so
                // this one transaction can cover all the commands the helpers execute.
                this.Transaction = oleConnVyvoj.BeginTransaction();

                // The link tables are saved in a fixed order. Each helper walks its whole table
                // and issues at most one statement per changed row, all inside the open
                // transaction.
                UlozCisOpravnenostZpracovaniAgenda(masteRow, dts.CisOpravnenostZpracovaniAgenda);
                UlozCisUcelZpracovaniAgenda(masteRow, dts.CisUcelZpracovaniAgenda);
                UlozCisKategorieOuZvlastniAgenda(masteRow, dts.CisKategorieOuZvlastniAgenda);
                UlozCisListinnaPodobaOuAgenda(masteRow, dts.CisListinnaPodobaOuAgenda);
                UlozCisKategorieOuAtributAgenda(masteRow, dts.CisKategorieOuAtributAgenda);
                UlozCisSuRoleAgenda(masteRow, dts.CisSuRoleAgenda);
                UlozCisZdrojDatAgenda(masteRow, dts.CisZdrojDatAgenda);
                UlozCisPrijemceDatAgenda(masteRow, dts.CisPrijemceDatAgenda);
                UlozArchivaceAgenda(masteRow, dts.ArchivaceAgenda);

                // This runs after all link tables are saved, so the sheet row changes only when
                // the detail writes have succeeded inside the same transaction.
                UlozAgendovyListRow(masteRow);
                // This must run after UlozAgendovyListRow. It sets id_uzivatel and datumcas_zmeny
                // on the same row, and the last write in the transaction is the one that is kept.
                UlozDatumZmenyAgendyRow(masteRow);

                // Reached only when no helper threw. Until this point none of the writes of this
                // save is committed.
                this.Transaction.Commit();
            }
            catch
            {
                // A failure during rollback is swallowed, so the exception that started the
                // rollback is the one the caller sees. The null check covers a failure in
                // OpenDbConnection or BeginTransaction, where no transaction exists yet.
                try
                {
                    // Rollback undoes the link-table writes as well as any write to the sheet row,
                    // so a partial save never stays in the database.
                    this.Transaction?.Rollback();
                }
                catch
                {

                }
                // A bare throw rethrows the original exception and keeps its stack trace.
                throw;
            }
            finally
            {
                // Transaction is cleared after every save, so a later save never reuses a
                // transaction that was committed or rolled back.
                this.CloseDbConnection();
                this.Transaction = null;
            }
        }

        /// <summary>
        /// Stamps the sheet with the logged-in user and the server's current time. The time comes
        /// from the SQL expression returned by DbFunkce.SQLGetDate, not from the client clock.
        /// </summary>
        private void UlozDatumZmenyAgendyRow(DtsAgendoveListy.AgendoveListyRow masterRow)
        {
            // The user id comes from the logged-in client user, not from the row, so the stamp
            // records who saved, not who last edited the row in memory.
            OleDbParameter parmIDUziv = new OleDbParameter(@"id_uzivatel", OleDbType.Integer);
            parmIDUziv.Value = FenixClient.Instance.UserFenix.ID;
            OleDbParameter parmIDAgView = new OleDbParameter(@"id", OleDbType.Integer);
            parmIDAgView.Value = masterRow.IdAgendovyList;

            // OLE DB binds "?" markers by position, not by name. The parameters must stay in the
            // order id_uzivatel, then id, to match the statement below.
            OleDbCommand updateCommand = new OleDbCommand()
            {
                Connection = oleConnVyvoj,
                Transaction = this.Transaction,
                Parameters = { parmIDUziv, parmIDAgView }
            };

            // The date expression is spliced into the SQL text as a function call, so it is
            // evaluated by the database. It is not passed as a parameter.
            string getDateExpression = DbFunkce.SQLGetDate();
            // For example, if SQLGetDate returned GETDATE(), the text would read "UPDATE
            // oou_agendovy_list SET id_uzivatel = ?, datumcas_zmeny = GETDATE() WHERE id = ?",
            // leaving two markers for the two parameters.
            updateCommand.CommandText =
                "UPDATE oou_agendovy_list SET id_uzivatel = ?, datumcas_zmeny = " + getDateExpression
              + " WHERE id = ?";

            // The returned row count is ignored. An id that matches no row raises no error, and
            // the save still commits.
            updateCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// Writes the editable columns of the sheet row. The command also has id_uzivatel and
        /// datumcas_zmeny parameters. Those two columns are then overwritten by
        /// UlozDatumZmenyAgendyRow in the same transaction.
        /// </summary>
        private void UlozAgendovyListRow(DtsAgendoveListy.AgendoveListyRow masterRow)
        {
            // The command must carry the open transaction. On OLE DB, executing a command without
            // it fails while its connection has a pending local transaction. Every helper below
            // sets Transaction for the same reason.
            this.cmdUlozAgendovyList.Transaction = this.Transaction;
            // je_ou_z_rozsudku is read without a null check. The typed accessor throws if that
            // column is null, and that exception rolls back the whole save.
            this.cmdUlozAgendovyList.Parameters["je_ou_z_rozsudku"].Value = masterRow.je_ou_z_rozsudku;
            // A null in the DataRow is sent as DBNull. A typed-row property would throw when it
            // reads a null column.
            if (masterRow.Isdoba_archivaceNull())
            {
                this.cmdUlozAgendovyList.Parameters["doba_archivace"].Value = DBNull.Value;
            }
            else
            {
                this.cmdUlozAgendovyList.Parameters["doba_archivace"].Value = masterRow.doba_archivace;
            }
            if (masterRow.Istech_bezpecnost_opatreniNull())
            {
                this.cmdUlozAgendovyList.Parameters["tech_bezpecnost_opatreni"].Value = DBNull.Value;
            }
            else
            {
                this.cmdUlozAgendovyList.Parameters["tech_bezpecnost_opatreni"].Value = masterRow.tech_bezpecnost_opatreni;
            }

            this.cmdUlozAgendovyList.Parameters["id_uzivatel"].Value = FenixClient.Instance.UserFenix.ID;
            this.cmdUlozAgendovyList.Parameters["datumcas_zmeny"].Value = DateTime.Now;
            // Original_id fills the WHERE id = ? marker, the last of the six markers in the
            // statement.
            this.cmdUlozAgendovyList.Parameters["Original_id"].Value = masterRow.IdAgendovyList;
            this.cmdUlozAgendovyList.ExecuteNonQuery();
        }
        /// <summary>
        /// The same rule applies to every checkbox-driven link table. Only rows the user changed,
        /// with RowState Modified, are looked at. A checked row with no link id inserts a link. A
        /// checked row with a link id updates the description. An unchecked row with a link id
        /// deletes the link. An unchecked row without a link id needs no action.
        /// </summary>
        private void UlozCisPrijemceDatAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisPrijemceDatAgendaDataTable cisPrijemceDatAgenda)
        {
            foreach (DtsAgendoveListy.CisPrijemceDatAgendaRow row in cisPrijemceDatAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    // check_aglist is the checkbox state. id_propojeni is the id of the existing
                    // link row, and it is null when the sheet has no link for this recipient type.
                    if (row.check_aglist)
                    {
                        if (row.Isid_propojeniNull())
                        {
                            // Example: a recipient type loaded unchecked with a null id_propojeni
                            // and then checked becomes Modified with check_aglist true and no link
                            // id, so a new link row is inserted.
                            UlozPrijemceDatAgendaRowInsert(masteRow, row);
                        }
                        else
                        {
                            UlozPrijemceDatAgendaRowUpdate(masteRow, row);
                        }
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            // Example: a type loaded checked with id_propojeni 17 and then
                            // unchecked deletes link row 17 from oou_pr_al_prijemce_dat.
                            UlozPrijemceDatAgendaRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozPrijemceDatAgendaRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisPrijemceDatAgendaRow row)
        {
            // The link row is found by its own id alone. The recipient type and the sheet are not
            // part of the WHERE clause.
            this.odaPrijemceDatAgenda.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaPrijemceDatAgenda.DeleteCommand.Transaction = this.Transaction;
            this.odaPrijemceDatAgenda.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozPrijemceDatAgendaRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisPrijemceDatAgendaRow row)
        {
            // The new key comes from GetNextId under the save transaction. Ids taken earlier in
            // the same save are therefore counted when the next one is computed.
            int prop_id = GetNextId("oou_pr_al_prijemce_dat", "id", this.Transaction);
            this.odaPrijemceDatAgenda.InsertCommand.Transaction = this.Transaction;
            this.odaPrijemceDatAgenda.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaPrijemceDatAgenda.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The four values are set in the order id, id_agendovy_list, id_typ_prijemce, popis.
            // This is also the order the parameters were added and the order of the markers in the
            // INSERT.
            this.odaPrijemceDatAgenda.InsertCommand.Parameters["id_typ_prijemce"].Value = row.id_typ_prijemce;
            // A null description is sent as DBNull. The typed row accessor would throw on a null
            // column.
            if (row.IspopisNull())
            {
                this.odaPrijemceDatAgenda.InsertCommand.Parameters["popis"].Value = DBNull.Value;
            }
            else
            {
                this.odaPrijemceDatAgenda.InsertCommand.Parameters["popis"].Value = row.popis;
            }
            this.odaPrijemceDatAgenda.InsertCommand.ExecuteNonQuery();
        }
        private void UlozPrijemceDatAgendaRowUpdate(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisPrijemceDatAgendaRow row)
        {
            this.odaPrijemceDatAgenda.UpdateCommand.Transaction = this.Transaction;
            if (row.IspopisNull())
            {
                this.odaPrijemceDatAgenda.UpdateCommand.Parameters["popis"].Value = DBNull.Value;
            }
            else
            {
                this.odaPrijemceDatAgenda.UpdateCommand.Parameters["popis"].Value = row.popis;
            }
            // The link row is located by id_propojeni, which is the id of the existing row in
            // oou_pr_al_prijemce_dat.
            this.odaPrijemceDatAgenda.UpdateCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaPrijemceDatAgenda.UpdateCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// Same checkbox rule as UlozCisPrijemceDatAgenda, applied to the data-source links in
        /// oou_pr_al_zdroj_dat. A checked row that already has a link only has its description
        /// rewritten.
        /// </summary>
        private void UlozCisZdrojDatAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisZdrojDatAgendaDataTable cisZdrojDatAgenda)
        {
            foreach (DtsAgendoveListy.CisZdrojDatAgendaRow row in cisZdrojDatAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        if (row.Isid_propojeniNull())
                        {
                            UlozZdrojDatAgendaRowInsert(masteRow, row);
                        }
                        else
                        {
                            UlozZdrojDatAgendaRowUpdate(masteRow, row);
                        }
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            UlozZdrojDatAgendaRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozZdrojDatAgendaRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisZdrojDatAgendaRow row)
        {
            // Deletes the data-source link by its own id, taken from id_propojeni.
            this.odaZdrojDatAgenda.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaZdrojDatAgenda.DeleteCommand.Transaction = this.Transaction;
            this.odaZdrojDatAgenda.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozZdrojDatAgendaRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisZdrojDatAgendaRow row)
        {
            // Key for the new data-source link. It is allocated under the same transaction as the
            // insert that uses it.
            int prop_id = GetNextId("oou_pr_al_zdroj_dat", "id", this.Transaction);
            this.odaZdrojDatAgenda.InsertCommand.Transaction = this.Transaction;
            this.odaZdrojDatAgenda.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaZdrojDatAgenda.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The source type comes from the checked row. Its description follows the same DBNull
            // rule as for recipients.
            this.odaZdrojDatAgenda.InsertCommand.Parameters["id_typ_zdroj_dat"].Value = row.id_typ_zdroj_dat;
            if (row.IspopisNull())
            {
                this.odaZdrojDatAgenda.InsertCommand.Parameters["popis"].Value = DBNull.Value;
            }
            else
            {
                this.odaZdrojDatAgenda.InsertCommand.Parameters["popis"].Value = row.popis;
            }
            this.odaZdrojDatAgenda.InsertCommand.ExecuteNonQuery();
        }
        private void UlozZdrojDatAgendaRowUpdate(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisZdrojDatAgendaRow row)
        {
            this.odaZdrojDatAgenda.UpdateCommand.Transaction = this.Transaction;
            if (row.IspopisNull())
            {
                this.odaZdrojDatAgenda.UpdateCommand.Parameters["popis"].Value = DBNull.Value;
            }
            else
            {
                this.odaZdrojDatAgenda.UpdateCommand.Parameters["popis"].Value = row.popis;
            }
            // The link row is located by id_propojeni. Only the description is changed, not the
            // data source type.
            this.odaZdrojDatAgenda.UpdateCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaZdrojDatAgenda.UpdateCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// A checked row always inserts a new link here, whether or not id_propojeni is already
        /// set. This table has no description to update.
        /// </summary>
        private void UlozCisSuRoleAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisSuRoleAgendaDataTable cisSuRoleAgenda)
        {
            foreach (DtsAgendoveListy.CisSuRoleAgendaRow row in cisSuRoleAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        // With two saves of the same checked row while id_propojeni is already
                        // set, each save issues another insert, because this branch does not look
                        // at id_propojeni.
                        UlozSuRoleAgendaRowInsert(masteRow, row);
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            // Deletion uses the link row's own id from id_propojeni, not the role
                            // id.
                            UlozSuRoleAgendaRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozSuRoleAgendaRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisSuRoleAgendaRow row)
        {
            this.odaSuRole.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaSuRole.DeleteCommand.Transaction = this.Transaction;
            this.odaSuRole.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozSuRoleAgendaRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisSuRoleAgendaRow row)
        {
            // Allocates the key of the new role link inside the save transaction.
            int prop_id = GetNextId("oou_pr_aglist_su_role", "id", this.Transaction);
            this.odaSuRole.InsertCommand.Transaction = this.Transaction;
            this.odaSuRole.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaSuRole.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The three markers are the new link id, the sheet id and the role id taken from the
            // checked row.
            this.odaSuRole.InsertCommand.Parameters["id_cis_su_role"].Value = row.id_cis_su_role;
            this.odaSuRole.InsertCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// A checked row always inserts a new link, whatever id_propojeni holds. An unchecked row
        /// deletes the link only when one exists.
        /// </summary>
        private void UlozCisKategorieOuAtributAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuAtributAgendaDataTable cisKategorieOuAtributAgenda)
        {
            foreach (DtsAgendoveListy.CisKategorieOuAtributAgendaRow row in cisKategorieOuAtributAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        UlozKategorieOuAtributRowInsert(masteRow, row);
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            UlozKategorieOuAtributRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozKategorieOuAtributRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuAtributAgendaRow row)
        {
            // Deletes the attribute link by its own id. Only the unchecked branch of
            // UlozCisKategorieOuAtributAgenda calls this, and only when a link exists.
            this.odaKategorieOuAtribut.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaKategorieOuAtribut.DeleteCommand.Transaction = this.Transaction;
            this.odaKategorieOuAtribut.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozKategorieOuAtributRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuAtributAgendaRow row)
        {
            // Key for the new attribute link in oou_pr_aglist_ou_atribut, allocated under the save
            // transaction.
            int prop_id = GetNextId("oou_pr_aglist_ou_atribut", "id", this.Transaction);
            this.odaKategorieOuAtribut.InsertCommand.Transaction = this.Transaction;
            this.odaKategorieOuAtribut.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaKategorieOuAtribut.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The attribute id comes from the checked row, and the sheet id from the master row.
            this.odaKategorieOuAtribut.InsertCommand.Parameters["id_cis_ou_atribut"].Value = row.id_cis_ou_atribut;
            this.odaKategorieOuAtribut.InsertCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// Paper forms have no link table. The form row itself stores the sheet id. Checking a form
        /// assigns it to this sheet, and unchecking it sets the sheet id to NULL.
        /// </summary>
        private void UlozCisListinnaPodobaOuAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisListinnaPodobaOuAgendaDataTable cisListinnaPodobaOuAgenda)
        {
            foreach (DtsAgendoveListy.CisListinnaPodobaOuAgendaRow row in cisListinnaPodobaOuAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        // Both branches run the same UPDATE. They differ only in the value bound
                        // to id_agendovy_list: the sheet id here, DBNull in the reset.
                        UlozListinnaPodobaOuRowSet(masteRow, row);
                    }
                    else
                    {
                        UlozListinnaPodobaOuRowReset(masteRow, row);
                    }
                }

            }
        }
        private void UlozListinnaPodobaOuRowSet(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisListinnaPodobaOuAgendaRow row)
        {
            // Original_id gets the form's own id from id_listinna_podoba_ou, so the WHERE clause
            // targets the form row itself and not a link row.
            this.odaListinnaPodobaOu.UpdateCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            this.odaListinnaPodobaOu.UpdateCommand.Parameters["Original_id"].Value = row.id_listinna_podoba_ou;
            this.odaListinnaPodobaOu.UpdateCommand.Transaction = this.Transaction;
            this.odaListinnaPodobaOu.UpdateCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// The sheet id is set to DBNull, which releases the form from any sheet, not only from
        /// this one.
        /// </summary>
        private void UlozListinnaPodobaOuRowReset(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisListinnaPodobaOuAgendaRow row)
        {
            this.odaListinnaPodobaOu.UpdateCommand.Parameters["id_agendovy_list"].Value = DBNull.Value;
            this.odaListinnaPodobaOu.UpdateCommand.Parameters["Original_id"].Value = row.id_listinna_podoba_ou;
            this.odaListinnaPodobaOu.UpdateCommand.Transaction = this.Transaction;
            this.odaListinnaPodobaOu.UpdateCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// Archiving rows are a real child list, not checkboxes. Added, Modified and Deleted rows
        /// are each written. Unchanged and Detached rows are skipped.
        /// </summary>
        private void UlozArchivaceAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.ArchivaceAgendaDataTable dtArchivaceAgenda)
        {
            // Iterating the table also yields rows marked Deleted. Such rows stay in the
            // collection until their changes are accepted, which is why the Deleted branch can
            // reach them here.
            foreach (DtsAgendoveListy.ArchivaceAgendaRow row in dtArchivaceAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    UlozArchivaceRowUpdate(masteRow, row);
                }
                else if (row.RowState == DataRowState.Added)
                {
                    // Added rows are rows the user created after the load. They have no database
                    // key yet, so the insert allocates one.
                    UlozArchivaceRowInsert(masteRow, row);
                }
                else if (row.RowState == DataRowState.Deleted)
                {
                    UlozArchivaceRowDelete(masteRow, row);
                }
            }
        }
        private void UlozArchivaceRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.ArchivaceAgendaRow row)
        {
            // The key for the new archiving row is allocated within the current transaction, like
            // the link-table keys.
            int prop_id = GetNextId("oou_archivace", "id", this.Transaction);
            this.odaArchivace.InsertCommand.Transaction = this.Transaction;
            this.odaArchivace.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaArchivace.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // doba_archivace goes to an Integer parameter, and skart_znak goes to a one-character
            // Char parameter.
            this.odaArchivace.InsertCommand.Parameters["doba_archivace"].Value = row.doba_archivace;
            this.odaArchivace.InsertCommand.Parameters["skart_znak"].Value = row.skart_znak;
            this.odaArchivace.InsertCommand.Parameters["popis"].Value = row.popis;
            // aktivni is a SmallInt column, so the checkbox is stored as 1 or 0.
            this.odaArchivace.InsertCommand.Parameters["aktivni"].Value = (row.check_aglist ? 1 : 0);
            this.odaArchivace.InsertCommand.ExecuteNonQuery();
        }
        private void UlozArchivaceRowUpdate(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.ArchivaceAgendaRow row)
        {
            this.odaArchivace.UpdateCommand.Parameters["doba_archivace"].Value = row.doba_archivace;
            this.odaArchivace.UpdateCommand.Parameters["skart_znak"].Value = row.skart_znak;
            this.odaArchivace.UpdateCommand.Parameters["popis"].Value = row.popis;
            // The update command declares aktivni as SmallInt but is given the bool directly. The
            // insert passes an explicit 1 or 0 instead.
            this.odaArchivace.UpdateCommand.Parameters["aktivni"].Value = row.check_aglist;
            // Original_id binds id_archivace, the key of the loaded archiving row, to the WHERE
            // clause.
            this.odaArchivace.UpdateCommand.Parameters["Original_id"].Value = row.id_archivace;
            this.odaArchivace.UpdateCommand.Transaction = this.Transaction;
            this.odaArchivace.UpdateCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// The current values of a Deleted DataRow cannot be read, so the key is taken from the
        /// Original version.
        /// </summary>
        private void UlozArchivaceRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.ArchivaceAgendaRow row)
        {
            this.odaArchivace.DeleteCommand.Parameters["id"].Value = row["id_archivace", DataRowVersion.Original];
            this.odaArchivace.DeleteCommand.Transaction = this.Transaction;
            // The delete runs inside the save transaction, so a later failure in the same save
            // restores the row.
            this.odaArchivace.DeleteCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// A checked row inserts a link. An unchecked row deletes the link only when id_propojeni
        /// is not null.
        /// </summary>
        private void UlozCisKategorieOuZvlastniAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuZvlastniAgendaDataTable cisKategorieOuZvlastniAgenda)
        {
            foreach (DtsAgendoveListy.CisKategorieOuZvlastniAgendaRow row in cisKategorieOuZvlastniAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        UlozKategorieOuZvlastniRowInsert(masteRow, row);
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            UlozKategorieOuZvlastniRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozKategorieOuZvlastniRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuZvlastniAgendaRow row)
        {
            // Deletes the special-category link by its own id, taken from id_propojeni.
            this.odaKategorieOuZvlastni.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaKategorieOuZvlastni.DeleteCommand.Transaction = this.Transaction;
            this.odaKategorieOuZvlastni.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozKategorieOuZvlastniRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisKategorieOuZvlastniAgendaRow row)
        {
            // Key for the new special-category link in oou_pr_kategorie_ou_zvlastni. The same
            // table name appears in the INSERT of oleDbInsertCmd1.
            int prop_id = GetNextId("oou_pr_kategorie_ou_zvlastni", "id", this.Transaction);
            this.odaKategorieOuZvlastni.InsertCommand.Transaction = this.Transaction;
            this.odaKategorieOuZvlastni.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaKategorieOuZvlastni.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The category id comes from the checked row. The insert needs no description.
            this.odaKategorieOuZvlastni.InsertCommand.Parameters["id_cis_kategorie_ou_zvlastni"].Value = row.id_cis_kategorie_ou_zvlastni;
            this.odaKategorieOuZvlastni.InsertCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// Same checkbox rule as the other link tables. A checked row inserts a link, and an
        /// unchecked row with a link id deletes it.
        /// </summary>
        private void UlozCisUcelZpracovaniAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisUcelZpracovaniAgendaDataTable cisUcelZpracovaniAgenda)
        {
            foreach (DtsAgendoveListy.CisUcelZpracovaniAgendaRow row in cisUcelZpracovaniAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        UlozUcelZpracovaniRowInsert(masteRow, row);
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            UlozUcelZpracovaniRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        /// <summary>
        /// This delete command names its parameter "id". The other link tables name it
        /// "Original_id".
        /// </summary>
        private void UlozUcelZpracovaniRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisUcelZpracovaniAgendaRow row)
        {
            this.odaUcelZpracovani.DeleteCommand.Parameters["id"].Value = row.id_propojeni;
            this.odaUcelZpracovani.DeleteCommand.Transaction = this.Transaction;
            this.odaUcelZpracovani.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozUcelZpracovaniRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisUcelZpracovaniAgendaRow row)
        {
            // Key for the new purpose link in oou_pr_ucel_zpracovani, allocated under the save
            // transaction.
            int prop_id = GetNextId("oou_pr_ucel_zpracovani", "id", this.Transaction);
            this.odaUcelZpracovani.InsertCommand.Transaction = this.Transaction;
            this.odaUcelZpracovani.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaUcelZpracovani.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The purpose link stores id_cis_legislativa from the checked row.
            this.odaUcelZpracovani.InsertCommand.Parameters["id_cis_legislativa"].Value = row.id_cis_legislativa;
            this.odaUcelZpracovani.InsertCommand.ExecuteNonQuery();
        }
        /// <summary>
        /// Same checkbox rule as the other link tables, applied to the legal basis links.
        /// </summary>
        private void UlozCisOpravnenostZpracovaniAgenda(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisOpravnenostZpracovaniAgendaDataTable cisOpravnenostZpracovaniAgenda)
        {
            foreach (DtsAgendoveListy.CisOpravnenostZpracovaniAgendaRow row in cisOpravnenostZpracovaniAgenda)
            {
                if (row.RowState == DataRowState.Modified)
                {
                    if (row.check_aglist)
                    {
                        UlozOpravnenostZpracovaniRowInsert(masteRow, row);
                    }
                    else
                    {
                        if (!row.Isid_propojeniNull())
                        {
                            UlozOpravnenostZpracovaniRowDelete(masteRow, row);
                        }
                    }
                }

            }
        }
        private void UlozOpravnenostZpracovaniRowDelete(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisOpravnenostZpracovaniAgendaRow row)
        {
            // Deletes the legal basis link by its own id, taken from id_propojeni.
            this.odaOpravnenostZpracovani.DeleteCommand.Parameters["Original_id"].Value = row.id_propojeni;
            this.odaOpravnenostZpracovani.DeleteCommand.Transaction = this.Transaction;
            this.odaOpravnenostZpracovani.DeleteCommand.ExecuteNonQuery();
        }
        private void UlozOpravnenostZpracovaniRowInsert(DtsAgendoveListy.AgendoveListyRow masteRow, DtsAgendoveListy.CisOpravnenostZpracovaniAgendaRow row)
        {
            // This table name has no oou_pr_ prefix, unlike the other link tables. GetNextId must
            // get the same name that the INSERT of oleDbInsertCommand1 writes to, or the key would
            // come from another table.
            int prop_id = GetNextId("oou_opravnenost_zpracovani", "id", this.Transaction);
            this.odaOpravnenostZpracovani.InsertCommand.Transaction = this.Transaction;
            this.odaOpravnenostZpracovani.InsertCommand.Parameters["id"].Value = prop_id;
            this.odaOpravnenostZpracovani.InsertCommand.Parameters["id_agendovy_list"].Value = masteRow.IdAgendovyList;
            // The legal basis id comes from the checked row. The three values follow the order of
            // the three markers.
            this.odaOpravnenostZpracovani.InsertCommand.Parameters["id_cis_pravni_zaklad"].Value = row.id_cis_pravni_zaklad;
            this.odaOpravnenostZpracovani.InsertCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// InitializeComponent attaches this handler to odaNactiAgendoveListy.RowUpdated. Its empty
        /// body changes nothing in the update results.
        /// </summary>
        private void odaNactiAgendoveListy_RowUpdated(object sender, OleDbRowUpdatedEventArgs e)
        {
        }

        /// <summary>
        /// Designer-created components are disposed only when Dispose is called explicitly, not
        /// from a finalizer.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // The base class releases its own resources after this class has disposed its
            // components.
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        
        /// <summary>
        /// Creates every command and adapter, then sets their properties. Select queries take their
        /// text from resource strings keyed by the command name, so renaming a command also needs a
        /// new resource key. Insert, update and delete statements are literal SQL with positional ?
        /// markers. Each command is bound to oleConnVyvoj, and its parameters are added in the
        /// order of its markers. Table mappings map the source table "Table" to the typed table
        /// names. The parameterless constructor calls this before InitDbConnection.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DtmAgendoveListy));
            this.cmdNactiAgendoveListy = new OleDbCommand();
            this.odaNactiAgendoveListy = new OleDbDataAdapter();
            this.odaNactiCisOpravnenostZpracovaniAgenda = new OleDbDataAdapter();
            this.cmdNactiCisOpravnenostZpracovaniAgenda = new OleDbCommand();
            this.odaNactiCisUcelZpracovaniAgenda = new OleDbDataAdapter();
            this.cmdNactiCisUcelZpracovaniAgenda = new OleDbCommand();
            this.cmdNactiCisKategorieOuZvlastniAgenda = new OleDbCommand();
            this.odaNactiCisKategorieOuZvlastniAgenda = new OleDbDataAdapter();
            this.cmdNactiCisListinnaPodobaOuAgenda = new OleDbCommand();
            this.odaNactiCisListinnaPodobaOuAgenda = new OleDbDataAdapter();
            this.cmdNactiCisKategorieOuAtributAgenda = new OleDbCommand();
            this.odaNactiCisKategorieOuAtributAgenda = new OleDbDataAdapter();
            this.cmdNactiCisSuRoleAgenda = new OleDbCommand();
            this.odaNactiCisSuRoleAgenda = new OleDbDataAdapter();
            this.cmdNactiCisZdrojDatAgenda = new OleDbCommand();
            this.odaNactiCisZdrojDatAgenda = new OleDbDataAdapter();
            this.cmdNactiCisPrijemceDatAgenda = new OleDbCommand();
            this.odaNactiCisPrijemceDatAgenda = new OleDbDataAdapter();
            this.oleDbDeleteCommand1 = new OleDbCommand();
            this.odaOpravnenostZpracovani = new OleDbDataAdapter();
            this.oleDbInsertCommand1 = new OleDbCommand();
            this.oleDbInsertCommand2 = new OleDbCommand();
            this.oleDbDeleteCommand2 = new OleDbCommand();
            this.odaUcelZpracovani = new OleDbDataAdapter();
            this.oleDbDeleteCommand3 = new OleDbCommand();
            this.odaKategorieOuZvlastni = new OleDbDataAdapter();
            this.oleDbInsertCmd1 = new OleDbCommand();
            this.oleDbSelectCommand1 = new OleDbCommand();
            this.oleDbUpdateCommand1 = new OleDbCommand();
            this.odaListinnaPodobaOu = new OleDbDataAdapter();
            this.oleDbUpdateCommand2 = new OleDbCommand();
            this.oleDbDeleteCommand4 = new OleDbCommand();
            this.odaKategorieOuAtribut = new OleDbDataAdapter();
            this.oleDbCommand1 = new OleDbCommand();
            this.oleDbSelectCommand2 = new OleDbCommand();
            this.oleDbUpdateCommand3 = new OleDbCommand();
            this.oleDbDeleteCommand5 = new OleDbCommand();
            this.odaSuRole = new OleDbDataAdapter();
            this.oleDbCommand2 = new OleDbCommand();
            this.oleDbUpdateCommand4 = new OleDbCommand();
            this.oleDbDeleteCommand6 = new OleDbCommand();
            this.odaZdrojDatAgenda = new OleDbDataAdapter();
            this.oleDbCommand3 = new OleDbCommand();
            this.oleDbUpdateCommand5 = new OleDbCommand();
            this.oleDbDeleteCommand7 = new OleDbCommand();
            this.odaPrijemceDatAgenda = new OleDbDataAdapter();
            this.oleDbCommand4 = new OleDbCommand();
            this.cmdUlozAgendovyList = new OleDbCommand();
            this.odaNactiSubjektyAgenda = new OleDbDataAdapter();
            this.cmdSelectSubjektyAgenda = new OleDbCommand();
            this.oleDbSelectCommand3 = new OleDbCommand();
            this.oleDbInsertCommand3 = new OleDbCommand();
            this.oleDbUpdateCommand6 = new OleDbCommand();
            this.oleDbDeleteCommand8 = new OleDbCommand();
            this.oleDbDataAdapter1 = new OleDbDataAdapter();
            this.cmdNactiArchivaceAgenda = new OleDbCommand();
            this.odaNactiArchivaceAgenda = new OleDbDataAdapter();
            this.oleDbConnection1 = new OleDbConnection();
            this.oleDbSelectCommand4 = new OleDbCommand();
            this.odaArchivace = new OleDbDataAdapter();
            this.oleDbCommand7 = new OleDbCommand();
            this.oleDbCommand6 = new OleDbCommand();
            this.oleDbCommand5 = new OleDbCommand();
            this.oleDbSelectCommand5 = new OleDbCommand();
            this.oleDbInsertCommand4 = new OleDbCommand();
            this.oleDbUpdateCommand7 = new OleDbCommand();
            this.oleDbDeleteCommand9 = new OleDbCommand();
            this.oleDbDataAdapter2 = new OleDbDataAdapter();

            this.oleConnVyvoj.ConnectionString = "Provider=SQLOLEDB;Data Source=localhost\\mssql2014;Password=<password>;User ID=fenix;Init" +
    "ial Catalog=Fenix_oou_14";
            // 
            // cmdNactiAgendoveListy
            // 
            this.cmdNactiAgendoveListy.CommandText = resources.GetString("cmdNactiAgendoveListy.CommandText");
            this.cmdNactiAgendoveListy.Connection = this.oleConnVyvoj;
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
            this.odaNactiAgendoveListy.RowUpdated += new OleDbRowUpdatedEventHandler(this.odaNactiAgendoveListy_RowUpdated);
            // 
            // odaNactiCisOpravnenostZpracovaniAgenda
            // 
            this.odaNactiCisOpravnenostZpracovaniAgenda.SelectCommand = this.cmdNactiCisOpravnenostZpracovaniAgenda;
            this.odaNactiCisOpravnenostZpracovaniAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisOpravnenostZpracovaniAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_cis_pravni_zaklad", "id_cis_pravni_zaklad"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist")})});
            // 
            // cmdNactiCisOpravnenostZpracovaniAgenda
            // 
            this.cmdNactiCisOpravnenostZpracovaniAgenda.CommandText = resources.GetString("cmdNactiCisOpravnenostZpracovaniAgenda.CommandText");
            this.cmdNactiCisOpravnenostZpracovaniAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisOpravnenostZpracovaniAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisUcelZpracovaniAgenda
            // 
            this.odaNactiCisUcelZpracovaniAgenda.SelectCommand = this.cmdNactiCisUcelZpracovaniAgenda;
            this.odaNactiCisUcelZpracovaniAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisUcelZpracovaniAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_cis_legislativa", "id_cis_legislativa"),
                        new System.Data.Common.DataColumnMapping("kod", "kod"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist")})});
            // 
            // cmdNactiCisUcelZpracovaniAgenda
            // 
            this.cmdNactiCisUcelZpracovaniAgenda.CommandText = resources.GetString("cmdNactiCisUcelZpracovaniAgenda.CommandText");
            this.cmdNactiCisUcelZpracovaniAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisUcelZpracovaniAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // cmdNactiCisKategorieOuZvlastniAgenda
            // 
            this.cmdNactiCisKategorieOuZvlastniAgenda.CommandText = resources.GetString("cmdNactiCisKategorieOuZvlastniAgenda.CommandText");
            this.cmdNactiCisKategorieOuZvlastniAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisKategorieOuZvlastniAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisKategorieOuZvlastniAgenda
            // 
            this.odaNactiCisKategorieOuZvlastniAgenda.SelectCommand = this.cmdNactiCisKategorieOuZvlastniAgenda;
            this.odaNactiCisKategorieOuZvlastniAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisKategorieOuZvlastniAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_cis_kategorie_ou_zvlastni", "id_cis_kategorie_ou_zvlastni"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist")})});
            // 
            // cmdNactiCisListinnaPodobaOuAgenda
            // 
            this.cmdNactiCisListinnaPodobaOuAgenda.CommandText = resources.GetString("cmdNactiCisListinnaPodobaOuAgenda.CommandText");
            this.cmdNactiCisListinnaPodobaOuAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisListinnaPodobaOuAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list")});
            // 
            // odaNactiCisListinnaPodobaOuAgenda
            // 
            this.odaNactiCisListinnaPodobaOuAgenda.SelectCommand = this.cmdNactiCisListinnaPodobaOuAgenda;
            this.odaNactiCisListinnaPodobaOuAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisListinnaPodobaOuAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_listinna_podoba_ou", "id_listinna_podoba_ou"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist")})});
            // 
            // cmdNactiCisKategorieOuAtributAgenda
            // 
            this.cmdNactiCisKategorieOuAtributAgenda.CommandText = resources.GetString("cmdNactiCisKategorieOuAtributAgenda.CommandText");
            this.cmdNactiCisKategorieOuAtributAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisKategorieOuAtributAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisKategorieOuAtributAgenda
            // 
            this.odaNactiCisKategorieOuAtributAgenda.SelectCommand = this.cmdNactiCisKategorieOuAtributAgenda;
            this.odaNactiCisKategorieOuAtributAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisKategorieOuAtributAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_cis_ou_atribut", "id_cis_ou_atribut"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist"),
                        new System.Data.Common.DataColumnMapping("kategorie_nazev", "kategorie_nazev")})});
            // 
            // cmdNactiCisSuRoleAgenda
            // 
            this.cmdNactiCisSuRoleAgenda.CommandText = resources.GetString("cmdNactiCisSuRoleAgenda.CommandText");
            this.cmdNactiCisSuRoleAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisSuRoleAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisSuRoleAgenda
            // 
            this.odaNactiCisSuRoleAgenda.SelectCommand = this.cmdNactiCisSuRoleAgenda;
            this.odaNactiCisSuRoleAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisSuRoleAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_cis_su_role", "id_cis_su_role"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist"),
                        new System.Data.Common.DataColumnMapping("kategorie_nazev", "kategorie_nazev"),
                        new System.Data.Common.DataColumnMapping("je_z_pohledu_obcana", "je_z_pohledu_obcana")})});
            // 
            // cmdNactiCisZdrojDatAgenda
            // 
            this.cmdNactiCisZdrojDatAgenda.CommandText = resources.GetString("cmdNactiCisZdrojDatAgenda.CommandText");
            this.cmdNactiCisZdrojDatAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisZdrojDatAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisZdrojDatAgenda
            // 
            this.odaNactiCisZdrojDatAgenda.SelectCommand = this.cmdNactiCisZdrojDatAgenda;
            this.odaNactiCisZdrojDatAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisZdrojDatAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_typ_zdroj_dat", "id_typ_zdroj_dat"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist"),
                        new System.Data.Common.DataColumnMapping("popis", "popis"),
                        new System.Data.Common.DataColumnMapping("kod", "kod"),
                        new System.Data.Common.DataColumnMapping("je_editovatelny", "je_editovatelny")})});
            // 
            // cmdNactiCisPrijemceDatAgenda
            // 
            this.cmdNactiCisPrijemceDatAgenda.CommandText = resources.GetString("cmdNactiCisPrijemceDatAgenda.CommandText");
            this.cmdNactiCisPrijemceDatAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiCisPrijemceDatAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4)});
            // 
            // odaNactiCisPrijemceDatAgenda
            // 
            this.odaNactiCisPrijemceDatAgenda.SelectCommand = this.cmdNactiCisPrijemceDatAgenda;
            this.odaNactiCisPrijemceDatAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "CisPrijemceDatAgenda", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id_typ_prijemce", "id_typ_prijemce"),
                        new System.Data.Common.DataColumnMapping("nazev", "nazev"),
                        new System.Data.Common.DataColumnMapping("id_propojeni", "id_propojeni"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("prefix_aplikace", "prefix_aplikace"),
                        new System.Data.Common.DataColumnMapping("check_aglist", "check_aglist"),
                        new System.Data.Common.DataColumnMapping("popis", "popis"),
                        new System.Data.Common.DataColumnMapping("kod", "kod"),
                        new System.Data.Common.DataColumnMapping("je_editovatelny", "je_editovatelny")})});
            // 
            // oleDbDeleteCommand1
            // 
            this.oleDbDeleteCommand1.CommandText = "DELETE FROM oou_opravnenost_zpracovani WHERE ((id = ?))";
            this.oleDbDeleteCommand1.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand1.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaOpravnenostZpracovani
            // 
            this.odaOpravnenostZpracovani.DeleteCommand = this.oleDbDeleteCommand1;
            this.odaOpravnenostZpracovani.InsertCommand = this.oleDbInsertCommand1;
            this.odaOpravnenostZpracovani.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_opravnenost_zpracovani", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = "INSERT INTO oou_opravnenost_zpracovani\r\n                         (id, id_agendovy" +
    "_list, id_cis_pravni_zaklad)\r\nVALUES        (?,?,?)";
            this.oleDbInsertCommand1.Connection = this.oleConnVyvoj;
            this.oleDbInsertCommand1.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_cis_pravni_zaklad", OleDbType.Integer, 4, "id_cis_pravni_zaklad")});
            // 
            // oleDbInsertCommand2
            // 
            this.oleDbInsertCommand2.CommandText = "INSERT INTO oou_pr_ucel_zpracovani (id, id_agendovy_list, id_cis_legislativa) VALU" +
    "ES (?, ?, ?)";
            this.oleDbInsertCommand2.Connection = this.oleConnVyvoj;
            this.oleDbInsertCommand2.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 0, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 0, "id_agendovy_list"),
            new OleDbParameter("id_cis_legislativa", OleDbType.Integer, 0, "id_cis_legislativa")});
            // 
            // oleDbDeleteCommand2
            // 
            this.oleDbDeleteCommand2.CommandText = "DELETE FROM oou_pr_ucel_zpracovani\r\nWHERE        (id = ?)";
            this.oleDbDeleteCommand2.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand2.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaUcelZpracovani
            // 
            this.odaUcelZpracovani.DeleteCommand = this.oleDbDeleteCommand2;
            this.odaUcelZpracovani.InsertCommand = this.oleDbInsertCommand2;
            this.odaUcelZpracovani.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_ucel_zpracovani", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id"),
                        new System.Data.Common.DataColumnMapping("id_agendovy_list", "id_agendovy_list"),
                        new System.Data.Common.DataColumnMapping("id_cis_legislativa", "id_cis_legislativa")})});
            // 
            // oleDbDeleteCommand3
            // 
            this.oleDbDeleteCommand3.CommandText = "DELETE FROM oou_pr_kategorie_ou_zvlastni WHERE ((id = ?))";
            this.oleDbDeleteCommand3.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand3.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaKategorieOuZvlastni
            // 
            this.odaKategorieOuZvlastni.DeleteCommand = this.oleDbDeleteCommand3;
            this.odaKategorieOuZvlastni.InsertCommand = this.oleDbInsertCmd1;
            this.odaKategorieOuZvlastni.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_kategorie_ou_zvlastni", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            // 
            // oleDbInsertCmd1
            // 
            this.oleDbInsertCmd1.CommandText = "INSERT INTO oou_pr_kategorie_ou_zvlastni\r\n                         (id, id_agendov" +
    "y_list, id_cis_kategorie_ou_zvlastni)\r\nVALUES        (?,?,?)";
            this.oleDbInsertCmd1.Connection = this.oleConnVyvoj;
            this.oleDbInsertCmd1.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_cis_kategorie_ou_zvlastni", OleDbType.Integer, 4, "id_cis_kategorie_ou_zvlastni")});
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT        id\r\nFROM            oou_listinna_podoba_ou";
            this.oleDbSelectCommand1.Connection = this.oleConnVyvoj;
            // 
            // oleDbUpdateCommand1
            // 
            this.oleDbUpdateCommand1.CommandText = "UPDATE       oou_listinna_podoba_ou\r\nSET                id_agendovy_list = ?\r\nW" +
    "HERE        (id = ?)";
            this.oleDbUpdateCommand1.Connection = this.oleConnVyvoj;
            this.oleDbUpdateCommand1.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaListinnaPodobaOu
            // 
            this.odaListinnaPodobaOu.SelectCommand = this.oleDbSelectCommand1;
            this.odaListinnaPodobaOu.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_listinna_podoba_ou", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            this.odaListinnaPodobaOu.UpdateCommand = this.oleDbUpdateCommand1;
            // 
            // oleDbUpdateCommand2
            // 
            this.oleDbUpdateCommand2.CommandText = "UPDATE oou_pr_aglist_ou_atribut SET id = ? WHERE ((id = ?))";
            this.oleDbUpdateCommand2.Connection = this.oleConnVyvoj;
            this.oleDbUpdateCommand2.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 0, "id"),
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbDeleteCommand4
            // 
            this.oleDbDeleteCommand4.CommandText = "DELETE FROM oou_pr_aglist_ou_atribut WHERE ((id = ?))";
            this.oleDbDeleteCommand4.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand4.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaKategorieOuAtribut
            // 
            this.odaKategorieOuAtribut.DeleteCommand = this.oleDbDeleteCommand4;
            this.odaKategorieOuAtribut.InsertCommand = this.oleDbCommand1;
            this.odaKategorieOuAtribut.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_aglist_ou_atribut", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            this.odaKategorieOuAtribut.UpdateCommand = this.oleDbUpdateCommand2;
            // 
            // oleDbCommand1
            // 
            this.oleDbCommand1.CommandText = "INSERT INTO oou_pr_aglist_ou_atribut\r\n                         (id, id_agendovy_" +
    "list, id_cis_ou_atribut)\r\nVALUES        (?,?,?)";
            this.oleDbCommand1.Connection = this.oleConnVyvoj;
            this.oleDbCommand1.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_cis_ou_atribut", OleDbType.Integer, 4, "id_cis_ou_atribut")});
            // 
            // oleDbSelectCommand2
            // 
            this.oleDbSelectCommand2.CommandText = "SELECT        id\r\nFROM            oou_pr_aglist_su_role";
            this.oleDbSelectCommand2.Connection = this.oleConnVyvoj;
            // 
            // oleDbUpdateCommand3
            // 
            this.oleDbUpdateCommand3.CommandText = "UPDATE oou_pr_aglist_su_role SET id = ? WHERE ((id = ?))";
            this.oleDbUpdateCommand3.Connection = this.oleConnVyvoj;
            this.oleDbUpdateCommand3.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 0, "id"),
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbDeleteCommand5
            // 
            this.oleDbDeleteCommand5.CommandText = "DELETE FROM oou_pr_aglist_su_role WHERE ((id = ?))";
            this.oleDbDeleteCommand5.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand5.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaSuRole
            // 
            this.odaSuRole.DeleteCommand = this.oleDbDeleteCommand5;
            this.odaSuRole.InsertCommand = this.oleDbCommand2;
            this.odaSuRole.SelectCommand = this.oleDbSelectCommand2;
            this.odaSuRole.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_aglist_su_role", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            this.odaSuRole.UpdateCommand = this.oleDbUpdateCommand3;
            // 
            // oleDbCommand2
            // 
            this.oleDbCommand2.CommandText = "INSERT INTO oou_pr_aglist_su_role\r\n                         (id, id_agendovy_li" +
    "st, id_cis_su_role)\r\nVALUES        (?,?,?)";
            this.oleDbCommand2.Connection = this.oleConnVyvoj;
            this.oleDbCommand2.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_cis_su_role", OleDbType.Integer, 4, "id_cis_su_role")});
            // 
            // oleDbUpdateCommand4
            // 
            this.oleDbUpdateCommand4.CommandText = "UPDATE       oou_pr_al_zdroj_dat\r\nSET                popis = ?\r\nWHERE        (i" +
    "d = ?)";
            this.oleDbUpdateCommand4.Connection = this.oleConnVyvoj;
            this.oleDbUpdateCommand4.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("popis", OleDbType.VarChar, 2000, "popis"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbDeleteCommand6
            // 
            this.oleDbDeleteCommand6.CommandText = "DELETE FROM oou_pr_al_zdroj_dat WHERE ((id = ?))";
            this.oleDbDeleteCommand6.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand6.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaZdrojDatAgenda
            // 
            this.odaZdrojDatAgenda.DeleteCommand = this.oleDbDeleteCommand6;
            this.odaZdrojDatAgenda.InsertCommand = this.oleDbCommand3;
            this.odaZdrojDatAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_al_zdroj_dat", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            this.odaZdrojDatAgenda.UpdateCommand = this.oleDbUpdateCommand4;
            // 
            // oleDbCommand3
            // 
            this.oleDbCommand3.CommandText = "INSERT INTO oou_pr_al_zdroj_dat\r\n                         (id, id_agendovy_li" +
    "st, id_typ_zdroj_dat, popis)\r\nVALUES        (?,?,?,?)";
            this.oleDbCommand3.Connection = this.oleConnVyvoj;
            this.oleDbCommand3.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_typ_zdroj_dat", OleDbType.Integer, 4, "id_typ_zdroj_dat"),
            new OleDbParameter("popis", OleDbType.VarChar, 2000, "popis")});
            // 
            // oleDbUpdateCommand5
            // 
            this.oleDbUpdateCommand5.CommandText = "UPDATE       oou_pr_al_prijemce_dat\r\nSET                popis = ?\r\nWHERE " +
    "       (id = ?)";
            this.oleDbUpdateCommand5.Connection = this.oleConnVyvoj;
            this.oleDbUpdateCommand5.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("popis", OleDbType.VarChar, 2000, "popis"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbDeleteCommand7
            // 
            this.oleDbDeleteCommand7.CommandText = "DELETE FROM oou_pr_al_prijemce_dat WHERE ((id = ?))";
            this.oleDbDeleteCommand7.Connection = this.oleConnVyvoj;
            this.oleDbDeleteCommand7.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("Original_id", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // odaPrijemceDatAgenda
            // 
            this.odaPrijemceDatAgenda.DeleteCommand = this.oleDbDeleteCommand7;
            this.odaPrijemceDatAgenda.InsertCommand = this.oleDbCommand4;
            this.odaPrijemceDatAgenda.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "oou_pr_al_prijemce_dat", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("id", "id")})});
            this.odaPrijemceDatAgenda.UpdateCommand = this.oleDbUpdateCommand5;
            // 
            // oleDbCommand4
            // 
            this.oleDbCommand4.CommandText = "INSERT INTO oou_pr_al_prijemce_dat\r\n                         (id, id_agendovy_" +
    "list, id_typ_prijemce, popis)\r\nVALUES        (?,?,?,?)";
            this.oleDbCommand4.Connection = this.oleConnVyvoj;
            this.oleDbCommand4.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("id_typ_prijemce", OleDbType.Integer, 4, "id_typ_prijemce"),
            new OleDbParameter("popis", OleDbType.VarChar, 2000, "popis")});
            // 
            // cmdUlozAgendovyList
            // 
            this.cmdUlozAgendovyList.CommandText = "UPDATE       oou_agendovy_list\r\nSET                je_ou_z_rozsudku = ?, doba_" +
    "archivace = ?, tech_bezpecnost_opatreni = ?, id_uzivatel = ?, datumcas_zmeny =" +
    " ?\r\nWHERE        (id = ?)";
            this.cmdUlozAgendovyList.Connection = this.oleConnVyvoj;
            this.cmdUlozAgendovyList.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("je_ou_z_rozsudku", OleDbType.SmallInt, 2, "je_ou_z_rozsudku"),
            new OleDbParameter("doba_archivace", OleDbType.VarChar, 2000, "doba_archivace"),
            new OleDbParameter("tech_bezpecnost_opatreni", OleDbType.VarChar, 2000, "tech_bezpecnost_opatreni"),
            new OleDbParameter("id_uzivatel", OleDbType.Integer, 4, "id_uzivatel"),
            new OleDbParameter("datumcas_zmeny", OleDbType.DBTimeStamp, 8, "datumcas_zmeny"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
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
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("ico_majitel", OleDbType.Numeric, 9, System.Data.ParameterDirection.Input, false, ((byte)(10)), ((byte)(0)), "ico_majitel", System.Data.DataRowVersion.Current, null)});
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.DeleteCommand = this.oleDbDeleteCommand8;
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand3;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand3;
            this.oleDbDataAdapter1.UpdateCommand = this.oleDbUpdateCommand6;
            // 
            // cmdNactiArchivaceAgenda
            // 
            this.cmdNactiArchivaceAgenda.CommandText = resources.GetString("cmdNactiArchivaceAgenda.CommandText");
            this.cmdNactiArchivaceAgenda.Connection = this.oleConnVyvoj;
            this.cmdNactiArchivaceAgenda.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list")});
            // 
            // odaNactiArchivaceAgenda
            // 
            this.odaNactiArchivaceAgenda.SelectCommand = this.cmdNactiArchivaceAgenda;
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = "Provider=SQLOLEDB;Data Source=(local)\\mssql2014;Persist Security Info=True;User ID" +
    "=fenix;Initial Catalog=fenix841_oou";
            // 
            // oleDbSelectCommand4
            // 
            this.oleDbSelectCommand4.Connection = this.oleConnVyvoj;
            // 
            // odaArchivace
            // 
            this.odaArchivace.DeleteCommand = this.oleDbCommand7;
            this.odaArchivace.InsertCommand = this.oleDbCommand6;
            this.odaArchivace.SelectCommand = this.oleDbSelectCommand4;
            this.odaArchivace.UpdateCommand = this.oleDbCommand5;
            // 
            // oleDbCommand7
            // 
            this.oleDbCommand7.CommandText = "DELETE FROM oou_archivace\r\nWHERE        (id = ?)";
            this.oleDbCommand7.Connection = this.oleConnVyvoj;
            this.oleDbCommand7.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbCommand6
            // 
            this.oleDbCommand6.CommandText = "INSERT INTO oou_archivace\r\n                         (id, id_agendovy_list, do" +
    "ba_archivace, popis, skart_znak, aktivni)\r\nVALUES        (?,?,?,?,?,?)";
            this.oleDbCommand6.Connection = this.oleConnVyvoj;
            this.oleDbCommand6.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("id", OleDbType.Integer, 4, "id"),
            new OleDbParameter("id_agendovy_list", OleDbType.Integer, 4, "id_agendovy_list"),
            new OleDbParameter("doba_archivace", OleDbType.Integer, 4, "doba_archivace"),
            new OleDbParameter("popis", OleDbType.Char, 255, "popis"),
            new OleDbParameter("skart_znak", OleDbType.Char, 1, "skart_znak"),
            new OleDbParameter("aktivni", OleDbType.SmallInt, 2, "aktivni")});
            // 
            // oleDbCommand5
            // 
            this.oleDbCommand5.CommandText = "UPDATE       oou_archivace\r\nSET                doba_archivace = ?, skart_znak" +
    " = ?, popis = ?, aktivni = ?\r\nWHERE        (id = ?)";
            this.oleDbCommand5.Connection = this.oleConnVyvoj;
            this.oleDbCommand5.Parameters.AddRange(new OleDbParameter[] {
            new OleDbParameter("doba_archivace", OleDbType.Integer, 4, "doba_archivace"),
            new OleDbParameter("skart_znak", OleDbType.Char, 1, "skart_znak"),
            new OleDbParameter("popis", OleDbType.VarChar, 255, "popis"),
            new OleDbParameter("aktivni", OleDbType.SmallInt, 2, "aktivni"),
            new OleDbParameter("Original_id", OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "id", System.Data.DataRowVersion.Original, null)});
            // 
            // oleDbDataAdapter2
            // 
            this.oleDbDataAdapter2.DeleteCommand = this.oleDbDeleteCommand9;
            this.oleDbDataAdapter2.InsertCommand = this.oleDbInsertCommand4;
            this.oleDbDataAdapter2.SelectCommand = this.oleDbSelectCommand5;
            this.oleDbDataAdapter2.UpdateCommand = this.oleDbUpdateCommand7;


        }

        #endregion


    }
}
