/*
 * Holds one session's payload, nonce and expiry; Consumed is a 0/1 flag.
 */
using System;

namespace Syvafen.Fenix.VaultServer
{
    internal sealed class SessionEntry
    {
        public DateTime ExpiresAtUtc;
        public int Consumed;
        public string PayloadBase64 = "";
        public string Nonce = "";
    }
}
