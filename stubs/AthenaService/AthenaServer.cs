// Stand-in for the Athena records service (AthenaSimpleConnector, SOAP 1.1) that 065 SSLWrapper calls.
// It listens on http://127.0.0.1:port/ and keeps its documents (písemnosti) with their files in memory.
// Every call must carry the SoapHeaderBase header with a user name and password it was started with;
// otherwise it answers with a SOAP fault. Operations: AppInfo, Pisemnost_Filter_KeZpracovani (the
// documents not yet closed), Pisemnost_View, Pisemnost_New_Interni, Dokument_New_Pisemnost. Incoming
// post is put in with AddIncoming. The messages are read and written with the client's own types.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Xml;
using System.Xml.Serialization;
using A = Syvafen.Fenix.SSL.Wrapper.AthenaSimpleConnector;

namespace AthenaService
{
    public class AthenaServer
    {
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Ns = "http://tempuri.org/AthenaSOAP/AthenaConnector";

        class Pisemnost { public A.Pisemnost_Item Item; public List<A.Dokument_Item> Files = new List<A.Dokument_Item>(); }

        readonly Dictionary<string, string> users;
        readonly Dictionary<int, Pisemnost> pisemnosti = new Dictionary<int, Pisemnost>();
        int next = 500;
        public HttpListener Listener { get; private set; }

        AthenaServer(Dictionary<string, string> users) { this.users = users; }

        /// <summary>Starts answering at http://127.0.0.1:port/ for the given users (name, password, name, password …).</summary>
        public static AthenaServer Start(int port, params string[] userPasswordPairs)
        {
            var u = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i + 1 < userPasswordPairs.Length; i += 2) u[userPasswordPairs[i]] = userPasswordPairs[i + 1];
            var server = new AthenaServer(u);
            server.Listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", server, server.Answer);
            return server;
        }

        public void Stop() => Listener.Close();

        /// <summary>Files an incoming (delivered) document from a sender; returns its ID.</summary>
        public int AddIncoming(string vec, string company, string dataBox, DateTime delivered)
        {
            lock (this)
            {
                var p = New(vec);
                p.Item.PostaDoruc = new A.PostaDoruc_Item { Datum = delivered, Rok_Datum = delivered.Year, CJ = p.Item.CJ, Contact = new A.Contact_Item { ID = next++, Company = company, IDDataBox = dataBox } };
                return p.Item.ID;
            }
        }

        Pisemnost New(string vec)
        {
            var id = next++;
            var p = new Pisemnost { Item = new A.Pisemnost_Item { ID = id, EC = "ATH" + id, CJ = "ATH/" + id + "/" + DateTime.Now.Year, Vec = vec, ID_PisemnostStav = "KeZpracovani", DisplayName_PisemnostStav = "Ke zpracování", DatumPoriz = DateTime.Now } };
            pisemnosti[id] = p;
            return p;
        }

        void Answer(HttpListenerContext context)
        {
            var request = new XmlDocument();
            request.Load(context.Request.InputStream);
            var ns = new XmlNamespaceManager(request.NameTable);
            ns.AddNamespace("s", SoapNs);
            var op = (XmlElement)request.SelectSingleNode("/s:Envelope/s:Body/*", ns);
            var header = request.SelectSingleNode("/s:Envelope/s:Header/*[local-name()='SoapHeaderBase']", ns);
            // Mono's WCF writes message headers with the data-contract serializer (its fields), .NET with
            // the XML serializer (its properties): both are read
            string user = header?.SelectSingleNode("*[local-name()='UserName' or local-name()='userNameField']")?.InnerText;
            string pwd = header?.SelectSingleNode("*[local-name()='Password' or local-name()='passwordField']")?.InnerText;
            var input = op.SelectSingleNode("*[local-name()='Input']") as XmlElement;

            string fault = null;
            object output = null;
            if (user == null || !users.TryGetValue(user, out var known) || known != pwd)
                fault = "Přihlášení uživatele " + user + " se nezdařilo";
            else
            {
                try { output = Handle(op.LocalName, input, user); }
                catch (Exception ex) { fault = ex.Message; }
            }

            HttpStubServer.AnswerSoap(context, fault, w =>
            {
                w.WriteStartElement(op.LocalName + "Response", Ns);
                new XmlSerializer(output.GetType(), new XmlRootAttribute(op.LocalName + "Result") { Namespace = Ns }).Serialize(w, output);
                w.WriteEndElement();
            });
        }

