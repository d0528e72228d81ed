/*
 * Offers the same print and form operations as Connector to a VB6 host, but takes its
 * initialization only from the already running FenixClient.Instance. It writes a trace line to
 * FenixClient.Instance.LogFileName before each step. All state and work live in one
 * ConnectorHelper per instance. Unlike Connector, an instance whose initialization failed or never
 * ran returns from both operations without doing anything.
 */
using System;
using Syvafen.Fenix.OOU.Business;
using System.Runtime.InteropServices;
using Syvafen.Fenix.OOU.Reports;

namespace Syvafen.Fenix.OOU.Connector
{
    public sealed class ConnectorVB6 : IConnectorVB6
    {
        private readonly ConnectorHelper connectorHelper;

        public ConnectorVB6()
        {
            connectorHelper = new ConnectorHelper("OouConnector");
        }

        public bool Initialized => connectorHelper.Initialized;

        public string GConnect => connectorHelper.GConnect;

        public string AppName => connectorHelper.AppName;

        public string UserName => connectorHelper.UserName;

        public string ConnectionStringFenix => connectorHelper.ConnectionStringFenix;

        /// <summary>
        /// Must run before the operations, and it throws from InitializeVB6 when FenixClient
        /// reports no working connection.
        /// </summary>
        public void Initialize()
        {
            LogFile.LogToFile(FenixClient.Instance.LogFileName, "ConnectorVB6:Initialize", true, true);
            // Pouze na základě info v FenixClient.Instance
            connectorHelper.InitializeVB6();
        }

        /// <summary>
        /// Runs the same sequence as Connector: choose the list row, then the owner, then show the
        /// RTF report. A null row from a cancelled choice becomes an exception, and lookup errors
        /// are rewrapped with the IČ and application name.
        /// </summary>
        public void ZobrazTiskAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel)
        {
            if (Initialized)
            {
                System.Data.DataRow vsAL = null;
                try
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorVB6:ZobrazTiskAgendovehoListu", true, true);
                    vsAL = connectorHelper.VybratAgendovyList(AppName);
                }
                catch (Exception exc)
                {
                    throw new Exception(@"Nastala chyba načítání agendového listu pro IČ " + icMajitel.ToString() +
                        @" a aplikaci " + AppName + @":" + "\r\n" + exc.Message, exc);
                }

                if (vsAL != null)
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorVB6:ZobrazTiskAgendovehoListu:VybratMajitele", true, true);
                    var majitel = connectorHelper.VybratMajitele(icMajitel);
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorVB6:ZobrazTiskAgendovehoListu:UkazAgendovyListRTF", true, true);

                    Reports.Reports.UkazAgendovyListRTF(majitel, (Business.DB.DtsAgendoveListy.AgendoveListyRow)vsAL, AppName);
                }
                else
                {
                    throw new Exception($"Nepodařilo se najít žádný agendový list pro IČ {icMajitel} a aplikaci {AppName}:\r\n");
                }
            }
        }

        /// <summary>
        /// Only failures from OtevritDlgEditAL are rewrapped here, and the IČ appears only in that
        /// error text.
        /// </summary>
        public void ZobrazFormularAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel
            , bool povolitEditaci)
        {
            if (Initialized)
            {
                try
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, $"ConnectorVB6:ZobrazFormularAgendovehoListu", true, true);
                    connectorHelper.OtevritDlgEditAL(AppName);
                }
                catch (Exception exc)
                {
                    throw new Exception(@"Nastala chyba zobrazení agendového listu pro IČ " + icMajitel.ToString() +
                        @" a aplikaci " + AppName + @":" + "\r\n" + exc.Message, exc);
                }
            }
        }

    }
}
