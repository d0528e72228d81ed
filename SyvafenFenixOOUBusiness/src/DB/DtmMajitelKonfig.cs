/*
 * Loads owners together with their most recent subject-configuration change, and the subjects
 * stored for them, into a DtsMajitelKonfig. It also builds a licence filter string from the loaded
 * owners and saves one owner's subject rows. Loading fills both tables through the adapters set up
 * in InitializeComponent. Saving filters the detail rows by owner and runs the shared insert or
 * update command for each row, all inside one transaction on oleConnVyvoj.
 * NaplnParametryUlozeniSubjektMajitele fills those commands' parameters, and the owner's change
 * record is written before the commit. Each public method opens the connection first and closes it
 * in a finally block.
 */
using Syvafen.Fenix.SpolecneKlient;
using Syvafen.Fenix.SpolecneKlient.LicensingII;
using System;
using System.Data;
using System.Data.OleDb;
using System.Collections.Generic;
using System.Text;

namespace Syvafen.Fenix.OOU.Business.DB
{
	/// <summary>
	/// SingleRow: no
	/// </summary>
	public partial class DtmMajitelKonfig : DtmBase
	{

        #region Load

        /// <summary>
        /// Načte přehled majitelů subjektu s informacemi o poslední konfiguraci od které subjekt bere konfiguraci svých subjektů.
        /// </summary>
        public void NactiPrehledMajiteluSubjektu(DtsMajitelKonfig dts)
        {
            // Starts as the SQL Server text, which uses + for string concatenation; the Oracle
            // branch below replaces it before it reaches the command.
            string sqlCmd = string.Empty;
            try
            {
                // Select pro subjekty brané z majitelů.
                sqlCmd = "SELECT oou_subjekt.id, oou_subjekt.ico_majitel," +
                    " oou_subjekt.id_typ_subjektu, oou_cis_typ_subjektu.nazev AS typ_subjektu_nazev, " +
                    " oou_subjekt.subjekt_ico_majitel, oou_subjekt.ico AS ico_txt, oou_subjekt.nazev AS nazev_txt," +
                    " oou_subjekt.adresa AS adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno," +
                    " oou_subjekt.kontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_telefon," +
                    " oou_subjekt.kontakt_email," +
                    " CASE WHEN kontakt_nazev_txt IS NOT NULL " +
                    " THEN kontakt_nazev_txt ELSE kontakt_titul +' ' + kontakt_jmeno + ' ' + kontakt_prijmeni END AS jeden_kontakt_nazev," +
                    " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN subjekt_ico_majitel ELSE oou_subjekt.ico END AS jeden_subjekt_ico," +
                    " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN majitel.naz_org ELSE oou_subjekt.nazev END AS jeden_subjekt_nazev," +
                    " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN ' ' ELSE oou_subjekt.adresa END AS jeden_subjekt_adresa" +
                    " FROM oou_subjekt" +
                    " LEFT OUTER JOIN oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_subjekt.id_typ_subjektu" +
                    " LEFT OUTER JOIN majitel ON oou_subjekt.subjekt_ico_majitel = majitel.ico" +
                    " WHERE oou_subjekt.id_typ_subjektu = 5" +
                    " ORDER BY oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu";
                
                // The Oracle text is the same query except that it joins the contact name parts
                // with || instead of +; its aliases still match the Subjekty column mapping of
                // odaPrehledSubjektu.
                if (ConnectionKeeper.JeOracle)
                {
                    // Select pro subjekty brané z majitelů.
                    sqlCmd = "SELECT oou_subjekt.id, oou_subjekt.ico_majitel," +
                        " oou_subjekt.id_typ_subjektu, oou_cis_typ_subjektu.nazev AS typ_subjektu_nazev, " +
                        " oou_subjekt.subjekt_ico_majitel, oou_subjekt.ico AS ico_txt, oou_subjekt.nazev AS nazev_txt," +
                        " oou_subjekt.adresa AS adresa_txt, oou_subjekt.kontakt_titul, oou_subjekt.kontakt_jmeno," +
                        " oou_subjekt.kontakt_prijmeni, oou_subjekt.kontakt_nazev_txt, oou_subjekt.kontakt_telefon," +
                        " oou_subjekt.kontakt_email," +
                        " CASE WHEN kontakt_nazev_txt IS NOT NULL " +
                        " THEN kontakt_nazev_txt ELSE kontakt_titul || ' ' || kontakt_jmeno || ' ' || kontakt_prijmeni END AS jeden_kontakt_nazev," +
                        " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN subjekt_ico_majitel ELSE oou_subjekt.ico END AS jeden_subjekt_ico," +
                        " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN majitel.naz_org ELSE oou_subjekt.nazev END AS jeden_subjekt_nazev," +
                        " CASE WHEN subjekt_ico_majitel IS NOT NULL THEN ' ' ELSE oou_subjekt.adresa END AS jeden_subjekt_adresa" +
                        " FROM oou_subjekt" +
                        " LEFT OUTER JOIN oou_cis_typ_subjektu ON oou_cis_typ_subjektu.id = oou_subjekt.id_typ_subjektu" +
                        " LEFT OUTER JOIN majitel ON oou_subjekt.subjekt_ico_majitel = majitel.ico" +
                        " WHERE oou_subjekt.id_typ_subjektu = 5" +
                        " ORDER BY oou_subjekt.ico_majitel, oou_subjekt.id_typ_subjektu";
                }

                // Both Fill calls below run on this opened connection, and the finally block
                // closes it even if a fill throws.
                OpenDbConnection();

                // Plnění datasetu
                dts.MajitelSubjektZmena.Clear();
                // Both tables are cleared first so a repeated load replaces the rows instead of
                // appending to them.
                dts.Subjekty.Clear();

                // The select left-joins the change log and user tables, so an owner that has never
                // been saved still appears, with null id_uzivatel, datumcas_zmeny and login_uziv.
                odaPrehledMajiteluSubjektu.Fill(dts.MajitelSubjektZmena);

                // Pokud potřebujeme dotaz upravit, lze ho upravit propertou CommandText. Pak je samozřejmě vhodne zavolat .Update(), nebo .AcceptChanges() aby se nám nezměněny se změněnými adaptér nepoplet.
                cmdPrehledSubjektu.CommandText = sqlCmd;
                // Only subjects with id_typ_subjektu = 5 are loaded, ordered by owner ico, and
                // each gets its jeden_* columns from the linked owner when subjekt_ico_majitel is
                // set.
                odaPrehledSubjektu.Fill(dts.Subjekty);
            }
            finally
            {
                CloseDbConnection();
            }
        }

