// Stand-in for the two business-register (ARES) SOAP services that 016 Ares calls: "basic"
// (GetXmlFile, queries by IČ) and "standard" (GetXmlFile, queries by IČ, trade name or birth number,
// narrowed by municipality, legal form and "active only"). It listens on 127.0.0.1, at /ares/basic and
// /ares/standard, and answers every query from its own data file subjekty.xml. The requests and answers
// are read and written with the service proxies' generated types, so the wire format is theirs.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using B = Syvafen.Fenix.Ares.AresGetXmlBasic;
using S = Syvafen.Fenix.Ares.AresGetXmlStandard;

namespace AresServices
{
    public static class AresServer
    {
        private const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        private const string BasicAnswerNs = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer_basic/v_1.0.3";
        private const string StandardAnswerNs = "http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1";
        private const string NotFound = "Chyba 71 - nenalezeno";

        /// <summary>Starts answering at http://127.0.0.1:port/ares/ from the given data file.</summary>
        public static HttpListener Start(int port, string dataFile)
        {
            var subjects = XDocument.Load(dataFile).Root.Elements("Subjekt").ToList();
            return HttpStubServer.Listen("http://127.0.0.1:" + port + "/ares/", subjects, context => Answer(context, subjects));
        }

        public static int Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8089;
            string data = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "subjekty.xml");
            Start(port, data);
            Console.WriteLine("ARES stand-in on http://127.0.0.1:" + port + "/ares/basic and /ares/standard");
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        private static void Answer(HttpListenerContext context, List<XElement> subjects)
        {
            try
            {
                var envelope = new XmlDocument();
                envelope.Load(context.Request.InputStream);
                var request = envelope.GetElementsByTagName("Body", SoapNs)[0].ChildNodes.OfType<XmlElement>().First();
                object answer;
                string answerNs;
                if (context.Request.Url.AbsolutePath.EndsWith("/basic"))
                {
                    answer = Basic((B.Ares_dotazy)Read(typeof(B.Ares_dotazy), request), subjects);
                    answerNs = BasicAnswerNs;
                }
                else
                {
                    answer = Standard((S.Ares_dotazy)Read(typeof(S.Ares_dotazy), request), subjects);
                    answerNs = StandardAnswerNs;
                }
                Write(context, 200, answer, answerNs);
            }
            catch (Exception ex)
            {
                var fault = new XElement(XName.Get("Fault", SoapNs), new XElement("faultcode", "soap:Server"), new XElement("faultstring", ex.Message));
                Send(context, 500, new XElement(XName.Get("Envelope", SoapNs), new XAttribute(XNamespace.Xmlns + "soap", SoapNs), new XElement(XName.Get("Body", SoapNs), fault)).ToString());
            }
        }

        private static object Read(Type type, XmlElement element)
        {
            var serializer = new XmlSerializer(type, new XmlRootAttribute(element.LocalName) { Namespace = element.NamespaceURI });
            return serializer.Deserialize(new XmlNodeReader(element));
        }

