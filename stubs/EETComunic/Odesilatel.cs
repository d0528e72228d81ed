// Stand-in for the native EETComunic.dll, managed half (the exports are in EETComunic.c, which calls
// OdesliUctenku here with their 35 arguments). It does what the vendor library did for 018 EETCommunicator:
// computes the receipt's control codes PKP (RSA-SHA256 signature with the PFX certificate's key) and BKP
// (SHA-1 of PKP), builds the Trzba message of the receipt-registration service (EET schema v3), sends it
// to URLEETServer (over the proxy if one is given) unless offline, and returns the reply as text:
// "FIK=...;BKP=...;PKP=..." when registered, "CHYBA=kod text;BKP=...;PKP=..." otherwise.
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;

namespace EETComunicStandIn
{
    public static class Odesilatel
    {
        public const string Eet = "http://fs.mfcr.cz/eet/schema/v3";
        public const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        public const string Wsse = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";

        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        private delegate void TGetStrProc([MarshalAs(UnmanagedType.LPWStr)] string s);

        public static string OdesliUctenku(bool certBase64, int kdoOdesila, int idDokladu, string urlEetServer, string certifikat,
            string pfxCertPassword, bool prvniZaslani, bool overeni, string idPokl, int idProvoz, string poradCis, double datTrzby,
            string dicPopl, string dicPoverujiciho, double pouzitZboz1, double pouzitZboz2, double pouzitZboz3, double zaklDan1,
            double zaklDan2, double zaklDan3, double zaklNepodlDph, double dan1, double dan2, double dan3, double celkTrzba,
            double cestSluz, double cerpZuct, double urcenoCerpZuct, byte rezim, double dokladTimeout, double technicTimeout,
            IntPtr onTechnicTimeout, bool online, string proxyServer, string proxyUser, string proxyPassword)
        {
            var cert = certBase64
                ? new X509Certificate2(Convert.FromBase64String(certifikat), pfxCertPassword, X509KeyStorageFlags.Exportable)
                : new X509Certificate2(certifikat, pfxCertPassword, X509KeyStorageFlags.Exportable);
            string datum = DateTime.FromOADate(datTrzby).ToString("yyyy-MM-ddTHH:mm:sszzz", CultureInfo.InvariantCulture);
            string celkem = Castka(celkTrzba);
            byte[] pkp = ((RSACryptoServiceProvider)cert.PrivateKey).SignData(
                Encoding.UTF8.GetBytes(string.Join("|", dicPopl, idProvoz, idPokl, poradCis, datum, celkem)), "SHA256");
            string pkpText = Convert.ToBase64String(pkp);
            string bkp = Bkp(pkp);
            string kody = ";BKP=" + bkp + ";PKP=" + pkpText;
            if (!online) return "CHYBA=offline" + kody;

            XNamespace e = Eet, s = Soap, w = Wsse;
            var data = new XElement(e + "Data",
                new XAttribute("dic_popl", dicPopl), new XAttribute("id_provoz", idProvoz), new XAttribute("id_pokl", idPokl),
                new XAttribute("porad_cis", poradCis), new XAttribute("dat_trzby", datum), new XAttribute("celk_trzba", celkem));
            if (!string.IsNullOrEmpty(dicPoverujiciho)) data.Add(new XAttribute("dic_poverujiciho", dicPoverujiciho));
            string[] nazvy = { "zakl_nepodl_dph", "zakl_dan1", "dan1", "zakl_dan2", "dan2", "zakl_dan3", "dan3", "cest_sluz", "pouzit_zboz1", "pouzit_zboz2", "pouzit_zboz3", "urceno_cerp_zuct", "cerp_zuct" };
            double[] castky = { zaklNepodlDph, zaklDan1, dan1, zaklDan2, dan2, zaklDan3, dan3, cestSluz, pouzitZboz1, pouzitZboz2, pouzitZboz3, urcenoCerpZuct, cerpZuct };
            for (int i = 0; i < nazvy.Length; i++)
                if (castky[i] != 0) data.Add(new XAttribute(nazvy[i], Castka(castky[i])));
            data.Add(new XAttribute("rezim", rezim));
            // The security header carries only the certificate as a token. The EET service
            // requires the message body to be signed with a WS-Security XML signature, and this
            // stub adds none.
            var zprava = new XElement(s + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap),
                new XElement(s + "Header", new XElement(w + "Security", new XElement(w + "BinarySecurityToken", Convert.ToBase64String(cert.RawData)))),
                new XElement(s + "Body", new XElement(e + "Trzba",
                    new XElement(e + "Hlavicka", new XAttribute("uuid_zpravy", Guid.NewGuid()), new XAttribute("dat_odesl", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz", CultureInfo.InvariantCulture)),
                        new XAttribute("prvni_zaslani", prvniZaslani ? "true" : "false"), new XAttribute("overeni", overeni ? "true" : "false")),
                    data,
                    new XElement(e + "KontrolniKody",
                        new XElement(e + "pkp", new XAttribute("digest", "SHA256"), new XAttribute("cipher", "RSA2048"), new XAttribute("encoding", "base64"), pkpText),
                        new XElement(e + "bkp", new XAttribute("digest", "SHA1"), new XAttribute("encoding", "base16"), bkp)))));

            var request = (HttpWebRequest)WebRequest.Create(urlEetServer);
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            request.Headers["SOAPAction"] = "http://fs.mfcr.cz/eet/OdeslaniTrzby";
            if (dokladTimeout > 0) request.Timeout = (int)dokladTimeout;
            if (!string.IsNullOrEmpty(proxyServer))
                request.Proxy = new WebProxy(proxyServer) { Credentials = string.IsNullOrEmpty(proxyUser) ? null : new NetworkCredential(proxyUser, proxyPassword) };
            try
            {
                byte[] body = Encoding.UTF8.GetBytes(zprava.ToString(SaveOptions.DisableFormatting));
                using (var stream = request.GetRequestStream()) stream.Write(body, 0, body.Length);
                string odpoved;
                try
                {
                    using (var response = request.GetResponse()) odpoved = new StreamReader(response.GetResponseStream()).ReadToEnd();
                }
                catch (WebException ex) when (ex.Response != null)
                {
                    odpoved = new StreamReader(ex.Response.GetResponseStream()).ReadToEnd();
                }
                var odp = XDocument.Parse(odpoved).Root.Element(s + "Body").Element(e + "Odpoved");
                var potvrzeni = odp.Element(e + "Potvrzeni");
                if (potvrzeni != null) return "FIK=" + (string)potvrzeni.Attribute("fik") + kody;
                var chyba = odp.Element(e + "Chyba");
                return "CHYBA=" + (string)chyba.Attribute("kod") + " " + chyba.Value + kody;
            }
            catch (WebException ex) when (ex.Status == WebExceptionStatus.Timeout)
            {
                if (onTechnicTimeout != IntPtr.Zero)
                    Marshal.GetDelegateForFunctionPointer<TGetStrProc>(onTechnicTimeout)("Služba EET neodpověděla do " + dokladTimeout + " ms");
                return "CHYBA=timeout" + kody;
            }
        }

        /// <summary>Amounts go with two decimals and a dot, as the schema wants.</summary>
        public static string Castka(double value)
        {
            return value.ToString("0.00", CultureInfo.InvariantCulture);
        }

        /// <summary>BKP: SHA-1 of the PKP bytes, 40 hex digits in five groups of eight.</summary>
        public static string Bkp(byte[] pkp)
        {
            string hex;
            using (var sha = SHA1.Create()) hex = BitConverter.ToString(sha.ComputeHash(pkp)).Replace("-", "");
            return string.Join("-", hex.Substring(0, 8), hex.Substring(8, 8), hex.Substring(16, 8), hex.Substring(24, 8), hex.Substring(32, 8));
        }
    }
}
