// Shared by the stand-in servers in stubs/ (linked into each): an HttpListener that hands each request, one at a time, to the server.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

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

    /// <summary>
    /// Answers with a SOAP envelope: a client fault (status 500) when fault is given, else the body
    /// the writer fills; the connection is closed after it.
    /// </summary>
    public static void AnswerSoap(HttpListenerContext context, string fault, Action<XmlWriter> body)
    {
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        using (var ms = new MemoryStream())
        {
            var w = XmlWriter.Create(ms, new XmlWriterSettings { Encoding = new UTF8Encoding(false) });
            w.WriteStartElement("s", "Envelope", SoapNs);
            w.WriteStartElement("s", "Body", SoapNs);
            if (fault != null)
            {
                w.WriteStartElement("s", "Fault", SoapNs);
                w.WriteElementString("faultcode", "s:Client");
                w.WriteElementString("faultstring", fault);
                w.WriteEndElement();
                context.Response.StatusCode = 500;
            }
            else body(w);
            w.WriteEndElement();
            w.WriteEndElement();
            w.Flush();
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = ms.Length;
            ms.Position = 0;
            ms.CopyTo(context.Response.OutputStream);
        }
        context.Response.Close();
    }
}
