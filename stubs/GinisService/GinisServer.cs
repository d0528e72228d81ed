// Stand-in for the Ginis records-service web services that 065 SSLWrapper calls through the vendor's
// WsClient (here stubs/WsClient): XRG messages in a SOAP 1.1 body, the operation in SOAPAction, the
// user "ixsExt\user" in a WS-Security UsernameToken (password digest or text). It listens on
// http://127.0.0.1:port/ssl/ and /gin/ and keeps its incoming documents (with their files), document
// types and subjects (ESU) in memory: ws-info, prehled-typu-dokumentu, prehled-dokumentu (documents
// of the user's function not taken over into an agenda, filtered by date, type and flag, rows
// od..do), detail-dokumentu, detail-esu, nacist-soubor, prevzeti-do-agendy, prevzeti-z-agendy,
// pridat-soubor. A bad login or request gets a SOAP fault. The XRG messages are read and written
// with the client's own generated types.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using W = Syvafen.Fenix.SSL.Wrapper;
using DD = Syvafen.Fenix.SSL.Wrapper.WsGin.DetailDokumentu.Response;
using PD = Syvafen.Fenix.SSL.Wrapper.WsSsl.PrehledDokumentu.Response;

namespace GinisService
{
    public class GinisServer
    {
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Wsse = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";

        class Soubor { public string Id, Name, Popis; public byte[] Data; public DateTime Changed; }
        class Doc { public string Id, Vec, Typ, Sender, Function; public DateTime Podano; public bool TakenOver; public Soubor Main; public List<Soubor> Attachments = new List<Soubor>(); }

        readonly Dictionary<string, string> users = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, Doc> docs = new Dictionary<string, Doc>();
        readonly Dictionary<string, string[]> types = new Dictionary<string, string[]>();
        readonly Dictionary<string, string[]> subjects = new Dictionary<string, string[]>();
        int next = 100;
        public HttpListener Listener { get; private set; }

