/*
 * Holds the connection state shared by Connector and ConnectorVB6 and does their work. Each of the
 * three initializers sets the connection string and Initialized and starts FenixClient, and the
 * two COM initializers also write a row to sau_logfenix. The lookup methods load all agendový list
 * or owner rows, narrow them in memory, and open a selection dialog when no single row matches; a
 * cancelled dialog yields null. OtevritDlgEditAL turns the user's permission codes from
 * FenixClient into flags on the edit dialog before showing it. None of these methods checks
 * Initialized itself.
 */
using System;
using Syvafen.Fenix.OOU.Business;
using Syvafen.Fenix.OOU.Business.DB;
using System.Linq;
using Syvafen.Fenix.SpolecneKlient;
using System.Data;
using Syvafen.Fenix.Opravneni;
using Syvafen.Fenix.OOU.UI;
using Syvafen.Fenix.OOU.UI.SpolecneKlient;
using System.Windows.Forms;
using System.Data.OleDb;

namespace Syvafen.Fenix.OOU.Connector
{
    /// <summary>
    /// Returns at most the first count characters and never throws: null, empty or count &lt;= 0
    /// give an empty string, and a count past the end gives the whole string, e.g. "abcdef".Left(3)
    /// is "abc" and "ab".Left(3) is "ab".
    /// </summary>
    static class StrExtension
    {
        public static string Left(this string str, int count)
        {
            if (string.IsNullOrEmpty(str) || count <= 0)
                return string.Empty;

            return str.Substring(0, Math.Min(count, str.Length));
        }
    }

    class ConnectorHelper
    {
        public bool Initialized { get; protected set; }
        public string GConnect { get; protected set; } = "";
        public string AppName { get; protected set; } = "";
        public string UserName { get; protected set; } = "";
        public string ConnectionStringFenix { get; protected set; } = "";
        /// <summary>
        /// Goes into the log text, the vazba_typ column and the initialization errors; both
        /// wrappers pass the same value as this default.
        /// </summary>
        public string ConnectorName { get; protected set; } = "OouConnector";

        public ConnectorHelper()
        { }

        public ConnectorHelper(string connectorName)
        {
            ConnectorName = connectorName;
        }

        /// <summary>
        /// Loads every agendový list row and filters them in memory by prefix_aplikace, which the
        /// wrappers fill with the application name. Exactly one match is returned directly and none
        /// throws. Several matches open DlgVyberAgendovyList, and if that dialog is cancelled or
        /// selects nothing the result is null.
        /// </summary>
        public DtsAgendoveListy.AgendoveListyRow VybratAgendovyList(string prefixAplikace)
        {
            DtsAgendoveListy.AgendoveListyRow agendovyListRow = null;
            var dtsAgendoveListy = new DtsAgendoveListy();
            var dtmAgendoveListy = new DtmAgendoveListy();
            var dvAgendoveListy = new DataView();

            dtmAgendoveListy.NactiAgendoveListy(dtsAgendoveListy);
            dvAgendoveListy.Table = dtsAgendoveListy.AgendoveListy;
            // Single quotes are doubled so the prefix stays one DataView literal, e.g. O'K becomes
            // 'O''K'.
            dvAgendoveListy.RowFilter = "prefix_aplikace = '" + prefixAplikace.Replace("'", "''") + "'";
            if (dvAgendoveListy.Count == 1)
            {
                agendovyListRow = (DtsAgendoveListy.AgendoveListyRow)dvAgendoveListy[0].Row;
            }
            else if (dvAgendoveListy.Count == 0)
            {
                throw new Exception("Nepodařilo se načíst žádný agendový list");
            }
            else
            {
                var dlg = new DlgVyberAgendovyList();
                dlg.SetData(prefixAplikace);
                if (dlg.ShowDialog() == DialogResult.OK && dlg.VybranyAL != null)
                {
                    agendovyListRow = (DtsAgendoveListy.AgendoveListyRow)dlg.VybranyAL;
                }
            }
            return agendovyListRow;
        }