        /// <summary>
        /// Metoda pro vytovření výrazu pro FILTRU QUERY na majitele a subjety. Licence obsahuje zaslané licencované moduly .
        /// Jinak vse vrací prázdný řetězec.
        /// </summary>
        /// <param name="dts"></param>
        /// <param name="Modul"></param>
        /// <returns></returns>
        public string FiltrLicenceMajitelModul(DtsMajitelKonfig dts, string Modul)
        {
            // Stays true only when the full licence load succeeds; otherwise no parentheses are
            // written and the method returns an empty string.
            bool bNejdeKontrolovat = true;
            StringBuilder sb = new StringBuilder();
            LicenceChecker licenceChecker = new LicenceChecker();
            if (!licenceChecker.LoadFromDBFull(""))
            {
                bNejdeKontrolovat = false;
            }
            if (bNejdeKontrolovat)
            {
                // Counts the licensed owners written so far, so that a comma goes only between
                // entries.
                int pocet = 0;
                sb.Append("(");
                // Reads the owners already loaded into dts, so NactiPrehledMajiteluSubjektu must
                // have filled MajitelSubjektZmena beforehand.
                foreach (DtsMajitelKonfig.MajitelSubjektZmenaRow row in dts.MajitelSubjektZmena.Rows)
                {
                    if(licenceChecker.IsFeatureLicensed(row.ico.ToString(), Modul))
                    {
                        if (pocet >= 1)
                        {
                            sb.Append(",");
                        }
                        pocet++;
                        sb.Append("'");
                        // Pads the ico to eight digits; for example, licensed owners 1234567 and
                        // 45678901 give ('01234567','45678901'). If no owner is licensed, the
                        // result is ().
                        sb.Append(row.ico.ToString("00000000"));
                        sb.Append("'");
                    }
                }
                sb.Append(")");
            }

            return (sb.ToString());
        }
        #endregion  // Load

        #region Save

