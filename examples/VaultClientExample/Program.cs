using System;
using System.Runtime.InteropServices;
using Syvafen.Fenix.VaultClient;

// Does the legacy host's part for 005: creates the COM class by its ProgId, stores a secret, reads it
// back once, destroys a session, asks the server's status and shuts it down.
static class Program
{
    static int Main()
    {
        var vault = (ISessionVaultClient)ComActivator.CreateObject("Syvafen.Fenix.VaultClient.SessionVaultClientCom");
        Console.WriteLine("IsServerRunning: " + vault.IsServerRunning);
        vault.EnsureServer();
        Console.WriteLine("EnsureServer: started here=" + vault.ServerWasStartedHere + " by VB6=" + vault.ServerWasStartedFromVB6 + " running=" + vault.IsServerRunning);

        var id = vault.CreateSession("heslo|tajne", 60, "n1");
        Console.WriteLine("CreateSession: " + id);
        Console.WriteLine("ReadSession: " + vault.ReadSession(id, "n1"));
        Console.WriteLine("IsServerRunning after read: " + vault.IsServerRunning);

        id = vault.CreateSession("druhe", 60, "n2");
        vault.DestroySession(id);
        try { vault.ReadSession(id, "n2"); }
        catch (COMException ex) { Console.WriteLine("ReadSession after DestroySession: " + ex.Message + " 0x" + ex.ErrorCode.ToString("X8")); }

        vault.ShutdownServer();
        Console.WriteLine("ShutdownServer: running=" + vault.IsServerRunning);
        return 0;
    }
}
