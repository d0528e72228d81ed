/*
 * Exposes a COM-visible client for a per-user session vault server that is reached over a named
 * pipe. Each call first makes sure the server answers a PING, and if it doesn't, finds its
 * executable, starts it and polls until it replies. Requests are pipe-separated text lines sent
 * with Wire.SendAndReceive, and replies are split on '|', where a first field of "OK" means
 * success and any other reply carries a numeric code and a message. Two static flags in
 * ServerBootstrap record who started the server, and ReadSession and ShutdownServer use them to
 * decide when to stop it.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Pipes;
using System.Linq;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.Text;
using System.Threading;

namespace Syvafen.Fenix.VaultClient
{
    internal static class Wire
    {
        // Linux/Mono: no SID and byte-only pipes (see the vault server's PipeUtil)
        internal static readonly bool Unix = Environment.OSVersion.Platform == PlatformID.Unix;

        /// <summary>
        /// Builds a pipe name for each user by adding the caller's SID to a fixed prefix, or
        /// "NOSID" when there is none. On Unix it uses a fixed SID-like prefix plus the identity's
        /// token value instead.
        /// </summary>
        public static string PipeNameForCurrentUser()
        {
            using (var id = WindowsIdentity.GetCurrent())
            {
                if (Unix) return "Syvafen.Fenix.SessionVault.S-1-22-1-" + id.Token;
                var sid = (id != null && id.User != null) ? id.User.Value : "NOSID";
                return "Syvafen.Fenix.SessionVault." + sid;
            }
        }

        /// <summary>
        /// Keeps a field from breaking the '|' split. For example, "a|b\r\nc" becomes "a%7Cb%0Ac":
        /// pipes and newlines are encoded and carriage returns are dropped.
        /// </summary>
        public static string Escape(string s)
        {
            return (s ?? "").Replace("|", "%7C").Replace("\r", "").Replace("\n", "%0A");
        }

        /// <summary>
        /// Opens a new connection for each request, which throws if the server doesn't accept
        /// within timeoutMs. The timeout covers only the connect; reading afterwards has no
        /// timeout.
        /// </summary>
        public static string SendAndReceive(string request, int timeoutMs)
        {
            var pipeName = PipeNameForCurrentUser();
            using (var pipe = new NamedPipeClientStream(".", pipeName, PipeDirection.InOut, PipeOptions.None))
            {
                pipe.Connect(timeoutMs);
                // Unix servers read a byte stream, so a trailing newline marks the end of the
                // request there.
                var bytesOut = Encoding.UTF8.GetBytes((request ?? "") + (Unix ? "\n" : ""));
                pipe.Write(bytesOut, 0, bytesOut.Length);
                pipe.Flush();
                using (var ms = new MemoryStream())
                {
                    var buf = new byte[16 * 1024];
                    int n;
                    while ((n = pipe.Read(buf, 0, buf.Length)) > 0) ms.Write(buf, 0, n);
                    return Encoding.UTF8.GetString(ms.ToArray());
                }
            }
        }

        public static string[] Split(string text)
        {
            return (text ?? "").Split('|');
        }
    }

    internal static class ServerBootstrap
    {
        internal static bool ServerWasStartedFromVB6 { get; set; }
        internal static bool ServerWasStartedHere { get; set; }

        public static bool IsServerRunning()
        {
            // Pings with a 500 ms timeout, which also refreshes ServerWasStartedFromVB6 whenever a
            // reply arrives.
            if (TryPing(500)) return true;
            return false;
        }

        /// <summary>
        /// Returns true without side effects when the server already answers. Otherwise it starts a
        /// new process and sets ServerWasStartedHere before waiting for the server to come up.
        /// </summary>
        public static bool TryEnsureServerStarted(out string error)
        {
            error = null;

            if (TryPing(500)) return true;

            var serverExe = ResolveServerPath();
            if (string.IsNullOrEmpty(serverExe)) { error = "Syvafen.Fenix.VaultServer.exe not found"; return false; }

            try
            {
                var psi = new ProcessStartInfo
                {
                    FileName = serverExe,
                    UseShellExecute = false,
                    CreateNoWindow = true,
                    WindowStyle = ProcessWindowStyle.Hidden,
                    Arguments = "--started-by-vb6"
                };
                Process.Start(psi);
                ServerWasStartedHere = true;
            }
            catch (Exception ex)
            {
                error = "Cannot start server: " + ex.Message;
                return false;
            }

            // Even if the process did start, error is set when it doesn't answer within 2000 ms.
            if (!WaitForServer(2000)) { error = "Server did not start in time"; return false; }
            return true;
        }

        /// <summary>
        /// Any exception, such as a connect timeout, counts as not running. The VB6 flag changes
        /// only when a reply is actually received.
        /// </summary>
        private static bool TryPing(int timeoutMs)
        {
            try
            {
                var resp = Wire.Split(Wire.SendAndReceive("PING", timeoutMs));
                ServerWasStartedFromVB6 = resp.Any(p => p == "VB6");
                return resp.Length >= 1 && resp[0] == "OK";
            }
            catch { return false; }
        }

        /// <summary>
        /// Each round is a ping of up to 300 ms followed by a 100 ms sleep, so a 2000 ms budget
        /// allows roughly five attempts.
        /// </summary>
        private static bool WaitForServer(int totalTimeoutMs)
        {
            int start = Environment.TickCount;
            while (Environment.TickCount < start + totalTimeoutMs)
            {
                if (TryPing(300)) return true;
                Thread.Sleep(100);
            }
            return false;
        }
        
        /// <summary>
        /// Tries four locations in order and returns the first file that exists: the folder
        /// reported by the installed application, a fixed Program Files subfolder, this assembly's
        /// folder, and the host process's folder. It returns an empty string when none of them has
        /// the file.
        /// </summary>
        private static string ResolveServerPath()
        {
            var installDir = GetFenixInstallPath();
            if (!string.IsNullOrEmpty(installDir))
            {
                var exactPath = Path.Combine(installDir, @"Bin\NET\Syvafen.Fenix.VaultServer.exe");
                if (File.Exists(exactPath))
                {
                    return exactPath;
                }
            }

            try
            {
                var pf = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);
                var p1 = Path.Combine(pf, @"VELTETRA\Fenix\Bin\NET\Syvafen.Fenix.VaultServer.exe");
                if (File.Exists(p1)) return p1;
            }
            catch { }

            try
            {
                var dllDir = Path.GetDirectoryName(new Uri(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath);
                var p2 = Path.Combine(dllDir, "Syvafen.Fenix.VaultServer.exe");
                if (File.Exists(p2)) return p2;
            }
            catch { }

            try
            {
                var p3 = Path.Combine(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), "Syvafen.Fenix.VaultServer.exe");
                if (File.Exists(p3)) return p3;
            }
            catch { }

            return string.Empty;
        }

        /// <summary>
        /// Uses late-bound COM through the ProgID to read ApplicationFolders.TargetPath. An
        /// unregistered ProgID makes CreateInstance throw, and that lands in the outer catch, so
        /// every failure yields an empty string.
        /// </summary>
        private static string GetFenixInstallPath()
        {
            var installPath = string.Empty;
            try
            {
                dynamic fennixApp = null;
                Type appType = Type.GetTypeFromProgID("fenOApl690.cApplication");
                fennixApp = Activator.CreateInstance(appType);

                try
                {
                    installPath = fennixApp.ApplicationFolders.TargetPath;
                }
                catch
                {
                    installPath = string.Empty;
                }
                finally
                {
                    // Runs whether or not the property read fails, so the COM object is always
                    // released once it has been created.
                    Marshal.ReleaseComObject(fennixApp);
                }
            }
            catch
            {
                installPath = string.Empty;
            }

            return installPath;
        }
    }

    internal static class HResults
    {
        public const int E_FAIL = unchecked((int)0x80004005);
        /// <summary>
        /// Turns a numeric code from the server into an HRESULT for the COMException. Codes 1 to 5
        /// each have their own value; anything else, including the default 9 and the 0 that
        /// TryParse leaves after a non-numeric field, maps to E_FAIL.
        /// </summary>
        public static int MapCode(int code)
        {
            switch (code)
            {
                case 1: return unchecked((int)0x80004003);
                case 2: return unchecked((int)0x80131509);
                case 3: return unchecked((int)0x8007000D);
                case 4: return unchecked((int)0x80070057);
                case 5: return unchecked((int)0x80070005);
                default: return E_FAIL;
            }
        }
    }

    [ComVisible(true)]
    [Guid("29209C8F-D279-44D4-BC2A-1B0D62AC1A46")]
    public interface ISessionVaultClient
    {
        string CreateSession(string payloadPlainText, int ttlSeconds, string nonce);
        string ReadSession(string sessionId, string nonce);
        void DestroySession(string sessionId);
        void EnsureServer();
        void ShutdownServer();
        bool ServerWasStartedHere { get; }
        bool ServerWasStartedFromVB6 { get; }
        bool IsServerRunning { get; }
    }

    [ComVisible(true)]
    [Guid("DF98064E-DCB5-4D98-AB64-9B4561CF400A")]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class SessionVaultClientCom : ISessionVaultClient
    {
        public bool ServerWasStartedHere => ServerBootstrap.ServerWasStartedHere;
        public bool ServerWasStartedFromVB6 => ServerBootstrap.ServerWasStartedFromVB6;
        public bool IsServerRunning => ServerBootstrap.IsServerRunning();

        public void EnsureServer()
        {
            string err;
            if (!ServerBootstrap.TryEnsureServerStarted(out err)) throw new COMException(err, HResults.E_FAIL);
        }

        public string CreateSession(string payloadPlainText, int ttlSeconds, string nonce)
        {
            string err;
            if (!ServerBootstrap.TryEnsureServerStarted(out err)) throw new COMException(err, HResults.E_FAIL);

            if (payloadPlainText == null) payloadPlainText = "";
            // Clamps the lifetime: 0, negative values and 301 all become 30, while 300 is kept.
            if (ttlSeconds <= 0 || ttlSeconds > 300) ttlSeconds = 30;
            if (nonce == null) nonce = "";

            // The Base64 alphabet has no '|', so the payload can go last in the request without
            // escaping. For example, "hi" is sent as "aGk=".
            var payloadBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(payloadPlainText));
            var parts = Wire.Split(Wire.SendAndReceive("CREATE|" + ttlSeconds + "|" + Wire.Escape(nonce) + "|" + payloadBase64, 3000));

            if (parts.Length >= 1 && parts[0] == "OK")
            {
                if (parts.Length >= 2) return parts[1];
                throw new COMException("Malformed OK response", HResults.E_FAIL);
            }

            // Defaults to 9 when the reply has no code field, and falls through to E_FAIL.
            var code = 9; if (parts.Length >= 2) int.TryParse(parts[1], out code);
            throw new COMException(parts.Length >= 3 ? parts[2] : "error", HResults.MapCode(code));
        }

        public string ReadSession(string sessionId, string nonce)
        {
            if (string.IsNullOrEmpty(sessionId)) throw new COMException("sessionId empty", HResults.E_FAIL);
            string err;
            if (!ServerBootstrap.TryEnsureServerStarted(out err)) throw new COMException(err, HResults.E_FAIL);
            if (nonce == null) nonce = "";

            // Only the nonce is escaped; sessionId is inserted as given.
            var parts = Wire.Split(Wire.SendAndReceive("READ|" + sessionId + "|" + Wire.Escape(nonce), 3000));
            if (parts.Length >= 1 && parts[0] == "OK")
            {
                if (parts.Length >= 2)
                {
                    var payloadBase64 = parts[1];
                    // The payload is decoded before any shutdown, so a malformed Base64 field
                    // throws and the server keeps running.
                    var bytes = Convert.FromBase64String(payloadBase64);

                    // Stops the server after a successful read when this client started it or it
                    // reports "VB6". A failed shutdown doesn't affect the returned payload.
                    if (ServerWasStartedHere || ServerWasStartedFromVB6)
                    {
                        try { ShutdownServer(); } catch { /* best effort */ }
                    }

                    return Encoding.UTF8.GetString(bytes);
                }
                throw new COMException("Malformed OK response", HResults.E_FAIL);
            }

            var code = 9; if (parts.Length >= 2) int.TryParse(parts[1], out code);
            throw new COMException(parts.Length >= 3 ? parts[2] : "error", HResults.MapCode(code));
        }

        public void DestroySession(string sessionId)
        {
            if (string.IsNullOrEmpty(sessionId)) throw new COMException("sessionId empty", HResults.E_FAIL);
            string err;
            if (!ServerBootstrap.TryEnsureServerStarted(out err)) throw new COMException(err, HResults.E_FAIL);

            var parts = Wire.Split(Wire.SendAndReceive("DESTROY|" + sessionId, 2000));
            if (parts.Length >= 1 && parts[0] == "OK") return;

            var code = 9; if (parts.Length >= 2) int.TryParse(parts[1], out code);
            throw new COMException(parts.Length >= 3 ? parts[2] : "error", HResults.MapCode(code));
        }

        /// <summary>
        /// Checking the server first avoids a connect timeout when it is already gone. The flag is
        /// cleared either way, so a later call will start a new server.
        /// </summary>
        public void ShutdownServer()
        {
            if (!ServerBootstrap.IsServerRunning())
            {
                ServerBootstrap.ServerWasStartedHere = false;
                return;
            }

            var parts = Wire.Split(Wire.SendAndReceive("SHUTDOWN", 2000));
            // Success here requires the reply to be exactly "OK"; a reply with extra fields is
            // treated as an error.
            if (parts.Length == 1 && parts[0] == "OK")
            {
                ServerBootstrap.ServerWasStartedHere = false;
                return;
            }

            var code = 9; if (parts.Length >= 2) int.TryParse(parts[1], out code);
            throw new COMException(parts.Length >= 3 ? parts[2] : "error", HResults.MapCode(code));
        }
    }
}