        /// <summary>
        /// Finds the row the same way as VybratAgendovyList, but with no match or a cancelled
        /// choice it returns without showing anything or throwing.
        /// </summary>
        public void OtevritDlgEditAL(string prefixAplikace)
        {
            var dtsAgendoveListy = new DtsAgendoveListy();
            var dtmAgendoveListy = new DtmAgendoveListy();
            var dvAgendoveListy = new DataView();
            DtsAgendoveListy.AgendoveListyRow agendovyListRow = null;

            dtmAgendoveListy.NactiAgendoveListy(dtsAgendoveListy);
            dvAgendoveListy.Table = dtsAgendoveListy.AgendoveListy;
            dvAgendoveListy.RowFilter = "prefix_aplikace = '" + prefixAplikace.Replace("'", "''") + "'";
            if (dvAgendoveListy.Count > 0)
            {
                if (dvAgendoveListy.Count == 1)
                {
                    agendovyListRow = (DtsAgendoveListy.AgendoveListyRow)dvAgendoveListy[0].Row;
                }
                else if (dvAgendoveListy.Count == 0)
                {
                    throw new Exception("Nepodařilo se načíst žádný agendový list");
                }
                else
                {
                    var dlg = new DlgVyberAgendovyList();
                    dlg.SetData(prefixAplikace);
                    if (dlg.ShowDialog() == DialogResult.OK && dlg.VybranyAL != null)
                    {
                        agendovyListRow = (DtsAgendoveListy.AgendoveListyRow)dlg.VybranyAL;
                    }
                }
            }
            if (agendovyListRow != null)
            {
                var AgendovyListEdit = new DlgEditAgendovyListNew();


                // Permission 503 gives view plus full edit, and failing that, 501 gives view only.
                // Codes 504, 505 and 506 are checked separately, and each turns on view plus one
                // partial edit flag. A user holding 501 and 505 thus gets ZobrazitAL true,
                // EditovatAlVse false and EditovatAlPrijemce true.
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("503"))
                {
                    AgendovyListEdit.PriznakyAL.ZobrazitAL = true;
                    AgendovyListEdit.PriznakyAL.EditovatAlVse = true;
                }
                else if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("501"))
                {
                    AgendovyListEdit.PriznakyAL.ZobrazitAL = true;
                    AgendovyListEdit.PriznakyAL.EditovatAlVse = false;
                }

                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("504"))
                {
                    if (!AgendovyListEdit.PriznakyAL.ZobrazitAL)
                        AgendovyListEdit.PriznakyAL.ZobrazitAL = true;
                    AgendovyListEdit.PriznakyAL.EditovatAlZdroj = true;
                }
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("505"))
                {
                    if (!AgendovyListEdit.PriznakyAL.ZobrazitAL)
                        AgendovyListEdit.PriznakyAL.ZobrazitAL = true;
                    AgendovyListEdit.PriznakyAL.EditovatAlPrijemce = true;
                }
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("506"))
                {
                    if (!AgendovyListEdit.PriznakyAL.ZobrazitAL)
                        AgendovyListEdit.PriznakyAL.ZobrazitAL = true;
                    AgendovyListEdit.PriznakyAL.EditovatAlTechBezOpat = true;
                }

                // If ZobrazitAL is still false the user gets an exception instead of the dialog;
                // otherwise the dialog gets the whole loaded dataset together with the chosen row.
                if (AgendovyListEdit.PriznakyAL.ZobrazitAL)
                {
                    AgendovyListEdit.SetData(dtsAgendoveListy, (DtsAgendoveListy.AgendoveListyRow)agendovyListRow);
                    AgendovyListEdit.ShowDialog();
                }
                else
                    throw new Exception("Uživatel nemá nastavena oprávnění pro editaci/prohlížení agnedového listu!");

            }
        }

        /// <summary>
        /// Stores the caller's values first, so they stay readable even if verification fails.
        /// gConnect is converted to a .NET connection string before VerifyConnString tests it, and
        /// SqlException receives the failure text used in the error.
        /// </summary>
        public void Initialize(string gConnect, string appName, string userName)
        {
            GConnect = gConnect;
            AppName = appName;
            UserName = userName;

            //32 bitovy connection string vytvorime a zvalidujeme
            ConnectionStringFenix = SpojeniDb.GetNetConstrFromDsnConnect(gConnect);
            string SqlException = "";
            Initialized = SpojeniDb.VerifyConnString(ConnectionStringFenix, ref SqlException, false);

            if (Initialized)
            {
                // Logging runs only after FenixClient has started, and a logging failure
                // propagates out of Initialize even though Initialized is already true.
                FenixClient.Instance.StartAsComponent(ConnectionStringFenix, AppName, UserName);
                this.LogFenixEvent($"Připojena knihovna <{ConnectorName}> z počítače {Environment.MachineName}");
            }
            else
            {
                string passwordHiddenConnectString = "";
                // Skryjme heslo v connstringu
                int pos = ConnectionStringFenix.IndexOf("Password=", StringComparison.OrdinalIgnoreCase);
                if (pos >= 0)
                    passwordHiddenConnectString = ConnectionStringFenix.Left(pos) + " (heslo skryté)";

                throw new Exception($"Nastala chyba při připojování knihovny <{ConnectorName}>: {SqlException}\n\n" +
                    $"Připojovací constring:\n" + passwordHiddenConnectString);
            }
        }

        /// <summary>
        /// Takes the application name, login, connection string and connection status from an
        /// already running FenixClient.Instance instead of from parameters, and traces each value
        /// to its log file. GConnect keeps its previous value, and this path writes no sau_logfenix
        /// row.
        /// </summary>
        public void InitializeVB6()
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorHelper:InitializeVB6:FenixClient.Instance.AppName:{FenixClient.Instance.AppName}", true, true);

            AppName = FenixClient.Instance.AppName;
            LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorHelper:InitializeVB6:FenixClient.Instance.UserFenix:{(FenixClient.Instance.UserFenix == null ? "null" : FenixClient.Instance.UserFenix.Login)}", true, true);
            // A missing UserFenix gives an empty user name instead of a null reference.
            UserName = FenixClient.Instance.UserFenix == null ? "" : FenixClient.Instance.UserFenix.Login;
            ConnectionStringFenix = FenixClient.Instance.MainConnectionInfo.ConnString;
            string SqlException = "";
            Initialized = FenixClient.Instance.MainConnectionInfo.JeSpojeniOK;
            LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorHelper:InitializeVB6:Initialized:{(Initialized ? "T" : "F")}", true, true);

            if (Initialized)
            {
                FenixClient.Instance.StartAsApplication_ConnectVB6();
            }
            else
            {
                string passwordHiddenConnectString = "";
                // Skryjme heslo v connstringu
                int pos = ConnectionStringFenix.IndexOf("Password=", StringComparison.OrdinalIgnoreCase);
                if (pos >= 0)
                    passwordHiddenConnectString = ConnectionStringFenix.Left(pos) + " (heslo skryté)";

                throw new Exception($"Nastala chyba při startování aplikace <{ConnectorName}> z modulu VB6: {SqlException}\n\n" +
                    $"Připojovací constring:\n" + passwordHiddenConnectString);
            }
        }

        /// <summary>
        /// Follows the same flow as Initialize, but uses the given string unchanged and clears
        /// GConnect, and its failure message leaves out the connection string.
        /// </summary>
        public void InitializeSql(string sqlConnectionStr, string appName, string userName)
        {
            GConnect = string.Empty;
            AppName = appName;
            UserName = userName;

            ConnectionStringFenix = sqlConnectionStr;
            string SqlException = "";
            Initialized = SpojeniDb.VerifyConnString(ConnectionStringFenix, ref SqlException, false);

            if (Initialized)
            {
                FenixClient.Instance.StartAsComponent(ConnectionStringFenix, AppName, UserName);
                this.LogFenixEvent($"Připojena knihovna <{ConnectorName}> z počítače {Environment.MachineName}");
            }
            else
            {
                throw new Exception($"Nastala chyba při připojování knihovny <{ConnectorName}>: {SqlException}");
            }
        }

        /// <summary>
        /// Opens its own connection from ConnectionStringFenix and inserts one row inside a
        /// ReadCommitted transaction, taking the key from SpojeniDb.GetNextID within that same
        /// transaction.
        /// </summary>
        internal void LogFenixEvent(string description)
        {
            // Logování akce do tabulky sau_logfenix.
            OleDbTransaction tr = null;

            using (OleDbConnection cn = new OleDbConnection(ConnectionStringFenix))
            {
                try
                {
                    cn.Open();
                    tr = cn.BeginTransaction(IsolationLevel.ReadCommitted);

                    // With checked, a key beyond the int range throws OverflowException, which the
                    // catch below wraps like any other failure.
                    int idNew = checked((int)SpojeniDb.GetNextID("sau_logfenix", "klic", cn, tr));
                    using (OleDbCommand cm = new OleDbCommand("INSERT INTO sau_logfenix (klic ,popis ,uloha ,login_uziv ,info ,datum ,cas, vazba_typ) VALUES (?,?,?, ?,?,?, ?, ?)", cn, tr))
                    {
                        cm.Parameters.Add(new OleDbParameter("@klic", OleDbType.Integer)).Value = idNew;
                        // Left trims the values to 250 characters for the text, 8 for the
                        // application and 20 for the login. Because a space is appended first, an
                        // empty UserName is stored as a single space.
                        cm.Parameters.Add(new OleDbParameter("@popis", OleDbType.VarChar)).Value = description.Left(250);
                        cm.Parameters.Add(new OleDbParameter("@uloha", OleDbType.Char)).Value = this.AppName.Left(8);
                        cm.Parameters.Add(new OleDbParameter("@login_uziv", OleDbType.VarChar)).Value = (this.UserName + " ").Left(20);
                        cm.Parameters.Add(new OleDbParameter("@info", OleDbType.Char)).Value = "I";
                        cm.Parameters.Add(new OleDbParameter("@datum", OleDbType.Date)).Value = DateTime.Now;
                        cm.Parameters.Add(new OleDbParameter("@cas", OleDbType.Char)).Value = DateTime.Now.ToString("HH:mm:ss");
                        cm.Parameters.Add(new OleDbParameter("@vazba_typ", OleDbType.VarChar)).Value = this.ConnectorName;

                        cm.ExecuteNonQuery();

                        tr.Commit();
                    }
                    cn.Close();
                }
                catch (Exception exc)
                {
                    // A failing rollback is ignored so that the wrapped exception carries the
                    // original error.
                    try
                    {
                        if (tr != null)
                            tr.Rollback();
                    }
                    catch
                    {
                    }
                    throw new Exception($"Nastala chyba zaznamenávání události:\r\n" + exc.Message, exc);
                }
            }
        }

        /// <summary>
        /// For a positive IČ, the rows whose ico equals it are counted: exactly one is returned,
        /// while zero or several open the owner selection dialog. For an IČ of zero or below, the
        /// only owner row is used when exactly one exists; otherwise the dialog is shown. A
        /// cancelled dialog returns null.
        /// </summary>
        public DtsMajitelKonfig.MajitelSubjektZmenaRow VybratMajitele(double icMajitel)
        {
            DtsMajitelKonfig.MajitelSubjektZmenaRow majitelSubjektRow = null;
            DtsMajitelKonfig dtsMajitelKonfig = new DtsMajitelKonfig();
            DtmMajitelKonfig dtmMajitelKonfig = new DtmMajitelKonfig();

            dtmMajitelKonfig.NactiPrehledMajiteluSubjektu(dtsMajitelKonfig);
            if (icMajitel > 0)
            {
                int pocetRadku = 0;
                foreach (var majitelRow in dtsMajitelKonfig.MajitelSubjektZmena)
                {
                    if (majitelRow.ico == (decimal)icMajitel)
                    {
                        pocetRadku++;
                    }
                }
                if (pocetRadku == 1)
                {
                    foreach (var majitelRow in dtsMajitelKonfig.MajitelSubjektZmena)
                    {
                        if (majitelRow.ico == (decimal)icMajitel)
                        {
                            majitelSubjektRow = majitelRow;
                            break;
                        }
                    }
                }
                else
                {
                    majitelSubjektRow = ZobrazOknoProVyberMajitele();
                }
            }
            else
            {
                if (dtsMajitelKonfig.MajitelSubjektZmena.Count == 1)
                    majitelSubjektRow = (DtsMajitelKonfig.MajitelSubjektZmenaRow)dtsMajitelKonfig.MajitelSubjektZmena.Rows[0];
                else
                    majitelSubjektRow = ZobrazOknoProVyberMajitele();
            }
            return majitelSubjektRow;
        }

        /// <summary>
        /// Returns the dialog's chosen owner only when it closes with OK, and null for any other
        /// result.
        /// </summary>
        private DtsMajitelKonfig.MajitelSubjektZmenaRow ZobrazOknoProVyberMajitele()
        {
            DtsMajitelKonfig.MajitelSubjektZmenaRow majitelSubjektRow = null;

            DlgVyberMajitel dlgVyberMajitel = new DlgVyberMajitel();
            if (dlgVyberMajitel.ShowDialog() == DialogResult.OK)
            {
                majitelSubjektRow = dlgVyberMajitel.VybranyMajitel;
            }
            return majitelSubjektRow;
        }

    }

}