        private static void Write(HttpListenerContext context, int status, object answer, string answerNs)
        {
            var body = new StringBuilder();
            using (var writer = XmlWriter.Create(body, new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                writer.WriteStartElement("soap", "Envelope", SoapNs);
                writer.WriteStartElement("soap", "Body", SoapNs);
                new XmlSerializer(answer.GetType(), new XmlRootAttribute("Ares_odpovedi") { Namespace = answerNs }).Serialize(writer, answer);
                writer.WriteEndElement();
                writer.WriteEndElement();
            }
            Send(context, status, body.ToString());
        }

        private static void Send(HttpListenerContext context, int status, string text)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(text);
            context.Response.StatusCode = status;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        private static string Attr(XElement s, string name) { return (string)s.Attribute(name); }

        private static DateTime? Date(XElement s, string name)
        {
            string v = Attr(s, name);
            return v == null ? (DateTime?)null : DateTime.ParseExact(v, "yyyy-MM-dd", CultureInfo.InvariantCulture);
        }

        private static bool SameNumber(string a, string b)
        {
            long x, y;
            return long.TryParse(a, out x) && long.TryParse(b, out y) && x == y;
        }

        private static B.Ares_odpovedi Basic(B.Ares_dotazy dotazy, List<XElement> subjects)
        {
            var odpovedi = new List<B.odpoved_basic>();
            foreach (var dotaz in dotazy.Dotaz.Where(d => d != null))
            {
                var ico = dotaz.Items.Where((item, i) => dotaz.ItemsElementName[i] == B.ItemsChoiceType.ICO).Select(Convert.ToString).FirstOrDefault();
                var found = subjects.Where(s => SameNumber(Attr(s, "ICO"), ico)).ToList();
                var odpoved = new B.odpoved_basic { PID = dotaz.Pomocne_ID };
                if (found.Count == 0)
                    odpoved.E = new B.error_ARES { EK = 1, ET = NotFound };
                else
                    odpoved.VBAS = found.Select(BasicRecord).ToArray();
                odpoved.PZA = found.Count;
                odpovedi.Add(odpoved);
            }
            return new B.Ares_odpovedi { Odpoved = odpovedi.ToArray(), odpoved_pocet = odpovedi.Count, odpoved_datum_cas = DateTime.Now };
        }

        private static B.vypis_basic BasicRecord(XElement s)
        {
            var v = new B.vypis_basic
            {
                ICO = new B.ico { Value = Attr(s, "ICO") },
                OF = new B.obchodni_firma { Value = Attr(s, "Nazev") },
                DIC = Attr(s, "DIC") == null ? null : new B.dic { Value = Attr(s, "DIC") },
                PF = new B.pravni_forma { KPF = short.Parse(Attr(s, "KodPF")), KPFSpecified = true, NPF = Attr(s, "NazevPF") },
                AA = new B.adresa_ARES { N = Attr(s, "Obec"), NOK = Attr(s, "Okres"), NU = Attr(s, "Ulice"), CD = int.Parse(Attr(s, "CD")), CDSpecified = true, CO = Attr(s, "CO"), PSC = Attr(s, "PSC"), NS = "Česká republika" }
            };
            if (Date(s, "Vznik").HasValue) { v.DV = Date(s, "Vznik").Value; v.DVSpecified = true; }
            if (Date(s, "Zanik").HasValue) { v.DZ = Date(s, "Zanik").Value; v.DZSpecified = true; }
            return v;
        }

        private static S.Ares_odpovedi Standard(S.Ares_dotazy dotazy, List<XElement> subjects)
        {
            var odpovedi = new List<S.odpoved>();
            foreach (var dotaz in dotazy.Dotaz.Where(d => d != null))
            {
                var keys = dotaz.Klicove_polozky ?? new S.klicove_polozky();
                S.vyhledano_dle by;
                IEnumerable<XElement> found;
                if (!string.IsNullOrEmpty(keys.ICO)) { by = S.vyhledano_dle.ICO; found = subjects.Where(s => SameNumber(Attr(s, "ICO"), keys.ICO)); }
                else if (!string.IsNullOrEmpty(keys.Rodne_cislo)) { by = S.vyhledano_dle.RC; found = subjects.Where(s => SameNumber(Attr(s, "RC"), keys.Rodne_cislo)); }
                else { by = S.vyhledano_dle.OF; found = subjects.Where(s => (Attr(s, "Nazev") ?? "").IndexOf(keys.Obchodni_firma ?? "", StringComparison.CurrentCultureIgnoreCase) >= 0); }
                if (!string.IsNullOrEmpty(dotaz.Nazev_obce)) found = found.Where(s => string.Equals(Attr(s, "Obec"), dotaz.Nazev_obce, StringComparison.CurrentCultureIgnoreCase));
                if (dotaz.Pravni_formaSpecified) found = found.Where(s => short.Parse(Attr(s, "KodPF")) == dotaz.Pravni_forma);
                if (dotaz.Aktivni) found = found.Where(s => !Date(s, "Zanik").HasValue);
                if (dotaz.Max_pocet > 0) found = found.Take(dotaz.Max_pocet);
                var list = found.ToList();
                var odpoved = new S.odpoved { Pomocne_ID = dotaz.Pomocne_ID, Pomocne_IDSpecified = true, Pocet_zaznamu = list.Count, Pocet_zaznamuSpecified = true };
                if (list.Count == 0)
                    odpoved.Error = new[] { new S.error_ARES { Error_kod = 1, Error_text = NotFound } };
                else
                    odpoved.Zaznam = list.Select(s => StandardRecord(s, by)).ToArray();
                odpovedi.Add(odpoved);
            }
            return new S.Ares_odpovedi { Odpoved = odpovedi.ToArray(), odpoved_pocet = odpovedi.Count, odpoved_datum_cas = DateTime.Now };
        }

        private static S.zaznam StandardRecord(XElement s, S.vyhledano_dle by)
        {
            var z = new S.zaznam
            {
                Vyhledano_dle = by,
                ICO = Attr(s, "ICO"),
                Obchodni_firma = Attr(s, "Nazev"),
                Datum_platnosti = DateTime.Today,
                Pravni_forma = new S.pravni_forma { Kod_PF = short.Parse(Attr(s, "KodPF")), Kod_PFSpecified = true, Nazev_PF = Attr(s, "NazevPF"), PF_osoba = Attr(s, "Osoba") == "F" ? S.pf_osoba.F : S.pf_osoba.P, PF_osobaSpecified = true },
                Identifikace = new S.identifikace
                {
                    Adresa_ARES = new S.adresa_ARES { Nazev_obce = Attr(s, "Obec"), Nazev_okresu = Attr(s, "Okres"), Nazev_ulice = Attr(s, "Ulice"), Cislo_domovni = int.Parse(Attr(s, "CD")), Cislo_domovniSpecified = true, Cislo_orientacni = Attr(s, "CO"), PSC = Attr(s, "PSC"), Nazev_statu = "Česká republika" }
                }
            };
            if (Attr(s, "Osoba") == "F")
            {
                z.Identifikace.Osoba = new S.fyzicka_osoba { Jmeno = Attr(s, "Jmeno"), Prijmeni = Attr(s, "Prijmeni"), Rodne_cislo = Attr(s, "RC") };
                if (Date(s, "Narozen").HasValue) { z.Identifikace.Osoba.Datum_narozeni = Date(s, "Narozen").Value; z.Identifikace.Osoba.Datum_narozeniSpecified = true; }
            }
            if (Date(s, "Vznik").HasValue) { z.Datum_vzniku = Date(s, "Vznik").Value; z.Datum_vznikuSpecified = true; }
            if (Date(s, "Zanik").HasValue) { z.Datum_zaniku = Date(s, "Zanik").Value; z.Datum_zanikuSpecified = true; }
            return z;
        }
    }
}
