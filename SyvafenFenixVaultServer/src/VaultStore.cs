/*
 * Keeps one-time sessions in memory under random ids. Create checks and stores a base64 payload
 * together with a nonce and an expiry. Read returns it once, to a caller with the matching nonce,
 * and removes it. Destroy drops a session early. A timer sweeps out expired entries every minute,
 * and Dispose stops the timer and empties the map.
 */
using System;
using System.Collections.Concurrent;
using System.Threading;

namespace Syvafen.Fenix.VaultServer
{
    internal sealed class VaultStore : IDisposable
    {
        private readonly ConcurrentDictionary<string, SessionEntry> _sessions
            = new ConcurrentDictionary<string, SessionEntry>(StringComparer.Ordinal);

        private readonly Timer _gcTimer;

        internal VaultStore()
        {
            // The callback runs on a thread-pool thread while requests are being served, which is
            // why the map is a concurrent one. The first sweep runs one minute after construction.
            _gcTimer = new Timer(
                _ => CleanupExpired(),
                null,
                TimeSpan.FromMinutes(1),
                TimeSpan.FromMinutes(1));
        }

        internal string Create(int ttlSeconds, string nonce, string payloadBase64, out string error)
        {
            error = null;

            // A ttl outside 1..300 becomes 30, so 0 and 301 both give 30 seconds, while 300 stays
            // 300.
            if (ttlSeconds <= 0 || ttlSeconds > 300)
                ttlSeconds = 30;

            if (string.IsNullOrEmpty(payloadBase64))
            {
                error = "payload empty";
                return null;
            }

            try
            {
                // samo validacija
                Convert.FromBase64String(payloadBase64);
            }
            catch
            {
                error = "payload not base64";
                return null;
            }

            // The "N" format gives 32 hex digits with no hyphens.
            var id = Guid.NewGuid().ToString("N");
            var entry = new SessionEntry
            {
                PayloadBase64 = payloadBase64,
                Nonce = nonce ?? "",
                ExpiresAtUtc = DateTime.UtcNow.AddSeconds(ttlSeconds),
                Consumed = 0
            };

            _sessions[id] = entry;
            return id;
        }

        internal string Read(string sessionId, string nonce, out int errorCode, out string error)
        {
            errorCode = 0;
            error = null;

            SessionEntry entry;
            if (!_sessions.TryGetValue(sessionId ?? "", out entry))
            {
                errorCode = 1;
                error = "not found";
                return null;
            }

            // expired?
            if (DateTime.UtcNow > entry.ExpiresAtUtc)
            {
                // An expired entry is removed as soon as it is read, so a retry reports code 1
                // rather than 2.
                SessionEntry junk;
                _sessions.TryRemove(sessionId ?? "", out junk);
                errorCode = 2;
                error = "expired";
                return null;
            }

            // enforce nonce
            if (!string.Equals(entry.Nonce ?? "", nonce ?? "", StringComparison.Ordinal))
            {
                // vraćamo drugi kod
                errorCode = 4;
                // A wrong nonce leaves the entry in place and unconsumed, because this check runs
                // before the consume step. A later READ with the right nonce still succeeds.
                error = "invalid nonce";
                return null;
            }

            // consume once
            if (Interlocked.Exchange(ref entry.Consumed, 1) == 1)
            {
                // Exchange sets the flag and returns its old value, so only the first of several
                // concurrent readers sees 0. Every later reader gets code 3.
                SessionEntry junk;
                _sessions.TryRemove(sessionId ?? "", out junk);
                errorCode = 3;
                error = "already consumed";
                return null;
            }

            SessionEntry remove;
            // The winning reader removes the entry, so the payload can be handed out only once.
            _sessions.TryRemove(sessionId ?? "", out remove);

            return entry.PayloadBase64;
        }

        internal void Destroy(string sessionId)
        {
            SessionEntry junk;
            _sessions.TryRemove(sessionId ?? "", out junk);
        }

        private void CleanupExpired()
        {
            var now = DateTime.UtcNow;
            foreach (var kv in _sessions)
            {
                // Removing entries while enumerating is allowed on a ConcurrentDictionary, and an
                // entry added during the sweep may or may not be visited.
                if (now > kv.Value.ExpiresAtUtc)
                {
                    SessionEntry junk;
                    _sessions.TryRemove(kv.Key, out junk);
                }
            }
        }

        public void Dispose()
        {
            try { _gcTimer?.Dispose(); } catch { }
            _sessions.Clear();
        }
    }
}
