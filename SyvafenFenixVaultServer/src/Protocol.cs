/*
 * Builds the pipe protocol's pipe-delimited replies ("OK", "OK|a|b" or "ERR|code|message"), splits
 * requests on '|', and escapes free text so that it cannot break a message into extra fields.
 */
using System;

namespace Syvafen.Fenix.VaultServer
{
    internal static class Protocol
    {
        internal static string MakeOk(params string[] parts)
        {
            if (parts == null || parts.Length == 0)
                return "OK";
            return "OK|" + string.Join("|", parts);
        }

        internal static string MakeErr(int code, string message)
        {
            return "ERR|" + code + "|" + (message ?? "");
        }

        internal static string[] Split(string text)
        {
            return (text ?? "").Split('|');
        }

        /// <summary>
        /// Carriage returns are dropped rather than escaped, so "a\r\nb" becomes "a%0Ab" and comes
        /// back as "a\nb".
        /// </summary>
        internal static string EscapeForWire(string s)
        {
            return (s ?? "").Replace("|", "%7C").Replace("\r", "").Replace("\n", "%0A");
        }

        internal static string UnescapeFromWire(string s)
        {
            if (s == null) return "";
            return s.Replace("%7C", "|").Replace("%0A", "\n");
        }
    }
}
