using System.IO;
using System.IO.Pipes;
using System.Security.Principal;
using System.Text;

namespace Syvafen.Fenix.VaultServer
{
    internal static class PipeUtil
    {
        // Linux/Mono: no SID, no message-mode pipes, no cross-process named mutex
        internal static readonly bool Unix = System.Environment.OSVersion.Platform == System.PlatformID.Unix;

        // user-scope names, isti su za VB6 klijent i za server
        internal static string GetUserSid()
        {
            using var id = WindowsIdentity.GetCurrent();
            // Unix: the uid in its "Unix User" SID form (S-1-22-1-uid); Mono's Token is the uid.
            if (Unix) return "S-1-22-1-" + id.Token;
            // Falls back to "NOSID", giving one shared name when no SID is available.
            return id?.User?.Value ?? "NOSID";
        }

        internal static string PipeNameForCurrentUser()
        {
            return "Syvafen.Fenix.SessionVault." + GetUserSid();
        }

        internal static string ReadMessage(NamedPipeServerStream pipe)
        {
            using (var ms = new MemoryStream())
            {
                var buf = new byte[16 * 1024];
                // Message mode: reads until the whole message arrives, so requests larger than the
                // 16 KB buffer are joined.
                do
                {
                    int read = pipe.Read(buf, 0, buf.Length);
                    if (read <= 0) break;
                    ms.Write(buf, 0, read);
                    // Unix pipes carry bytes only: there the request ends at the line feed the client adds.
                    if (Unix && buf[read - 1] == '\n') break;
                }
                while (Unix || !pipe.IsMessageComplete);

                // The client must send UTF-8; other encodings decode wrongly.
                var text = Encoding.UTF8.GetString(ms.ToArray());
                return Unix ? text.TrimEnd('\n') : text;
            }
        }

        internal static void WriteMessage(NamedPipeServerStream pipe, string text)
        {
            var bytes = Encoding.UTF8.GetBytes(text ?? "");
            pipe.Write(bytes, 0, bytes.Length);
            pipe.Flush();
        }
    }
}
