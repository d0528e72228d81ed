// Stand-in for the Ezop connector web service (ASMX, SOAP 1.1, namespace http://tempuri.org/) that the
// Ezop connector library (SyvafenFenixSSLEzop) calls for 062 SSLkonfig's connection test. It listens
// on http://127.0.0.1:port/ and knows the users (login, password, agenda, unit) it was started with:
// Logon gives a session id (or an empty one with the reason), SezZpusobDoruceni lists its ways of
// delivery for a live session, Logout ends the session.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;

namespace EzopService
{
    /// <summary>
    /// Each request's body element names the operation, and its arguments are read as child
    /// elements in the tempuri namespace, where a missing one reads as an empty string. Every
    /// operation except Logon needs a session id that an earlier Logon added to the shared set;
    /// otherwise a fault text is passed to the reply. Logon checks login, password, agenda and unit
    /// in that order and reports only the first mismatch.
    /// </summary>
    public class EzopServer
    {
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Ns = "http://tempuri.org/";
        static readonly string[][] Ways = { new[] { "P", "Pošta" }, new[] { "DS", "Datová schránka" }, new[] { "O", "Osobně" } };

        readonly Dictionary<string, string[]> users = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
        readonly HashSet<string> sessions = new HashSet<string>();
        public HttpListener Listener { get; private set; }
        public int OpenSessions { get { lock (this) return sessions.Count; } }

        /// <summary>Starts answering at http://127.0.0.1:port/ for one user (login, password, agenda, unit).</summary>
        public static EzopServer Start(int port, string login, string password, string agenda, string unit)
        {
            var server = new EzopServer();
            server.users[login] = new[] { password, agenda, unit };
            server.Listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        void Answer(HttpListenerContext context)
        {
            var request = new XmlDocument();
            request.Load(context.Request.InputStream);
            var ns = new XmlNamespaceManager(request.NameTable);
            ns.AddNamespace("s", SoapNs);
            ns.AddNamespace("e", Ns);
            var op = (XmlElement)request.SelectSingleNode("/s:Envelope/s:Body/*", ns);
            string Arg(string name) => op.SelectSingleNode("e:" + name, ns)?.InnerText ?? "";

            string fault = op.LocalName != "Logon" && !sessions.Contains(Arg("session")) ? "Neplatná relace " + Arg("session") : null;
            HttpStubServer.AnswerSoap(context, fault, w =>
            {
                w.WriteStartElement(op.LocalName + "Response", Ns);
                switch (op.LocalName)
                {
                    case "Logon":
                        string why = !users.TryGetValue(Arg("login"), out var u) ? "Neznámý uživatel " + Arg("login")
                            : u[0] != Arg("heslo") ? "Chybné heslo"
                            : !string.Equals(u[1], Arg("agenda"), StringComparison.OrdinalIgnoreCase) ? "Uživatel nemá přístup k agendě " + Arg("agenda")
                            : !string.Equals(u[2], Arg("utvar"), StringComparison.OrdinalIgnoreCase) ? "Uživatel nepatří do útvaru " + Arg("utvar") : null;
                        var id = why == null ? Guid.NewGuid().ToString("N") : "";
                        if (why == null) sessions.Add(id);
                        w.WriteElementString("LogonResult", Ns, id);
                        w.WriteElementString("popis", Ns, why ?? "");
                        break;
                    case "SezZpusobDoruceni":
                        w.WriteStartElement("SezZpusobDoruceniResult", Ns);
                        foreach (var z in Ways)
                        {
                            w.WriteStartElement("ZpusobDoruceni", Ns);
                            w.WriteElementString("Kod", Ns, z[0]);
                            w.WriteElementString("Nazev", Ns, z[1]);
                            w.WriteEndElement();
                        }
                        w.WriteEndElement();
                        break;
                    case "Logout":
                        sessions.Remove(Arg("session"));
                        break;
                }
                w.WriteEndElement();
            });
        }
    }
}
