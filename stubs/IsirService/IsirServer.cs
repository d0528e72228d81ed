// Stand-in for the insolvency register's SOAP services (ISIR) on 127.0.0.1: the check service
// (getIsirWsCuzkData: proceedings of a person by IC, birth number, case number or name and birth date) and the public
// event feed IsirPub001 (getIsirPub0012: the events from a given id on). It answers from its data file
// (isir-data.xml beside the program: <rizeni> records and <udalost> events whose text is the event note).
// Start: IsirService [port] [data file]; both services answer on every path of the port.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace IsirService
{
    public class IsirServer
    {
        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        private static readonly XNamespace Cuzk = "http://isirws.cca.cz/types/";
        private static readonly XNamespace Pub = "urn:IsirPub001/types";
        private const int DavkaUdalosti = 100;
        private readonly HttpListener listener;
        private readonly XElement data;

        public IsirServer(int port, string dataFile)
        {
            data = XElement.Load(dataFile);
            listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", this, Answer);
        }

        public void Stop() => listener.Close();

        private void Answer(HttpListenerContext ctx)
        {
            try
            {
                XElement request;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) request = XElement.Parse(r.ReadToEnd());
                var operation = request.Element(Soap + "Body").Elements().First();
                var body = operation.Name.LocalName == "getIsirPub0012" ? Udalosti(operation) : Rizeni(operation);
                var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", body));
                var bytes = Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting));
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            catch (Exception ex)
            {
                ctx.Response.StatusCode = 500;
                var bytes = Encoding.UTF8.GetBytes(ex.Message);
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            ctx.Response.Close();
        }

        private static string Hodnota(XElement e, string name) => ((string)e.Elements().FirstOrDefault(x => x.Name.LocalName == name) ?? "").Trim();

        /// <summary>Proceedings whose debtor matches the IC, the birth number, the case number (kind and year when given), or the name (and birth date when given).</summary>
        private XElement Rizeni(XElement dotaz)
        {
            string ic = Hodnota(dotaz, "ic"), rc = Hodnota(dotaz, "rc").Replace("/", ""), nazev = Hodnota(dotaz, "nazevOsoby"), jmeno = Hodnota(dotaz, "jmeno"), narozeni = Hodnota(dotaz, "datumNarozeni");
            string druhVec = Hodnota(dotaz, "druhVec"), bcVec = Hodnota(dotaz, "bcVec"), rocnik = Hodnota(dotaz, "rocnik");
            var nalezene = data.Elements("rizeni").Where(z =>
                ic != "" ? (string)z.Attribute("ic") == ic :
                rc != "" ? ((string)z.Attribute("rc") ?? "").Replace("/", "") == rc :
                bcVec != "" ? (string)z.Attribute("bcVec") == bcVec && (druhVec == "" || string.Equals((string)z.Attribute("druhVec"), druhVec, StringComparison.OrdinalIgnoreCase))
                    && (rocnik == "" || (string)z.Attribute("rocnik") == rocnik) :
                nazev != "" && string.Equals((string)z.Attribute("nazevOsoby"), nazev, StringComparison.CurrentCultureIgnoreCase)
                    && (jmeno == "" || string.Equals((string)z.Attribute("jmeno"), jmeno, StringComparison.CurrentCultureIgnoreCase))
                    && (narozeni == "" || (string)z.Attribute("datumNarozeni") == narozeni)).ToList();
            var odpoved = new XElement(Cuzk + "getIsirWsCuzkDataResponse", new XAttribute(XNamespace.Xmlns + "t", Cuzk));
            string[] poradi = { "ic", "rc", "cisloSenatu", "druhVec", "bcVec", "rocnik", "nazevOrganizace", "datumNarozeni", "titulPred", "titulZa", "jmeno", "nazevOsoby",
                                "druhAdresy", "mesto", "ulice", "cisloPopisne", "okres", "zeme", "psc", "druhStavKonkursu", "urlDetailRizeni" };
            foreach (var z in nalezene)
                odpoved.Add(new XElement("data", poradi.Where(p => z.Attribute(p) != null).Select(p => new XElement(p, (string)z.Attribute(p)))));
            odpoved.Add(new XElement("stav", new XElement("pocetVysledku", nalezene.Count),
                new XElement("casSynchronizace", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))));
            return odpoved;
        }

        /// <summary>The events from the given id on, at most one batch.</summary>
        private XElement Udalosti(XElement dotaz)
        {
            long od = long.Parse(Hodnota(dotaz, "long_1"), CultureInfo.InvariantCulture);
            var odpoved = new XElement(Pub + "getIsirPub0012Response");
            foreach (var u in data.Elements("udalost").Where(u => (long)u.Attribute("id") >= od).OrderBy(u => (long)u.Attribute("id")).Take(DavkaUdalosti))
                odpoved.Add(new XElement(XNamespace.None + "result",
                    new XElement("cas", (string)u.Attribute("cas")),
                    new XElement("id", (string)u.Attribute("id")),
                    new XElement("idDokument", (string)u.Attribute("idDokument") ?? ""),
                    new XElement("poznamka", string.Concat(u.Nodes().Select(n => n.ToString(SaveOptions.DisableFormatting)))),
                    new XElement("spisZnacka", (string)u.Attribute("spisZnacka")),
                    new XElement("typ", (string)u.Attribute("typ")),
                    new XElement("typText", (string)u.Attribute("typText")),
                    new XElement("oddil", (string)u.Attribute("oddil") ?? "")));
            return odpoved;
        }

        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8741;
            string file = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "isir-data.xml");
            new IsirServer(port, file);
            Console.WriteLine("ISIR stand-in on http://127.0.0.1:" + port + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
