// Shared by the stand-in servers in stubs/ (linked into each): an HttpListener that hands each request, one at a time, to the server.
using System;
using System.Net;
using System.Threading;

static class HttpStubServer
{
    /// <summary>Starts listening at the prefix; each request is answered on a background thread under a lock on the server, and its connection closed.</summary>
    public static HttpListener Listen(string prefix, object server, Action<HttpListenerContext> answer)
    {
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        new Thread(() =>
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { break; }
                catch (ObjectDisposedException) { break; }
                // no connection outlives its request, so a client never reuses one from a stopped server
                context.Response.KeepAlive = false;
                lock (server) answer(context);
            }
        }) { IsBackground = true }.Start();
        return listener;
    }
}