        /// <summary>
        /// Zapiše informace o subjektech od jednoho majitele.
        /// </summary>
        public void UlozKonfiguraciSubjektuMajitele(DtsMajitelKonfig.MajitelSubjektZmenaRow masteRow, DtsMajitelKonfig.SubjektyDataTable detailDataTable)
        {
            // Only the rows whose ico_majitel equals the master's ico take part, for example the
            // filter "ico_majitel = 45678901".
            DataView dwDetail = new DataView(detailDataTable);
            dwDetail.RowFilter = "ico_majitel = " + masteRow.ico.ToString();

            // The check runs before any connection or transaction is opened, so nothing has to be
            // undone when it throws.
            if (dwDetail.Count == 0)
            {
                throw new System.Exception("Chybí data pro uložení konfigurace subjektů majitele.");
            }

            OleDbTransaction transaction = null;
            List<DtsMajitelKonfig.SubjektyRow> zpracovaneRadky = new List<DtsMajitelKonfig.SubjektyRow>();
            List<DtsMajitelKonfig.SubjektyRow> vlozeneRadky = new List<DtsMajitelKonfig.SubjektyRow>();
            // Holds each inserted row's id value from before the insert, at the same index as
            // vlozeneRadky, so that a failed save can put it back.
            List<object> puvodniId = new List<object>();

            try
            {
                OpenDbConnection();
                transaction = oleConnVyvoj.BeginTransaction();
                // The insert and update commands are shared fields; OleDb only runs them on a
                // connection with a pending transaction if they carry that transaction.
                cmdUlozSubjektMajiteleInsert.Transaction = transaction;
                cmdUlozSubjektMajiteleIUpdate.Transaction = transaction;

                foreach (DataRowView rowView in dwDetail)
                {
                    DtsMajitelKonfig.SubjektyRow row = (DtsMajitelKonfig.SubjektyRow)rowView.Row;

                    // A row with id 0 is inserted even when it is not in the Added state, because
                    // a zero id means it has no database row yet.
                    if (row.RowState == System.Data.DataRowState.Added || row.id == 0)
                    {
                        vlozeneRadky.Add(row);
                        puvodniId.Add(row[detailDataTable.idColumn]);
                        UlozSubjektMajiteleInsert(row, transaction);
                    }
                    else if (row.RowState == System.Data.DataRowState.Modified || row.RowState == System.Data.DataRowState.Unchanged)
                    {
                        // Unchanged rows are written as well, so every subject shown for the owner
                        // is stored as it is.
                        UlozSubjektMajiteleUpdate(row, transaction);
                    }

                    zpracovaneRadky.Add(row);
                }

                // Records the current user and time for this owner inside the same transaction, so
                // the change record and the subjects commit or roll back together.
                ZapisDatumZmenySubjektuMajitele(masteRow.ico, transaction);
                transaction.Commit();

                // Accepting each row after the commit marks it as saved, so a later save does not
                // treat it as new again.
                foreach (DtsMajitelKonfig.SubjektyRow row in zpracovaneRadky)
                {
                    row.AcceptChanges();
                }

                cmdUlozSubjektMajiteleInsert.Transaction = null;
                cmdUlozSubjektMajiteleIUpdate.Transaction = null;
            }
            catch
            {
                // A rollback failure is ignored so that the rethrow below reports the exception
                // that caused the failure.
                try
                {
                    if (transaction != null)
                    {
                        transaction.Rollback();
                    }
                }
                catch { }
                // Inserted rows already hold ids from GetNextId that the rollback discarded, so
                // their earlier ids are restored to keep them new for a retry.
                for (int i = vlozeneRadky.Count - 1; i >= 0; i--)
                {
                    vlozeneRadky[i][detailDataTable.idColumn] = puvodniId[i];
                }
                throw;
            }
            finally
            {
                CloseDbConnection();
            }
        }

        private void UlozSubjektMajiteleInsert(DtsMajitelKonfig.SubjektyRow subjekt, OleDbTransaction transaction)
        {
            // The id comes from GetNextId inside the transaction and is written back to the row
            // only after ExecuteNonQuery succeeds.
            OleDbCommand cmd = cmdUlozSubjektMajiteleInsert;

            // U subjektů majitele není moc co řešit, má přímý insert.
            int Id = GetNextId("oou_subjekt", nameof(subjekt.id), transaction);
            cmd.Parameters[nameof(subjekt.id)].Value = Id;
            // The owner and type are set only on insert; the update command does not change them.
            cmd.Parameters[nameof(subjekt.ico_majitel)].Value = subjekt.ico_majitel;
            cmd.Parameters[nameof(subjekt.id_typ_subjektu)].Value = subjekt.id_typ_subjektu;
            NaplnParametryUlozeniSubjektMajitele(cmd, subjekt);

            cmd.ExecuteNonQuery();
            subjekt.id = Id;
        }

        private void UlozSubjektMajiteleUpdate(DtsMajitelKonfig.SubjektyRow subjekt, OleDbTransaction transaction)
        {
            OleDbCommand cmd = cmdUlozSubjektMajiteleIUpdate;

            // U subjektů majitele není moc co řešit, má přímý update.
            cmd.Parameters["Original_id"].Value = subjekt.id;
            NaplnParametryUlozeniSubjektMajitele(cmd, subjekt);

            cmd.ExecuteNonQuery();
        }

