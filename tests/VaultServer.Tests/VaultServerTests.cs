/*
 * Starts the vault server executable for each test and talks to it over its per-user named pipe in
 * its text protocol: a request of pipe-separated fields, answered by "OK|..." or "ERR|code|text",
 * which the client reads until the server closes the pipe. Field initializers run in order, so the
 * shared file lock is held before the server starts. Dispose sends SHUTDOWN, waits up to five
 * seconds for the exit, and releases the lock.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Pipes;
using System.Security.Principal;
using System.Text;
using System.Threading;
using Xunit;

// The vault server 001 as a process, spoken to in its own wire protocol the way 005 speaks it.
public class VaultServerTests : IDisposable
{
    // One vault per user: the vault tests of both projects take turns through this file lock.
    readonly FileStream turn = TakeTurn();
    readonly Process server = Start();

    static FileStream TakeTurn()
    {
        var f = new FileStream(Path.Combine(Path.GetTempPath(), "Syvafen.Fenix.Vault.tests"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
        while (true) try { f.Lock(0, 1); return f; } catch (IOException) { Thread.Sleep(100); }
    }

    static Process Start()
    {
        var p = Process.Start(new ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Syvafen.Fenix.VaultServer.exe")) { UseShellExecute = false });
        // Polls with PING up to 50 times, 100 ms apart, and stops early once an answer comes or
        // the process exits; the process is returned either way.
        for (int i = 0; i < 50 && !p.HasExited; i++) try { Send("PING"); break; } catch { Thread.Sleep(100); }
        return p;
    }

    static string Send(string request)
    {
        // The pipe name carries the user's SID; on Unix a SID-shaped string is built from the
        // current identity's Token value.
        var sid = Environment.OSVersion.Platform == PlatformID.Unix ? "S-1-22-1-" + WindowsIdentity.GetCurrent().Token : WindowsIdentity.GetCurrent().User.Value;
        using (var pipe = new NamedPipeClientStream(".", "Syvafen.Fenix.SessionVault." + sid, PipeDirection.InOut))
        {
            pipe.Connect(1000);
            // Only on Unix does the request get a trailing newline.
            var bytes = Encoding.UTF8.GetBytes(request + (Environment.OSVersion.Platform == PlatformID.Unix ? "\n" : ""));
            pipe.Write(bytes, 0, bytes.Length);
            // ReadToEnd returns when the server closes its end, so each request takes one
            // connection and one reply.
            return new StreamReader(pipe, Encoding.UTF8).ReadToEnd();
        }
    }

    public void Dispose()
    {
        Send("SHUTDOWN");
        server.WaitForExit(5000);
        turn.Dispose();
    }

    [Fact]
    public void SecondInstanceForTheSameUserLeavesAtOnce()
    {
        // A second start for the same user must exit with code 0 while the first server keeps
        // answering PING.
        var second = Start();
        Assert.True(second.WaitForExit(5000));
        Assert.Equal(0, second.ExitCode);
        Assert.Equal("OK|ALIVE", Send("PING"));
    }

    [Fact]
    public void WrongNonceIsRefusedAndKeepsTheSecret()
    {
        // Fields are percent-encoded (%7C for the pipe inside the nonce) and the secret is base64;
        // the second field of the reply is the session id.
        var id = Send("CREATE|60|n%7C1|dGFqbmU=").Split('|')[1];
        // A wrong nonce gives error 4 without consuming the secret, as the correct read that
        // follows shows.
        Assert.Equal("ERR|4|invalid nonce", Send("READ|" + id + "|n"));
        Assert.Equal("OK|dGFqbmU=", Send("READ|" + id + "|n%7C1"));
    }

    [Fact]
    public void RequestLongerThanTheReadBufferIsJoined()
    {
        // 40000 zero bytes encode to 53336 base64 characters (13334 groups of 4), which the test
        // expects to span several server reads; the reply must still end with the whole payload.
        var payload = Convert.ToBase64String(new byte[40000]);
        Assert.EndsWith("|" + payload, Send("CREATE|60|n|" + payload));
    }
}
