/*
 * Serves one named-pipe request per connection for the current user. Run takes the per-user
 * single-instance lock and then loops: it creates a pipe, waits for a client, and lets
 * HandleClient read one message. HandleClient dispatches on the first field (PING, CREATE, READ,
 * DESTROY or SHUTDOWN), works against the one shared VaultStore, and writes one reply. SHUTDOWN
 * sets _stopping, which ends the loop after that reply. Run then disposes the store and releases
 * the lock. Any exception within a pass is swallowed, and a new pipe is made on the next pass.
 */
using System;
using System.IO.Pipes;
using System.Threading;

namespace Syvafen.Fenix.VaultServer
{
    internal static class Server
    {
        private static volatile bool _stopping = false;
        private const double ShortLivedModeIdleTimeout = 10.0; // sekunde

        internal static int Run()
        {
            string pipeName;
            string mutexName;

            // A second start for the same user returns 0 at once and leaves the running instance
            // serving the pipe.
            if (!SingleInstance.AcquireForUser(out mutexName))
            {
                // Već je pokrenut za korisnika, mirno bez puštanja drugog
                return 0;
            }

            pipeName = PipeUtil.PipeNameForCurrentUser();

            // Unix: an idle instance keeps the socket listening between passes, else a client that
            // connects just as a pass ends is dropped with that pass's listener.
            using (var listener = PipeUtil.Unix ? new NamedPipeServerStream(pipeName, PipeDirection.InOut, 10) : null)
            using (var store = new VaultStore())
            {
                while (!_stopping)
                {
                    try
                    {
                        // A fresh server instance is created on each pass, with up to 10 sharing
                        // the name. Unix uses byte mode, where ReadMessage ends a request at a
                        // line feed instead of at a message boundary.
                        using (var pipe = new NamedPipeServerStream(
                            pipeName,
                            PipeDirection.InOut,
                            10,
                            PipeUtil.Unix ? PipeTransmissionMode.Byte : PipeTransmissionMode.Message,
                            PipeOptions.None,
                            64 * 1024,
                            64 * 1024))
                        {
                            pipe.WaitForConnection();
                            if (_stopping)
                                break;

                            // Requests are handled on this thread, one client at a time, before
                            // the next pipe is created.
                            HandleClient(pipe, store);
                        }
                    }
                    catch
                    {
                        // Failures in creating, waiting, reading or writing all end up here. The
                        // short pause keeps a repeating failure from spinning the loop.
                        Thread.Sleep(10);
                    }
                }
            }

            // Reached only after SHUTDOWN has set _stopping. The listener and the store are
            // already disposed by this point.
            SingleInstance.Release();
            return 0;
        }

        private static DateTime _lastActivityUtc = DateTime.UtcNow;

        private static void HandleClient(NamedPipeServerStream pipe, VaultStore store)
        {
            //ovdje hendla pozive na VB6 pipe za dohvat

            var raw = PipeUtil.ReadMessage(pipe);
            var parts = Protocol.Split(raw);

            // Split always returns at least one element, so parts[0] exists. An empty message
            // gives [""] and is rejected with code 9.
            if (parts.Length == 0 || string.IsNullOrEmpty(parts[0]))
            {
                PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, "empty request"));
                return;
            }

            string op = parts[0];

            // ping je sa VB6 strane samo liveness check koji se ne računa kao aktivnost
            if (string.Equals(op, "PING", StringComparison.OrdinalIgnoreCase))
            {
                // PING never touches the store. With the VB6 flag it answers OK|ALIVE|VB6,
                // otherwise OK|ALIVE.
                if (Program.StartedFromVB6)
                {
                    // VB6: host alive, ali ne resetaj idle
                    PipeUtil.WriteMessage(pipe, Protocol.MakeOk("ALIVE", "VB6"));
                }
                else
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeOk("ALIVE"));
                }
                return;
            }

            if (string.Equals(op, "CREATE", StringComparison.OrdinalIgnoreCase))
            {
                // The expected form is CREATE|ttl|nonce|payload, and any fields after the fourth
                // are ignored.
                if (parts.Length < 4)
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, "CREATE requires ttl|nonce|payloadBase64"));
                    return;
                }
                int ttl;
                // A non-numeric ttl becomes 30 here. Numeric values outside 1..300 are reset to 30
                // by VaultStore.Create, so "600" also gives 30 seconds.
                if (!int.TryParse(parts[1], out ttl)) ttl = 30;

                string nonce = Protocol.UnescapeFromWire(parts[2] ?? string.Empty);
                // The payload is not unescaped, because base64 text contains neither '|' nor line
                // feeds.
                string payload = parts[3] ?? string.Empty;

                string err;
                // Create returns null with err set when the payload is empty or not valid base64.
                // On success the reply echoes the payload after the new id.
                string id = store.Create(ttl, nonce, payload, out err);
                if (id == null)
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, err ?? "error"));
                    return;
                }

                // odgovor: OK|sessionId|payloadBase64
                PipeUtil.WriteMessage(pipe, Protocol.MakeOk(id, payload));
                return;
            }

            if (string.Equals(op, "READ", StringComparison.OrdinalIgnoreCase))
            {
                if (parts.Length < 3)
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, "READ requires sessionId|nonce"));
                    return;
                }
                string sid = parts[1] ?? string.Empty;
                string nonce = Protocol.UnescapeFromWire(parts[2] ?? string.Empty);

                int code;
                string err;
                // Read failure codes are 1 not found, 2 expired, 3 already consumed and 4 nonce
                // mismatch. A successful read removes the session, so reading the same id again
                // gives code 1.
                string payload = store.Read(sid, nonce, out code, out err);
                if (payload == null)
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeErr(code, err ?? "error"));
                    return;
                }

                PipeUtil.WriteMessage(pipe, Protocol.MakeOk(payload));
                return;
            }

            if (string.Equals(op, "DESTROY", StringComparison.OrdinalIgnoreCase))
            {
                if (parts.Length < 2)
                {
                    PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, "DESTROY requires sessionId"));
                    return;
                }
                string sid = parts[1] ?? string.Empty;
                // The reply is OK whether or not the id existed.
                store.Destroy(sid);
                PipeUtil.WriteMessage(pipe, Protocol.MakeOk());
                return;
            }

            if (string.Equals(op, "SHUTDOWN", StringComparison.OrdinalIgnoreCase))
            {
                PipeUtil.WriteMessage(pipe, Protocol.MakeOk());
                // The reply is sent before the flag is set. The loop stops once this pipe is
                // disposed.
                _stopping = true;
                return;
            }

            PipeUtil.WriteMessage(pipe, Protocol.MakeErr(9, "unknown op"));
        }

    }
}
