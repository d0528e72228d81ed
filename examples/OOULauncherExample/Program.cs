using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Syvafen.Fenix.NamedPipesLibrary.Models;
using Syvafen.Fenix.VaultClient;

// Does the launcher's part for 079 OOU or, with "IRE" first, 014 IRE: keeps the user's verified connection (OOU
// takes a certificate-verified user, IRE a password-verified one) as a session in the vault, starts the program
// with "-nppx<port> <session> [EditaceAl|TiskAl <owner IČ> <agenda>]" and answers its pipe commands. Enter (end
// of input) asks the main window to close, unless the program has ended by itself (IRE ends at its licence
// refusal). Needs the database (db/start.sh) and a display.
static class Program
{
    static int Main(string[] args)
    {
        string app = args.FirstOrDefault() == "IRE" ? "IRE" : "OOU";
        if (app == "IRE") args = args.Skip(1).ToArray();
        string connect = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix";
        var vault = new SessionVaultClientCom();
        vault.EnsureServer();
        string session = vault.CreateSession(connect + ";Fenix User=admin;Fenix Auth=" + (app == "IRE" ? "Uspechoren" : "OsobniCertifikat"), 600, "");

        var launcherClient = new NamedPipeClient();
        launcherClient.RetrivePipeCommand += text =>
        {
            Console.WriteLine("  from " + app + ": " + text);
            return text == "MDIForm_Load" ? "Success" : "OK";
        };
        launcherClient.CreateClientIn(app, "S", -1);
        var launcherServer = new NamedPipeServer();
        launcherServer.SetName(app, "M", -1);

        string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, app == "IRE" ? "IRE.exe" : "Syvafen.Fenix.OOU.exe");
        string arguments = "-nppx5000 " + session + " " + string.Join(" ", args);
        bool mono = Type.GetType("Mono.Runtime") != null;
        Console.WriteLine("starting " + app + " " + arguments.Replace(session, "<session>"));
        var program = Process.Start(new ProcessStartInfo(mono ? "mono" : exe, mono ? "\"" + exe + "\" " + arguments : arguments) { UseShellExecute = false });

        if (args.Length == 0)
            new System.Threading.Thread(() =>
            {
                Console.ReadLine();
                if (program.HasExited) return;
                Console.WriteLine("to " + app + ": MDIForm_Unload");
                launcherServer.SendWithResponseCommand("MDIForm_Unload");
            }) { IsBackground = true }.Start();
        program.WaitForExit();
        Console.WriteLine(app + " ended with " + program.ExitCode);
        launcherClient.CancelClientPipe(true);
        return 0;
    }
}
