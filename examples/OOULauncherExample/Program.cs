using System;
using System.Diagnostics;
using System.IO;
using Syvafen.Fenix.NamedPipesLibrary.Models;
using Syvafen.Fenix.VaultClient;

// Does the launcher's part for 079 OOU: keeps the user's verified connection as a session in the vault, starts
// the program with "-nppx<port> <session> [EditaceAl|TiskAl <owner IČ> <agenda>]" and answers its pipe commands.
// Enter (end of input) asks the main window to close. Needs the database (db/start.sh) and a display.
static class Program
{
    static int Main(string[] args)
    {
        string connect = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix";
        var vault = new SessionVaultClientCom();
        vault.EnsureServer();
        string session = vault.CreateSession(connect + ";Fenix User=admin;Fenix Auth=OsobniCertifikat", 600, "");

        var launcherClient = new NamedPipeClient();
        launcherClient.RetrivePipeCommand += text =>
        {
            Console.WriteLine("  from OOU: " + text);
            return text == "MDIForm_Load" ? "Success" : "OK";
        };
        launcherClient.CreateClientIn("OOU", "S", -1);
        var launcherServer = new NamedPipeServer();
        launcherServer.SetName("OOU", "M", -1);

        string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Syvafen.Fenix.OOU.exe");
        string arguments = "-nppx5000 " + session + " " + string.Join(" ", args);
        bool mono = Type.GetType("Mono.Runtime") != null;
        Console.WriteLine("starting OOU " + arguments.Replace(session, "<session>"));
        var oou = Process.Start(new ProcessStartInfo(mono ? "mono" : exe, mono ? "\"" + exe + "\" " + arguments : arguments) { UseShellExecute = false });

        if (args.Length == 0)
        {
            Console.ReadLine();
            Console.WriteLine("to OOU: MDIForm_Unload");
            launcherServer.SendWithResponseCommand("MDIForm_Unload");
        }
        oou.WaitForExit();
        Console.WriteLine("OOU ended with " + oou.ExitCode);
        launcherClient.CancelClientPipe(true);
        return 0;
    }
}
