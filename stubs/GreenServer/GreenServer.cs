// Stand-in for the Helios Green application server that Syvafen.Fenix.GreenConnector (015 Fenix2GreenSynchro)
// synchronises with. It listens on http://127.0.0.1:port/ and serves one database profile to one user
// (HTTP Basic). Per agenda (Organizace, KnihaPredpisu, Predpis, PlatebniKalendar, Zaloha, ...) it keeps the
// records it is sent, in memory:
//   GET  /{profile}/{agenda}[?Field=value&...]  -> <Zaznamy><Zaznam Cislo="n"><Field>value</Field>...</Zaznam></Zaznamy>
//   POST /{profile}/{agenda}  <Zaznam [Cislo="n"]>...</Zaznam>  -> the stored record; with a known Cislo the
//        fields sent replace those stored (the rest stay), otherwise a new record gets the next number.
// Wrong user or password: 401; unknown profile: 404.
// Run alone: GreenServer.exe port login password profile  (runs until stopped)
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace GreenServer
{
    public class GreenServer
    {
        readonly Dictionary<string, List<XElement>> agendas = new Dictionary<string, List<XElement>>(StringComparer.OrdinalIgnoreCase);
        string auth, profile;
        public HttpListener Listener { get; private set; }

        public static GreenServer Start(int port, string login, string password, string profile)
        {
            var server = new GreenServer { auth = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(login + ":" + password)), profile = profile };
            server.Listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        /// <summary>The records of an agenda as stored (for a look from outside, as a Green user would).</summary>
        public List<XElement> Records(string agenda) { lock (this) return Agenda(agenda).Select(z => new XElement(z)).ToList(); }

        /// <summary>Stores a record as a Green user would enter it (a payment, a calendar, a prescription from enforcement).</summary>
        public XElement Enter(string agenda, XElement record) { lock (this) return Store(agenda, record); }

        List<XElement> Agenda(string name)
        {
            if (!agendas.TryGetValue(name, out var list)) agendas[name] = list = new List<XElement>();
            return list;
        }

        XElement Store(string agenda, XElement record)
        {
            var list = Agenda(agenda);
            var stored = list.FirstOrDefault(z => (string)z.Attribute("Cislo") == (string)record.Attribute("Cislo"));
            if (stored == null)
            {
                stored = new XElement("Zaznam", new XAttribute("Cislo", list.Count == 0 ? 1 : list.Max(z => (int)z.Attribute("Cislo")) + 1));
                list.Add(stored);
            }
            foreach (var field in record.Elements()) stored.SetElementValue(field.Name, field.Value);
            return new XElement(stored);
        }

        void Answer(HttpListenerContext context)
        {
            var rq = context.Request;
            var parts = rq.Url.AbsolutePath.Trim('/').Split('/');
            XElement answer;
            if (rq.Headers["Authorization"] != auth) { context.Response.StatusCode = 401; answer = new XElement("Chyba", "Neplatné jméno nebo heslo"); }
            else if (parts.Length != 2 || Uri.UnescapeDataString(parts[0]) != profile) { context.Response.StatusCode = 404; answer = new XElement("Chyba", "Neznámý profil nebo agenda " + rq.Url.AbsolutePath); }
            else if (rq.HttpMethod == "POST")
                answer = Store(parts[1], XElement.Load(rq.InputStream));
            else
            {
                var filter = rq.QueryString;
                answer = new XElement("Zaznamy", Agenda(parts[1]).Where(z => filter.AllKeys.All(k =>
                    (k == "Cislo" ? (string)z.Attribute("Cislo") : (string)z.Element(k)) == filter[k])));
            }
            var bytes = new UTF8Encoding(false).GetBytes(answer.ToString());
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        static void Main(string[] args)
        {
            Start(int.Parse(args[0]), args[1], args[2], args[3]);
            Console.WriteLine("Green stand-in on http://127.0.0.1:" + args[0] + "/" + args[3] + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
