// Stand-in for the eObec records service (SOAP over HTTPS with a TLS client certificate) that 019
// SSLeObec calls through its WCF client. It listens on https://127.0.0.1:port/ (Mono's HttpListener
// takes its server certificate from <ApplicationData>/.mono/httplistener/<port>.cer/.pvk, which
// PrepareServerCertificate makes with openssl) and keeps documents, files and dispatches in memory.
// Every call must come with the application code it was started with; document calls must name a
// user it knows. The subject of the TLS client certificate is noted when one comes (Mono's WCF HTTP
// channel sends none, though the client finds and sets it). The messages are read and written with the client's own
// generated types, so the wire format is theirs.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Xml;
using System.Xml.Serialization;
using E = Syvafen.Fenix.SSL.eObec.wsEobec4Fx;

namespace EObecService
{
    public class EObecServer
    {
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";

        class Document { public string Id, Vec, SpisId, Cj, Barcode, Odbor, Stav = "nevyrizen"; public List<string> Files = new List<string>(); }
        class Dispatch { public string Id, DocumentId, IdDs; public DateTime Created; }

        readonly string appCode;
        readonly HashSet<string> users;
        readonly Dictionary<string, Document> documents = new Dictionary<string, Document>();
        readonly Dictionary<string, Dispatch> dispatches = new Dictionary<string, Dispatch>();
        readonly Dictionary<string, byte[]> files = new Dictionary<string, byte[]>();
        readonly HashSet<string> returnedFiles = new HashSet<string>();
        int next = 1000;
        public HttpListener Listener { get; private set; }
        /// <summary>The subject of the client certificate of the last call.</summary>
        public string LastClientCertificate { get; private set; }

        static readonly Dictionary<E.DejCiselnikCISELNIK, string[][]> CodeLists = new Dictionary<E.DejCiselnikCISELNIK, string[][]>
        {
            { E.DejCiselnikCISELNIK.ODBOR, new[] { new[] { "10", "Finanční odbor" }, new[] { "20", "Správní odbor" } } },
            { E.DejCiselnikCISELNIK.ZPUSOB, new[] { new[] { "1", "Pošta" }, new[] { "2", "Datová schránka" }, new[] { "3", "Osobně" } } },
            { E.DejCiselnikCISELNIK.TYP_ZASILKY, new[] { new[] { "1", "Obyčejná" }, new[] { "2", "Doporučená" }, new[] { "3", "Do vlastních rukou" } } },
            { E.DejCiselnikCISELNIK.FORMA_ZASILKY, new[] { new[] { "1", "Listinná" }, new[] { "2", "Elektronická" } } },
        };

        EObecServer(string appCode, IEnumerable<string> users)
        {
            this.appCode = appCode;
            this.users = new HashSet<string>(users, StringComparer.OrdinalIgnoreCase);
        }

        /// <summary>Makes a self-signed server certificate for 127.0.0.1 where Mono's HttpListener looks for the port's.</summary>
        public static void PrepareServerCertificate(int port)
        {
            var dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono", "httplistener");
            Directory.CreateDirectory(dir);
            var key = Path.Combine(dir, port + ".pem");
            var pem = Path.Combine(dir, port + ".crt.pem");
            var pvk = Path.Combine(dir, port + ".pvk");
            do
            {
                Run("openssl", $"req -x509 -newkey rsa:2048 -nodes -keyout \"{key}\" -out \"{pem}\" -days 2 -subj \"/CN=127.0.0.1\"");
                Run("openssl", $"rsa -in \"{key}\" -outform PVK -pvk-none -out \"{pvk}\"");
            } while (!FullLengthKey(File.ReadAllBytes(pvk)));
            Run("openssl", $"x509 -in \"{pem}\" -outform DER -out \"{Path.Combine(dir, port + ".cer")}\"");
            File.Delete(key);
            File.Delete(pem);
        }

        /// <summary>
        /// Whether every private part of the PVK's RSA key fills its field. Mono hands the fields, leading
        /// zero bytes and all, to its TLS library, which refuses such a key: the server then drops each
        /// handshake (a few keys in a hundred, mostly a private exponent a byte short).
        /// </summary>
        static bool FullLengthKey(byte[] pvk)
        {
            int half = BitConverter.ToInt32(pvk, 24 + 12) / 16, at = 24 + 20 + 2 * half;   // PVK header, blob header, modulus
            foreach (var length in new[] { half, half, half, half, half, 2 * half })      // P, Q, DP, DQ, InverseQ, D (little-endian)
            {
                at += length;
                if (pvk[at - 1] == 0) return false;
            }
            return true;
        }