        static T Read<T>(XmlElement input) =>
            (T)new XmlSerializer(typeof(T), new XmlRootAttribute("Input") { Namespace = input.NamespaceURI }).Deserialize(new XmlNodeReader(input));

        Pisemnost Find(int id) => pisemnosti.TryGetValue(id, out var p) ? p : throw new Exception("Písemnost " + id + " neexistuje");

        object Handle(string op, XmlElement input, string user)
        {
            switch (op)
            {
                case "AppInfo":
                    return new A.AppInfo_Output { Key_Aplikace = "ATHENA", Key_AplikaceVerze = "stand-in", DisplayName_User = user, TimeApp = DateTime.Now, TimeDB = DateTime.Now, ULO_MaxVelikostSouboru = "10485760" };
                case "Pisemnost_Filter_KeZpracovani":
                    return new A.Pisemnost_Filter_KeZpracovani_Output { Pisemnost_Col = pisemnosti.Values.Where(p => p.Item.ID_PisemnostStav == "KeZpracovani").Select(p => p.Item).ToArray() };
                case "Pisemnost_View":
                    var v = Find(Read<A.Pisemnost_View_Input>(input).ID).Item;
                    return new A.Pisemnost_View_Output { ID = v.ID, EC = v.EC, CJ = v.CJ, Vec = v.Vec, ID_PisemnostStav = v.ID_PisemnostStav, DisplayName_PisemnostStav = v.DisplayName_PisemnostStav, PostaDoruc = v.PostaDoruc, DatumPoriz = v.DatumPoriz, Dokument_Col = pisemnosti[v.ID].Files.Select(f => new A.Dokument_Item { ID = f.ID, DisplayName = f.DisplayName, Obsah = f.Obsah, ID_DokumentTyp = f.ID_DokumentTyp }).ToArray() };
                case "Pisemnost_New_Interni":
                    var ni = Read<A.Pisemnost_New_Interni_Input>(input);
                    if (string.IsNullOrWhiteSpace(ni.Vec)) throw new Exception("Věc písemnosti musí být vyplněna");
                    var np = New(ni.Vec);
                    return new A.Pisemnost_New_Interni_Output { ID = np.Item.ID, EC = np.Item.EC, CJ = np.Item.CJ };
                case "Dokument_New_Pisemnost":
                    var nd = Read<A.Dokument_New_Pisemnost_Input>(input);
                    var target = Find(nd.ID_Pisemnost);
                    if (nd.ID_DokumentTyp != "HlavniDokument" && nd.ID_DokumentTyp != "Priloha") throw new Exception("Neznámý typ dokumentu " + nd.ID_DokumentTyp);
                    Convert.FromBase64String(nd.ObsahBase64 ?? "");
                    var doc = new A.Dokument_Item { ID = next++, DisplayName = nd.DisplayName, Obsah = nd.Obsah, ID_DokumentTyp = nd.ID_DokumentTyp, ObsahBase64 = nd.ObsahBase64 };
                    target.Files.Add(doc);
                    return new A.Dokument_New_Pisemnost_Output { ID = doc.ID };
            }
            throw new Exception("Operace " + op + " není podporována");
        }

        /// <summary>The stored content of a file of a document, as the service holds it.</summary>
        public byte[] FileContent(int pisemnost, int file) => Convert.FromBase64String(pisemnosti[pisemnost].Files.First(f => f.ID == file).ObsahBase64);
    }
}
