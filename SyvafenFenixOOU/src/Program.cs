/*
 * Startup entry point: after enabling visual styles and logging the start, it lets
 * FenixClient.Instance process the command-line arguments, then picks one of three modes from its
 * flags. In the two VB6 modes, a ConnectorVB6 is initialized and shows or prints the agenda list
 * for IcoMajitele, then the named session is opened and closed. Otherwise the main form runs in a
 * message loop.
 */
using System;
using System.Windows.Forms;

using Syvafen.Fenix.NamedPipesLibrary;
using Syvafen.Fenix.OOU.Business;
using Syvafen.Fenix.OOU.Connector;

namespace Syvafen.Fenix.OOU
{
    static class Program
    {
        /// <summary>
        /// Hlavní vstupní bod aplikace
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            // Both calls must come before any window is created, because
            // SetCompatibleTextRenderingDefault throws once a form exists.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            LogFile.LogStartToFile();
            // If this returns false, Main ends here and nothing further is logged or shown.
            if (FenixClient.Instance.StartAsApplication_Pripojeni(args))
            {
                LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:StartAsApplication_Pripojeni", true, true);
                // The show flag is checked first, so it wins when both VB6 flags are set.
                if (FenixClient.Instance.IsShowAlFromVB6)
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:IsShowAlFromVB6", true, true);
                    var connector = new ConnectorVB6();
                    connector.Initialize();
                    connector.ZobrazFormularAgendovehoListu(FenixClient.Instance.IcoMajitele, true);
                    // Logs "T" or "F" for whether a session exists after the form call returns.
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:IsShowAlFromVB6:SessionExists:" + (Syvafen.Fenix.SpolecneKlient.Starter.QuietConnectionArguments.SessionExists() ? "T" : "F"), true, true);
                    // With an empty or null SessionName, the open/close step is skipped.
                    if (!String.IsNullOrEmpty(FenixClient.Instance.SessionName))
                    {
                        var ssp = new Syvafen.Fenix.SpolecneKlient.Starter.SessionStartProperties();
                        ssp.OpenSession(FenixClient.Instance.SessionName);
                        ssp.CloseSession();
                        LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:IsShowAlFromVB6:SessionUzavřena.", true, true);
                    }
                }
                else if (FenixClient.Instance.IsPrintAlFromVB6)
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:IsPrintAlFromVB6", true, true);
                    var connector = new ConnectorVB6();
                    connector.Initialize();
                    connector.ZobrazTiskAgendovehoListu(FenixClient.Instance.IcoMajitele);
                    if (!String.IsNullOrEmpty(FenixClient.Instance.SessionName))
                    {
                        var ssp = new Syvafen.Fenix.SpolecneKlient.Starter.SessionStartProperties();
                        ssp.OpenSession(FenixClient.Instance.SessionName);
                        ssp.CloseSession();
                        LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:IsPrintAlFromVB6:SessionUzavřena.", true, true);
                    }
                }
                else
                {
                    LogFile.LogToFile(FenixClient.Instance.LogFileName, "Main:Else", true, true);
                    // Only this branch starts a message loop, and Main returns after FrmMain
                    // closes.
                    Application.Run(new FrmMain());
                }
            }
        }
    }
}
