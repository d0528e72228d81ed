/*
 * Tests the COM session vault client: a secret stored with CreateSession comes back from
 * ReadSession once within its TTL, and failed reads surface as COMException carrying distinct
 * error codes. Each test instance first takes an exclusive lock on a shared temp file, so these
 * tests and the vault server tests never use the per-user vault at the same time. Dispose shuts
 * the server down and only then releases the lock.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using Syvafen.Fenix.VaultClient;
using Xunit;

// The host's calls on 005; the client starts the vault server 001 itself.
public class SessionVaultClientTests : IDisposable
{
    readonly ISessionVaultClient vault = new SessionVaultClientCom();
    // One vault per user: the vault tests of both projects take turns through this file lock.
    readonly FileStream turn = TakeTurn();

    /// <summary>
    /// FileShare.ReadWrite lets every contender open the file; the exclusion comes from locking
    /// byte 0, which throws IOException while another holder has it, so the loop retries every 100
    /// ms until it is free.
    /// </summary>
    internal static FileStream TakeTurn()
    {
        var f = new FileStream(Path.Combine(Path.GetTempPath(), "Syvafen.Fenix.Vault.tests"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
        while (true) try { f.Lock(0, 1); return f; } catch (IOException) { Thread.Sleep(100); }
    }

    public void Dispose()
    {
        // Shutting down before releasing the lock means the next holder never inherits a running
        // server.
        vault.ShutdownServer();
        turn.Dispose();
    }

    /// <summary>
    /// Returns the HRESULT of the COMException that the call is required to throw.
    /// </summary>
    static int ErrorOf(Action call) => Assert.Throws<COMException>(call).ErrorCode;

    [Fact]
    public void SecretIsReadBackOnceOnly()
    {
        // The secret holds a pipe, CRLF and non-ASCII characters, and the nonce a pipe, to show
        // they survive the round trip unchanged.
        var id = vault.CreateSession("heslo|tajne\r\nřádek", 60, "n|1");
        Assert.Equal("heslo|tajne\r\nřádek", vault.ReadSession(id, "n|1"));
        // The first read consumed the session, so a second read with the same nonce must fail.
        Assert.Equal(unchecked((int)0x80004003), ErrorOf(() => vault.ReadSession(id, "n|1")));
    }

    [Fact]
    public void SessionExpiresAfterItsTtl()
    {
        var id = vault.CreateSession("tajne", 1, "n");
        Thread.Sleep(1500);
        // With a 1 s TTL and a 1.5 s wait, the read fails with a different code than a consumed
        // session gives.
        Assert.Equal(unchecked((int)0x80131509), ErrorOf(() => vault.ReadSession(id, "n")));
    }

    [Fact]
    public void DestroyedSessionIsGone()
    {
        var id = vault.CreateSession("tajne", 60, "n");
        vault.DestroySession(id);
        Assert.Equal(unchecked((int)0x80004003), ErrorOf(() => vault.ReadSession(id, "n")));
    }

    [Fact]
    public void EnsureStartsTheServerAndShutdownStopsIt()
    {
        vault.ShutdownServer();
        Assert.False(vault.IsServerRunning);
        vault.EnsureServer();
        Assert.True(vault.IsServerRunning);
        Assert.True(vault.ServerWasStartedHere);
        Assert.True(vault.ServerWasStartedFromVB6);
        vault.ShutdownServer();
        Assert.False(vault.IsServerRunning);
        Assert.False(vault.ServerWasStartedHere);
    }

    [Fact]
    public void TtlOutOfRangeBecomesThirtySeconds()
    {
        var id = vault.CreateSession("tajne", -5, "n");
        Thread.Sleep(1100);
        // The secret is still readable after 1.1 s, so the negative TTL was neither taken as
        // immediate expiry nor as one second.
        Assert.Equal("tajne", vault.ReadSession(id, "n"));
    }
}
