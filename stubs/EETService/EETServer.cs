// Stand-in for the state receipt-registration service (EET, operation OdeslaniTrzby, schema v3) that the
// EETComunic.dll stand-in sends to. It listens on 127.0.0.1 (http://127.0.0.1:port/eet), checks each
// Trzba message (required data, the PKP signature against the certificate in the security header, the
// BKP against the PKP) and answers with a new FIK, with the FIK already given for the same BKP, with
// code 0 for a test message (overeni), or with an error code.
using System;
using System.Collections.Concurrent;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Xml.Linq;

namespace EETService
{
    public static class EETServer
    {
        private static readonly XNamespace E = "http://fs.mfcr.cz/eet/schema/v3";
        private static readonly XNamespace S = "http://schemas.xmlsoap.org/soap/envelope/";
        private static readonly XNamespace W = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";
        private static readonly ConcurrentDictionary<string, string> Registered = new ConcurrentDictionary<string, string>();

        public static HttpListener Start(int port)
        {
            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/eet/");
            listener.Start();
            new Thread(() =>
            {
                while (listener.IsListening)
                {
                    HttpListenerContext context;
                    try { context = listener.GetContext(); }
                    catch (Exception) { break; }
                    Answer(context);
                }
            }) { IsBackground = true }.Start();
            return listener;
        }

        public static int Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8090;
            Start(port);
            Console.WriteLine("EET stand-in on http://127.0.0.1:" + port + "/eet");
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        private static void Answer(HttpListenerContext context)
        {
            XElement odpoved;
            try
            {
                var envelope = XDocument.Load(context.Request.InputStream).Root;
                odpoved = Register(envelope);
            }
            catch (Exception ex)
            {
                odpoved = Chyba("", 3, "XML zprava nevyhovela kontrole XML schematu: " + ex.Message);
            }
            byte[] bytes = Encoding.UTF8.GetBytes(new XElement(S + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", S.NamespaceName),
                new XElement(S + "Body", odpoved)).ToString(SaveOptions.DisableFormatting));
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        private static XElement Register(XElement envelope)
        {
            var trzba = envelope.Element(S + "Body").Element(E + "Trzba");
            var hlavicka = trzba.Element(E + "Hlavicka");
            var data = trzba.Element(E + "Data");
            var kody = trzba.Element(E + "KontrolniKody");
            string bkp = (string)kody.Element(E + "bkp");
            string[] povinne = { "dic_popl", "id_provoz", "id_pokl", "porad_cis", "dat_trzby", "celk_trzba" };
            // A DIČ that does not match the pattern gets code 3 here. The EET service answers a
            // malformed DIČ with its own code 6.
            if (povinne.Any(a => string.IsNullOrEmpty((string)data.Attribute(a))) || !Regex.IsMatch((string)data.Attribute("dic_popl"), "^CZ[0-9]{8,10}$"))
                return Chyba(bkp, 3, "XML zprava nevyhovela kontrole XML schematu");

            var cert = new X509Certificate2(Convert.FromBase64String((string)envelope.Element(S + "Header").Element(W + "Security").Element(W + "BinarySecurityToken")));
            byte[] pkp = Convert.FromBase64String((string)kody.Element(E + "pkp"));
            string plain = string.Join("|", povinne.Select(a => (string)data.Attribute(a)));
            // Only the PKP is verified, against the token's certificate. No XML signature of the
            // message is read, though the EET service gives code 4 when the message signature is
            // missing or invalid.
            if (!((RSACryptoServiceProvider)cert.PublicKey.Key).VerifyData(Encoding.UTF8.GetBytes(plain), "SHA256", pkp))
                return Chyba(bkp, 4, "Neplatny podpis SOAP zpravy");
            string hex;
            using (var sha = SHA1.Create()) hex = BitConverter.ToString(sha.ComputeHash(pkp)).Replace("-", "");
            if (!string.Equals(bkp.Replace("-", ""), hex, StringComparison.OrdinalIgnoreCase))
                return Chyba(bkp, 5, "Neplatny kontrolni bezpecnostni kod poplatnika (BKP)");
            if ((string)hlavicka.Attribute("overeni") == "true")
                return Chyba(bkp, 0, "Datovou zpravu evidovanou v overovacim modu");

            string fik = Registered.GetOrAdd(bkp, _ => Guid.NewGuid() + "-" + (int.Parse((string)data.Attribute("id_provoz")) % 256).ToString("x2"));
            // Confirmations here, and errors from Chyba, always carry test="true". The EET service
            // sets that attribute only in its playground environment, not in production.
            return new XElement(E + "Odpoved", Hlavicka(bkp), new XElement(E + "Potvrzeni", new XAttribute("fik", fik), new XAttribute("test", "true")));
        }

        private static XElement Hlavicka(string bkp)
        {
            return new XElement(E + "Hlavicka", new XAttribute("uuid_zpravy", Guid.NewGuid()), new XAttribute("bkp", bkp ?? ""),
                new XAttribute("dat_prij", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz", CultureInfo.InvariantCulture)));
        }

        private static XElement Chyba(string bkp, int kod, string text)
        {
            return new XElement(E + "Odpoved", Hlavicka(bkp), new XElement(E + "Chyba", new XAttribute("kod", kod), new XAttribute("test", "true"), text));
        }
    }
}
