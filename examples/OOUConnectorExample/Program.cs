using System;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Connector;

// Does the legacy host's part for 045: creates the COM class by its ProgId, initialises it the two ways a
// VB6 module does (ODBC connect string, ready OLE DB string) and calls its jobs. The dialogs the jobs open are
// closed after a moment, as a user would, and their titles printed. Needs the database (db/start.sh) and a
// display (xvfb-run).
static class Program
{
    [STAThread]
    static int Main()
    {
        var zavirac = new Timer { Interval = 2000 };
        zavirac.Tick += (s, e) =>
        {
            foreach (Form f in Application.OpenForms)
            {
                Console.WriteLine("  okno: " + f.Text);
                f.Close();
                break;
            }
        };
        zavirac.Start();

        var oou = (IConnector)ComActivator.CreateObject("Syvafen.Fenix.OOU.Connector.Connector");
        Console.WriteLine("Initialized before Initialize: " + oou.Initialized);
        oou.Initialize("ODBC;SERVER=(local);DATABASE=fenix;UID=fenix;PWD=fenix", "VOL", "admin");
        Console.WriteLine("Initialize: " + oou.Initialized + " app=" + oou.AppName + " user=" + oou.UserName);
        Console.WriteLine("ConnectionStringFenix: " + oou.ConnectionStringFenix.Replace("Password=fenix", "Password=***"));

        oou.InitializeSql("Provider=SQLOLEDB.1;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix", "VOL", "admin");
        Console.WriteLine("InitializeSql: " + oou.Initialized + " GConnect='" + oou.GConnect + "'");

        Console.WriteLine("ZobrazFormularAgendovehoListu(78000000):");
        oou.ZobrazFormularAgendovehoListu(78000000, true);
        Console.WriteLine("EditujSpravceZpracovateleZdrojePrijemce(78000000):");
        oou.EditujSpravceZpracovateleZdrojePrijemce(78000000);

        try
        {
            oou.InitializeSql("Provider=SQLOLEDB.1;Data Source=(local);Initial Catalog=neni;User ID=fenix;Password=fenix", "VOL", "admin");
        }
        catch (Exception ex)
        {
            Console.WriteLine("InitializeSql to a missing database: " + ex.Message.Split('\n')[0]);
        }
        return 0;
    }
}