        /// <summary>Starts answering at https://127.0.0.1:port/ for the given application code and service users.</summary>
        public static EObecServer Start(int port, string appCode, params string[] users)
        {
            var server = new EObecServer(appCode, users);
            server.Listener = HttpStubServer.Listen("https://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        void Answer(HttpListenerContext context)
        {
            LastClientCertificate = null;
            try { LastClientCertificate = context.Request.GetClientCertificate()?.Subject; }
            catch (System.Security.Cryptography.CryptographicException) { }   // Mono: no certificate came
            var request = new XmlDocument();
            request.Load(context.Request.InputStream);
            var ns = new XmlNamespaceManager(request.NameTable);
            ns.AddNamespace("s", SoapNs);
            var body = (XmlElement)request.SelectSingleNode("/s:Envelope/s:Body/*", ns);
            var type = typeof(E.TestConnection).Assembly.GetType(typeof(E.TestConnection).Namespace + "." + body.LocalName);
            var input = new XmlSerializer(type, new XmlRootAttribute(body.LocalName) { Namespace = body.NamespaceURI }).Deserialize(new XmlNodeReader(body));
            object output = Handle(input);

            var rtype = output.GetType();
            // the answer's body element takes the namespace the request's had (Mono's WCF client writes
            // and reads it unqualified, the message contract names the service's)
            var rns = body.NamespaceURI == "" ? "" : rtype.GetCustomAttribute<XmlTypeAttribute>().Namespace;
            HttpStubServer.AnswerSoap(context, null, w =>
                new XmlSerializer(rtype, new XmlRootAttribute(rtype.Name) { Namespace = rns }).Serialize(w, output));
        }

        string Check(object rq)
        {
            var app = (string)rq.GetType().GetProperty("EXT_APP_KOD").GetValue(rq);
            if (app != appCode) return "Neznámá externí aplikace " + app;
            var userProperty = rq.GetType().GetProperty("USER_NAME");
            if (userProperty != null && !users.Contains((string)userProperty.GetValue(rq) ?? "")) return "Neznámý uživatel " + userProperty.GetValue(rq);
            return null;
        }

        Document Doc(string id, out string error)
        {
            Document doc = null;
            error = id != null && documents.TryGetValue(id, out doc) ? null : "Dokument " + id + " neexistuje";
            if (doc != null && doc.Stav == "stornovan") error = "Dokument " + id + " je stornován";
            return doc;
        }

        object Handle(object rq)
        {
            string error = Check(rq);
            string Id() => (next++).ToString();
            switch (rq)
            {
                case E.TestConnection _:
                    return new E.TestConnectionResponse { RESULT = error == null ? "0" : "-1", ERROR_MSG = error };
                case E.DejCiselnik c:
                    if (error != null) return new E.DejCiselnikResponse { RESULT = "-1", ERROR_MSG = error };
                    var rows = CodeLists[c.CISELNIK].Select(r => new E.DejCiselnikResponseROW { KOD = r[0], TEXT = r[1] }).ToArray();
                    return new E.DejCiselnikResponse { RESULT = "0", RESULT_RECORDS_COUNT = rows.Length.ToString(), RESULT_RECORDS = rows };
                case E.ZalozVlastniDokument z:
                    if (error == null && string.IsNullOrWhiteSpace(z.VEC)) error = "Věc musí být vyplněna";
                    if (error != null) return new E.ZalozVlastniDokumentResponse { RESULT = "-1", ERROR_MSG = error };
                    var nd = new Document { Id = Id(), Vec = z.VEC, SpisId = z.SPIS_ID, Odbor = z.ODBOR };
                    nd.Cj = "MU/" + nd.Id + "/" + DateTime.Now.Year;
                    nd.Barcode = "EOB" + nd.Id.PadLeft(8, '0');
                    documents[nd.Id] = nd;
                    return new E.ZalozVlastniDokumentResponse { RESULT = "0", OBJEKT_ID = nd.Id, CISLO_JEDNACI = nd.Cj, CAROVY_KOD = nd.Barcode };
                case E.UlozSoubor u:
                    var ud = error == null ? Doc(u.OBJEKT_ID, out error) : null;
                    if (error == null && (u.DATA == null || u.DATA.Length == 0)) error = "Soubor je prázdný";
                    if (error != null) return new E.UlozSouborResponse { RESULT = "-1", ERROR_MSG = error };
                    var fid = Id();
                    files[fid] = u.DATA;
                    ud.Files.Add(fid);
                    return new E.UlozSouborResponse { RESULT = "0", SOUBOR_ID = fid };
                case E.ZalozVypraveni v:
                    var vd = error == null ? Doc(v.OBJEKT_ID, out error) : null;
                    if (error == null && v.ZPUSOB == "2" && string.IsNullOrEmpty(v.ID_DS)) error = "Pro doručení datovou schránkou chybí ID datové schránky";
                    if (error != null) return new E.ZalozVypraveniResponse { RESULT = "-1", ERROR_MSG = error };
                    var nv = new Dispatch { Id = Id(), DocumentId = vd.Id, IdDs = v.ID_DS, Created = DateTime.Now };
                    dispatches[nv.Id] = nv;
                    return new E.ZalozVypraveniResponse { RESULT = "0", VYPRAVENI_ID = nv.Id, CAROVY_KOD = "VYP" + nv.Id.PadLeft(8, '0') };
                case E.NactiDoruceni n:
                    Dispatch nvd = null;
                    if (error == null && !dispatches.TryGetValue(n.VYPRAVENI_ID ?? "", out nvd)) error = "Vypravení " + n.VYPRAVENI_ID + " neexistuje";
                    if (error != null) return new E.NactiDoruceniResponse { RESULT = "-1", ERROR_MSG = error };
                    // a dispatch into a data box is delivered at once; others are not yet delivered
                    var delivered = !string.IsNullOrEmpty(nvd.IdDs);
                    return new E.NactiDoruceniResponse { RESULT = "0", VYPRAVENI_ID = nvd.Id, DORUCENO = nvd.Created, DORUCENOSpecified = delivered, VYSLEDEK = E.NactiDoruceniResponseVYSLEDEK.DORUCENO, VYSLEDEKSpecified = delivered };
                case E.StornoDokumentu s:
                    var sd = error == null ? Doc(s.OBJEKT_ID, out error) : null;
                    if (error != null) return new E.StornoDokumentuResponse { RESULT = "-1", ERROR_MSG = error };
                    sd.Stav = "stornovan";
                    return new E.StornoDokumentuResponse { RESULT = "0" };
                case E.ZmenDokumentNazev zn:
                    var zd = error == null ? Doc(zn.DOKUMENT_ID, out error) : null;
                    if (error != null) return new E.ZmenDokumentResponse { RESULT = "-1", ERROR_MSG = error };
                    zd.Vec = zn.VEC;
                    return new E.ZmenDokumentResponse { RESULT = "0" };
                case E.VyridDokument vy:
                    var yd = error == null ? Doc(vy.DOKUMENT_ID, out error) : null;
                    if (error == null && yd.Stav == "vyrizen") error = "Dokument " + yd.Id + " je již vyřízen";
                    if (error != null) return new E.VyridDokumentResponse { RESULT = "-1", ERROR_MSG = error };
                    yd.Stav = "vyrizen";
                    return new E.VyridDokumentResponse { RESULT = "0" };
                case E.VratSpisZExtApp r:
                    if (error == null && !documents.Values.Any(d => d.SpisId == r.SPIS_ID)) error = "Spis " + r.SPIS_ID + " není v externí aplikaci";
                    if (error == null && !returnedFiles.Add(r.SPIS_ID)) error = "Spis " + r.SPIS_ID + " již byl vrácen";
                    return new E.VratSpisZExtAppResponse { RESULT = error == null ? "0" : "-1", ERROR_MSG = error };
            }
            throw new NotSupportedException(rq.GetType().Name);
        }

        /// <summary>The subject (věc) and state of a document, as the service holds them.</summary>
        public string[] DocumentState(string id) => documents.TryGetValue(id, out var d) ? new[] { d.Vec, d.Stav, d.Files.Count.ToString() } : null;

        static void Run(string program, string args)
        {
            var psi = new ProcessStartInfo(program, args) { UseShellExecute = false, RedirectStandardError = true, RedirectStandardOutput = true };
            using (var p = Process.Start(psi))
            {
                var err = p.StandardError.ReadToEndAsync();
                p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                if (p.ExitCode != 0) throw new Exception(program + " " + args + ": " + err.Result);
            }
        }
    }
}