        /// <summary>Starts answering at http://127.0.0.1:port/ssl/ and /gin/ for users given as "ixsExt\user", password pairs.</summary>
        public static GinisServer Start(int port, params string[] userPasswordPairs)
        {
            var server = new GinisServer();
            for (int i = 0; i + 1 < userPasswordPairs.Length; i += 2) server.users[userPasswordPairs[i]] = userPasswordPairs[i + 1];
            server.Listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        /// <summary>The function (funkce) a user ("ixsExt\user") works in; prehled-dokumentu lists that function's documents.</summary>
        public static string FunctionOf(string user) => "FUN-" + user.Substring(user.IndexOf('\\') + 1).ToUpperInvariant();

        public void AddType(string id, string name) { lock (this) types[id] = new[] { id, name }; }

        /// <summary>A sender (ESU): legal person with a trade name and IČO, or a natural person (name, surname).</summary>
        public string AddSubject(string company, string ico, string firstName, string lastName)
        {
            lock (this) { var id = "ESU" + next++; subjects[id] = new[] { company, ico, firstName, lastName }; return id; }
        }

        /// <summary>Files an incoming document for a user's function with its main image; returns its Ginis id.</summary>
        public string AddDocument(string user, string vec, string type, string senderId, DateTime podano, string fileName, byte[] data)
        {
            lock (this)
            {
                var d = new Doc { Id = "DOK" + next++, Vec = vec, Typ = type, Sender = senderId, Function = FunctionOf(user), Podano = podano };
                d.Main = new Soubor { Id = "SOU" + next++, Name = fileName, Popis = vec, Data = data, Changed = podano };
                docs[d.Id] = d;
                return d.Id;
            }
        }

        public bool IsTakenOver(string id) { lock (this) return docs[id].TakenOver; }
        public string[] AttachmentNames(string id) { lock (this) return docs[id].Attachments.Select(a => a.Name).ToArray(); }

        void Answer(HttpListenerContext context)
        {
            string fault = null;
            object output = null;
            try
            {
                var request = new XmlDocument();
                request.Load(context.Request.InputStream);
                var ns = new XmlNamespaceManager(request.NameTable);
                ns.AddNamespace("s", SoapNs);
                ns.AddNamespace("wsse", Wsse);
                var user = Login(request.SelectSingleNode("//wsse:UsernameToken", ns), ns);
                var op = (context.Request.Headers["SOAPAction"] ?? "").Trim('"');
                var body = (XmlElement)request.SelectSingleNode("/s:Envelope/s:Body/*", ns);
                output = Handle(op, body, user);
            }
            catch (Exception ex) { fault = ex.Message; }

            HttpStubServer.AnswerSoap(context, fault, w => new XmlSerializer(output.GetType()).Serialize(w, output));
        }

        string Login(XmlNode token, XmlNamespaceManager ns)
        {
            if (token == null) throw new Exception("Chybí přihlašovací údaje (UsernameToken)");
            var user = token.SelectSingleNode("wsse:Username", ns)?.InnerText ?? "";
            var pwd = (XmlElement)token.SelectSingleNode("wsse:Password", ns);
            if (!users.TryGetValue(user, out var known)) throw new Exception("Neznámý uživatel " + user);
            bool ok;
            if (pwd.GetAttribute("Type").EndsWith("#PasswordDigest"))
            {
                var nonce = Convert.FromBase64String(token.SelectSingleNode("wsse:Nonce", ns).InnerText);
                var created = Encoding.UTF8.GetBytes(token.SelectSingleNode("*[local-name()='Created']").InnerText);
                var p = Encoding.UTF8.GetBytes(known);
                using (var sha = SHA1.Create())
                    ok = Convert.ToBase64String(sha.ComputeHash(nonce.Concat(created).Concat(p).ToArray())) == pwd.InnerText;
            }
            else ok = pwd.InnerText == known;
            if (!ok) throw new Exception("Chybné heslo uživatele " + user);
            return user;
        }

        static dynamic Read(XmlElement body, string typeName)
        {
            var type = typeof(W.SslConnector).Assembly.GetType("Syvafen.Fenix.SSL.Wrapper." + typeName, true, true);
            return new XmlSerializer(type).Deserialize(new XmlNodeReader(body));
        }

        Doc Find(string id) => id != null && docs.TryGetValue(id, out var d) ? d : throw new Exception("Dokument " + id + " neexistuje");

        object Handle(string op, XmlElement body, string user)
        {
            var ixs = user.Substring(0, user.IndexOf('\\'));
            switch (op)
            {
                case "ws-info":
                    Read(body, "WsGin.WsInfo.Request.Xrg");
                    // Revize is a fixed text here. A real Ginis server reports its own revision in
                    // ws-info.
                    return new W.WsGin.WsInfo.Response.Xrg { ixsExt = ixs, Wsinfo = new W.WsGin.WsInfo.Response.XrgWsinfo { Login = user, Idexternihosystemu = ixs, Idfunkce = FunctionOf(user), Revize = "stand-in" } };
                case "prehled-typu-dokumentu":
                    Read(body, "WsGin.PrehledTypuDokumentu.Request.Xrg");
                    return new W.WsGin.PrehledTypuDokumentu.Response.Xrg { ixsExt = ixs, Prehledtypudokumentu = types.Values.Select(t => new W.WsGin.PrehledTypuDokumentu.Response.XrgPrehledtypudokumentu { Idtypudokumentu = t[0], Nazevtypudokumentu = t[1], Popistypudokumentu = t[1] }).ToArray() };
                case "prehled-dokumentu":
                {
                    var rq = Read(body, "WsSsl.PrehledDokumentu.Request.Xrg");
                    var p = rq.Prehleddokumentu;
                    if (p.Idfunkceakt == null || p.Idfunkceakt.Value != FunctionOf(user)) throw new Exception("Uživatel nemá přístup k dokumentům funkce " + p.Idfunkceakt?.Value);
                    string typ = p.Idtypudokumentu;
                    var all = docs.Values.Where(d => !d.TakenOver && d.Function == FunctionOf(user) && d.Podano.Date >= ((DateTime)p.Datumpodaniod).Date && d.Podano.Date <= ((DateTime)p.Datumpodanido).Date
                                                     && (string.IsNullOrEmpty(typ) || d.Typ == typ) && p.Priznakspisu.ToString() != "spis").OrderBy(d => d.Id).ToList();
                    int od = rq.Rizeniprehledu.Radekod, @do = rq.Rizeniprehledu.Radekdo;
                    return new PD.Xrg { ixsExt = ixs, Stavprehledu = new PD.XrgStavprehledu { Radekod = od, Radekdo = Math.Min(@do, all.Count), Radkucelkem = all.Count },
                        Prehleddokumentu = all.Skip(od - 1).Take(@do - od + 1).Select(d => new PD.XrgPrehleddokumentu {
                            Iddokumentu = new PD.Idsubjektuintext { Value = d.Id }, Vec = d.Vec, Znacka = "GIN/" + d.Id, Datumpodani = d.Podano, Datumzmeny = d.Podano, Idtypudokumentu = d.Typ, Idodesilatele = d.Sender,
                            Priznakspisu = PD.XrgPrehleddokumentuPriznakspisu.pisemnost, Stavdokumentu = PD.XrgPrehleddokumentuStavdokumentu.nevyrizen, Priznakdoruceni = PD.XrgPrehleddokumentuPriznakdoruceni.doruceny,
                            Priznakelobrazu = d.Main != null ? PD.XrgPrehleddokumentuPriznakelobrazu.existuje : PD.XrgPrehleddokumentuPriznakelobrazu.neexistuje }).ToArray() };
                }
                case "detail-dokumentu":
                {
                    Doc d = Find((string)Read(body, "WsGin.DetailDokumentu.Request.Xrg").Detaildokumentu.Iddokumentu.Value);
                    var wfl = new DD.XrgWfldokument { Iddokumentu = new DD.Idsubjektuintext { Value = d.Id }, Vec = d.Vec, Znacka = "GIN/" + d.Id, Datumpodani = d.Podano, Idtypudokumentu = d.Typ,
                        Priznakspisu = DD.XrgWfldokumentPriznakspisu.pisemnost, Stavdokumentu = DD.XrgWfldokumentStavdokumentu.nevyrizen, Priznakelobrazu = d.Main != null ? DD.XrgWfldokumentPriznakelobrazu.existuje : DD.XrgWfldokumentPriznakelobrazu.neexistuje };
                    if (d.Main != null)
                    {
                        wfl.Idsouboru = new DD.Idsubjektuintext { Value = d.Main.Id }; wfl.Jmenosouboru = d.Main.Name; wfl.Popissouboru = d.Main.Popis;
                        wfl.Datumzmenysouboru = d.Main.Changed; wfl.DatumzmenysouboruSpecified = true;
                    }
                    return new DD.Xrg { ixsExt = ixs, Wfldokument = wfl,
                        Ssldokument = new DD.XrgSsldokument { Iddokumentu = new DD.Idsubjektuintext { Value = d.Id }, Vecpodrobne = d.Vec, Pocetlistu = "1", Pocetpriloh = d.Attachments.Count.ToString(), Pocetstran = "1", Skartacniznak = "V", Skartacnilhuta = "5" },
                        Doruceni = d.Sender == null ? null : new DD.XrgDoruceni { Iddokumentu = new DD.Idsubjektuintext { Value = d.Id }, Idodesilatele = new DD.Idsubjektuintext { Value = d.Sender } },
                        Prilohydokumentu = d.Attachments.Select((a, i) => new DD.XrgPrilohydokumentu { Poradovecislo = (i + 1).ToString(), Popis = a.Popis, Jmenosouboru = a.Name, Idsouboru = new DD.Idsubjektuintext { Value = a.Id },
                            Datumzmenysouboru = a.Changed, DatumzmenysouboruSpecified = true, Priznakelobrazu = DD.XrgPrilohydokumentuPriznakelobrazu.existuje }).ToArray() };
                }
                case "detail-esu":
                {
                    string id = Read(body, "WSgin.DetailEsuRequest.Xrg").Detailesu.Idesu.Value;
                    if (!subjects.TryGetValue(id ?? "", out var s)) throw new Exception("Subjekt " + id + " neexistuje");
                                        // Datumzmeny is always today's date here rather than a
                                        // date stored with the subject.
                                        return new W.WsGin.DetailEsu.Response.Xrg { ixsExt = ixs, Detailesu = new W.WsGin.DetailEsu.Response.XrgDetailesu { Idesuhlavni = id, Obchodnijmeno = s[0], Ico = s[1], Jmeno = s[2], Prijmeni = s[3],
                        Typesu = s[0] != null ? W.WsGin.DetailEsu.Response.XrgDetailesuTypesu.pravnickaosoba : W.WsGin.DetailEsu.Response.XrgDetailesuTypesu.fyzosoba, Datumzmeny = DateTime.Today } };
                }
                case "nacist-soubor":
                {
                    var n = Read(body, "WsSsl.NacistSoubor.Request.Xrg").Nacistsoubor;
                    Doc d = Find((string)n.Iddokumentu.Value);
                    string fileId = n.Idsouboru?.Value;
                    var f = n.Typvazby.ToString() == "elektronickyobraz" ? d.Main : d.Attachments.FirstOrDefault(a => a.Id == fileId);
                    if (f == null) throw new Exception("Soubor dokumentu " + d.Id + " neexistuje");
                    return new W.WsSsl.NacistSoubor.Response.Xrg { ixsExt = ixs, Nacistsoubor = new W.WsSsl.NacistSoubor.Response.XrgNacistsoubor { Jmenosouboru = f.Name, Data = f.Data } };
                }
                case "prevzeti-do-agendy":
                {
                    var d = Find(Read(body, "WsSsl.PrevzetiDoAgendy.Request.Xrg").Prevzetidoagendy.Iddokumentu.Value);
                    if (d.TakenOver) throw new Exception("Dokument " + d.Id + " je již převzat do agendy");
                    d.TakenOver = true;
                    return new W.WsSsl.PrevzetiDoAgendy.Response.Xrg { ixsExt = ixs, Prevzetidoagendy = new W.WsSsl.PrevzetiDoAgendy.Response.XrgPrevzetidoagendy { Datumzmeny = DateTime.Now } };
                }
                case "prevzeti-z-agendy":
                {
                    var d = Find(Read(body, "WsSsl.PrevzetiZAgendy.Request.Xrg").Prevzetizagendy.Iddokumentu.Value);
                    if (!d.TakenOver) throw new Exception("Dokument " + d.Id + " není převzat do agendy");
                    d.TakenOver = false;
                    return new W.WsSsl.PrevzetiZAgendy.Response.Xrg { ixsExt = ixs, Prevzetizagendy = new W.WsSsl.PrevzetiZAgendy.Response.XrgPrevzetizagendy { Datumzmeny = DateTime.Now } };
                }
                case "pridat-soubor":
                {
                    var p = Read(body, "WsGin.PridatSoubor.Request.Xrg").Pridatsoubor;
                    var d = Find(p.Iddokumentu.Value);
                    if (p.Data == null || p.Data.Length == 0) throw new Exception("Soubor " + p.Jmenosouboru + " je prázdný");
                    var f = new Soubor { Id = "SOU" + next++, Name = p.Jmenosouboru, Popis = p.Popissouboru, Data = p.Data, Changed = DateTime.Now };
                    if (p.Typvazby.ToString() == "elektronickyobraz") d.Main = f; else d.Attachments.Add(f);
                    return new W.WsGin.PridatSoubor.Response.Xrg { ixsExt = ixs, Pridatsoubor = new W.WsGin.PridatSoubor.Response.XrgPridatsoubor { Idsouboru = new W.WsGin.PridatSoubor.Response.Idsubjektuintext { Value = f.Id }, Datumzmeny = f.Changed, Verzesouboru = 1 } };
                }
            }
            throw new Exception("Neznámá operace " + op);
        }
    }
}