        private void NaplnParametryUlozeniSubjektMajitele(OleDbCommand cmd, DtsMajitelKonfig.SubjektyRow subjekt)
        {
            // Naplnění null, hodnoty nebudou nastavene a pokud nejsou vyplněny v dataSetu, ponechají v DB null.
            cmd.Parameters[nameof(subjekt.subjekt_ico_majitel)].Value = DBNull.Value;
            cmd.Parameters["ico"].Value = DBNull.Value;
            cmd.Parameters["nazev"].Value = DBNull.Value;
            cmd.Parameters["adresa"].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_titul)].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_jmeno)].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_prijmeni)].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_nazev_txt)].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_telefon)].Value = DBNull.Value;
            cmd.Parameters[nameof(subjekt.kontakt_email)].Value = DBNull.Value;

            if (!subjekt.Issubjekt_ico_majitelNull())
            {
                cmd.Parameters[nameof(subjekt.subjekt_ico_majitel)].Value = subjekt.subjekt_ico_majitel;
            }
            
            if (!subjekt.Isico_txtNull())
            {
                // The ico, nazev and adresa parameters come from the aliased columns ico_txt,
                // nazev_txt and adresa_txt of the select.
                cmd.Parameters["ico"].Value = subjekt.ico_txt;
            }

            if (!subjekt.Isnazev_txtNull())
            {
                cmd.Parameters["nazev"].Value = subjekt.nazev_txt;
            }

            if (!subjekt.Isadresa_txtNull())
            {
                cmd.Parameters["adresa"].Value = subjekt.adresa_txt;
            }

            if (!subjekt.Iskontakt_titulNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_titul)].Value = subjekt.kontakt_titul;
            }

            if (!subjekt.Iskontakt_jmenoNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_jmeno)].Value = subjekt.kontakt_jmeno;
            }

            if (!subjekt.Iskontakt_prijmeniNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_prijmeni)].Value = subjekt.kontakt_prijmeni;
            }

            if (!subjekt.Iskontakt_nazev_txtNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_nazev_txt)].Value = subjekt.kontakt_nazev_txt;
            }

            if (!subjekt.Iskontakt_telefonNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_telefon)].Value = subjekt.kontakt_telefon;
            }

            if (!subjekt.Iskontakt_emailNull())
            {
                cmd.Parameters[nameof(subjekt.kontakt_email)].Value = subjekt.kontakt_email;
            }
        }

        private void ZapisDatumZmenySubjektuMajitele(decimal icoMajitel, OleDbTransaction transaction)
        {
            OleDbParameter paramIco = new OleDbParameter("ico_majitel", OleDbType.Decimal) { Value = icoMajitel };
            // Stores the id of the user who is logged in to the client as the author of the
            // change.
            OleDbParameter paramUser = new OleDbParameter("id_uzivatel", OleDbType.Integer) { Value = FenixClient.Instance.UserFenix.ID };

            OleDbCommand cmd = new OleDbCommand();
            cmd.CommandText = "SELECT 1 FROM oou_zmena_majitel_subjekt WHERE ico_majitel = ?";

            cmd.Connection = oleConnVyvoj;
            cmd.Transaction = transaction;
            cmd.Parameters.Add(paramIco);

            // ExecuteScalar returns null when no row matches, which selects the insert branch, so
            // each owner keeps a single change row.
            object objExist = cmd.ExecuteScalar();

            // The returned text is placed in the statement as an SQL expression, not bound as a
            // parameter, so the time comes from the database side.
            string SQLGetDate = SpolecneKlient.DbFunkce.SQLGetDate();
            if (objExist == null)
            {
                // OleDb binds ? placeholders by position, so paramIco, which is already in the
                // collection, followed by paramUser matches the column order here.
                cmd.CommandText = "INSERT INTO oou_zmena_majitel_subjekt (ico_majitel, id_uzivatel, datumcas_zmeny) VALUES (?, ?, " + SQLGetDate + " )";
                cmd.Parameters.Add(paramUser);
            }
            else
            {
                cmd.CommandText = "UPDATE oou_zmena_majitel_subjekt SET id_uzivatel = ?, datumcas_zmeny = " + SQLGetDate + " WHERE ico_majitel = ?";
                // The update needs the user first and the ico last, so the collection is rebuilt
                // in that order.
                cmd.Parameters.Clear();
                cmd.Parameters.Add(paramUser);
                cmd.Parameters.Add(paramIco);
            }

            cmd.ExecuteNonQuery();
        }

        #endregion // Save
    }
}
