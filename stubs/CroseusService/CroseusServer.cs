// Stand-in for the Croseus document-approval web service that the Croseus connector (Syvafen.Fenix.Croseus,
// 032 TestCroseus) calls. It listens on http://127.0.0.1:port/ and knows one user (login, password).
// POST /{operation} with <Pozadavek Login=".." Heslo="..">..</Pozadavek>, answer <Odpoved>..</Odpoved>;
// a refusal is HTTP 500 with <Chyba>text</Chyba>. Documents are kept in memory:
//   Echo               Text -> the same Text
//   ZalozitDoklad      Doklad (Typ, EID, fields, Kod*) -> EID, Stav; empty/unknown EID makes a new document
//                      (state "Založen"), a known one is updated while it is still "Založen"
//   StavDokladu        EID -> Stav, DatumUhrady
//   OdeslatKeSchvaleni EID -> Stav "Ve schvalování" (only from "Založen")
//   NastavDatumUhrady  EID, DatumUhrady;  SmazDatumUhrady EID;  PridatPrilohu EID, Nazev, Obsah (same name replaces)
// Run alone: CroseusService.exe port login password  (runs until stopped)
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace CroseusService
{
    public class CroseusServer
    {
        readonly Dictionary<string, XElement> documents = new Dictionary<string, XElement>();
        string login, password;
        public HttpListener Listener { get; private set; }

        public static CroseusServer Start(int port, string login, string password)
        {
            var server = new CroseusServer { login = login, password = password };
            server.Listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        /// <summary>A document as the service holds it (null when unknown).</summary>
        public XElement Document(string eid) { lock (this) return documents.TryGetValue(eid, out var d) ? new XElement(d) : null; }

        XElement Run(string op, XElement rq)
        {
            if (op == "Echo") return new XElement("Odpoved", new XElement("Text", (string)rq.Element("Text")));
            if (op == "ZalozitDoklad")
            {
                var input = rq.Element("Doklad");
                var eid = (string)input.Element("EID");
                if (string.IsNullOrEmpty(eid) || !documents.ContainsKey(eid))
                {
                    eid = "KDD" + (documents.Count + 1);
                    documents[eid] = new XElement("Doklad", new XElement("Stav", "Založen"), new XElement("Prilohy"));
                }
                else if ((string)documents[eid].Element("Stav") != "Založen")
                    throw new InvalidOperationException("Doklad " + eid + " je ve stavu " + (string)documents[eid].Element("Stav") + " a nelze ho měnit");
                var doc = documents[eid];
                doc.SetAttributeValue("Typ", (string)input.Attribute("Typ"));
                doc.Elements("Kod").Remove();
                foreach (var e in input.Elements().Where(e => e.Name != "EID"))
                    if (e.Name == "Kod") doc.Add(new XElement(e)); else doc.SetElementValue(e.Name, e.Value);
                return Answer(eid);
            }
            var id = (string)rq.Element("EID");
            if (id == null || !documents.TryGetValue(id, out var d)) throw new InvalidOperationException("Doklad " + id + " neexistuje");
            switch (op)
            {
                case "StavDokladu": break;
                case "OdeslatKeSchvaleni":
                    if ((string)d.Element("Stav") != "Založen") throw new InvalidOperationException("Doklad " + id + " už byl odeslán ke schválení");
                    d.SetElementValue("Stav", "Ve schvalování");
                    break;
                case "NastavDatumUhrady": d.SetElementValue("DatumUhrady", (string)rq.Element("DatumUhrady")); break;
                case "SmazDatumUhrady": d.SetElementValue("DatumUhrady", null); break;
                case "PridatPrilohu":
                    var name = (string)rq.Element("Nazev");
                    d.Element("Prilohy").Elements("Priloha").Where(p => (string)p.Attribute("Nazev") == name).Remove();
                    d.Element("Prilohy").Add(new XElement("Priloha", new XAttribute("Nazev", name), (string)rq.Element("Obsah")));
                    break;
                default: throw new InvalidOperationException("Neznámá operace " + op);
            }
            return Answer(id);
        }

        XElement Answer(string eid) =>
            new XElement("Odpoved", new XElement("EID", eid), new XElement("Stav", (string)documents[eid].Element("Stav")),
                new XElement("DatumUhrady", (string)documents[eid].Element("DatumUhrady") ?? ""));

        void Answer(HttpListenerContext context)
        {
            XElement answer;
            try
            {
                var rq = XElement.Load(context.Request.InputStream);
                if ((string)rq.Attribute("Login") != login || (string)rq.Attribute("Heslo") != password)
                    throw new UnauthorizedAccessException("Neplatné přihlášení k Croseus");
                answer = Run(context.Request.Url.AbsolutePath.Trim('/'), rq);
            }
            catch (Exception ex)
            {
                context.Response.StatusCode = 500;
                answer = new XElement("Chyba", ex.Message);
            }
            var bytes = new UTF8Encoding(false).GetBytes(answer.ToString());
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        static void Main(string[] args)
        {
            Start(int.Parse(args[0]), args[1], args[2]);
            Console.WriteLine("Croseus stand-in on http://127.0.0.1:" + args[0] + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
