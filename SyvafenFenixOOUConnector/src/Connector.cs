/*
 * Exposes the agendový list print and edit functions to COM clients through IConnector, and passes
 * all state and work to one ConnectorHelper created per instance. A caller must first run
 * Initialize, which takes a DSN-style string, or InitializeSql, which takes a ready connection
 * string. Each later operation checks initialization and throws if it failed or never ran.
 * Printing runs VybratAgendovyList, then VybratMajitele, then Reports.UkazAgendovyListRTF, while
 * the form path calls OtevritDlgEditAL. Helper errors are rewrapped with the IČ and application
 * name, with the original kept as the inner exception.
 */
using System;
using System.Runtime.InteropServices;
using Syvafen.Fenix.OOU.Business;
using Syvafen.Fenix.OOU.Business.DB;
using Syvafen.Fenix.OOU.Reports;
using Syvafen.Fenix.OOU.UI;
using Syvafen.Fenix.SpolecneKlient;
using System.Windows.Forms;
using Syvafen.Fenix.Opravneni;

namespace Syvafen.Fenix.OOU.Connector
{
    /// <summary>
    /// ClassInterfaceType.None means COM clients reach this object only through the dual IConnector
    /// interface, and the Guid and ProgId identify the class once it is registered.
    /// </summary>
    [ComVisible(true)]
    [Guid("85CD0FCD-DDAE-4177-9B24-9C3AD94FC0F0")]
    [ProgId("Syvafen.Fenix.OOU.Connector.Connector")]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class Connector : IConnector
    {
        /// <summary>
        /// The properties below only read from this helper, so they show whatever the last
        /// initializer stored.
        /// </summary>
        private readonly ConnectorHelper connectorHelper;

        public Connector()
        {
            connectorHelper = new ConnectorHelper("OouConnector");
        }

        public bool Initialized => connectorHelper.Initialized;

        public string GConnect => connectorHelper.GConnect;

        public string AppName => connectorHelper.AppName;

        public string UserName => connectorHelper.UserName;

        public string ConnectionStringFenix => connectorHelper.ConnectionStringFenix;

        public void Initialize(string gConnect, string appName, string userName)
        {
            connectorHelper.Initialize(gConnect, appName, userName);
        }
        public void InitializeSql(string sqlConnectionStr, string appName, string userName)
        {
            connectorHelper.InitializeSql(sqlConnectionStr, appName, userName);
        }

        /// <summary>
        /// The IČ comes from COM as an 8-byte double and is used only to pick the owner row in
        /// VybratMajitele and in error texts. A null row from VybratAgendovyList, as when the
        /// selection dialog is cancelled, becomes an exception here.
        /// </summary>
        public void ZobrazTiskAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel)
        {
            if (CheckInitialization())
            {
                System.Data.DataRow vsAL = null;
                try
                {
                    vsAL = connectorHelper.VybratAgendovyList(AppName);
                }
                catch (Exception exc)
                {
                    throw new Exception(@"Nastala chyba načítání agendového listu pro IČ " + icMajitel +
                        @" a aplikaci " + AppName + @":" + "\r\n" + exc.Message, exc);
                }

                if (vsAL != null)
                {
                    Reports.Reports.UkazAgendovyListRTF(connectorHelper.VybratMajitele(icMajitel), (DtsAgendoveListy.AgendoveListyRow)vsAL, AppName);
                }
                else
                {
                    throw new Exception(@"Nepodařilo se najít žádný agendový list pro IČ " + icMajitel.ToString() + @" a aplikaci " + AppName + @":" + "\r\n");
                }
            }
        }

        public void ZobrazFormularAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel
            , bool povolitEditaci)
        {
            if (CheckInitialization())
            {
                try
                {
                    connectorHelper.OtevritDlgEditAL(AppName);
                }
                catch (Exception exc)
                {
                    throw new Exception(@"Nastala chyba zobrazení agendového listu pro IČ " + icMajitel +
                        @" a aplikaci " + AppName + @":" + "\r\n" + exc.Message, exc);
                }
            }
        }

        public void EditujSpravceZpracovateleZdrojePrijemce([MarshalAs(UnmanagedType.R8)] double icMajitel)
        {
            if (CheckInitialization())
            {
                System.Windows.Forms.MessageBox.Show("Agendový list pro IČ " + icMajitel.ToString() + @" nebyl nalezen." + "\n" +
                                                       "Formulář nemůže být zobrazen.", "Ochrana osobních údajů"
                                                       , MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Throws instead of returning false, so the if-blocks in callers run only after a
        /// successful Initialize or InitializeSql; when it does return, the value is true.
        /// </summary>
        private bool CheckInitialization()
        {
            if (!Initialized)
                throw new Exception($"Knihovna OOU.Connector nebyla správně inicializována, požadovanou funkci nelze použít.");
            return Initialized;
        }
    }
}
