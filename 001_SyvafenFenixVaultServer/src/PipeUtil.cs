using System.IO;
using System.IO.Pipes;
using System.Security.Principal;
using System.Text;

namespace Syvafen.Fenix.VaultServer
{
    internal static class PipeUtil
    {
        // user-scope names, isti su za VB6 klijent i za server
        internal static string GetUserSid()
        {
            using var id = WindowsIdentity.GetCurrent();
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
                }
                while (!pipe.IsMessageComplete);

                // The client must send UTF-8; other encodings decode wrongly.
                return Encoding.UTF8.GetString(ms.ToArray());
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
