// Stand-in for the records-service vendor's WsClient library (GWsClient): sends the serialized XRG
// request file as the body of a SOAP 1.1 message to Url (SOAPAction = Name) with a WS-Security
// UsernameToken (hashed or plain-text password) or HTTP basic/digest credentials, writes the answer
// to OutputFile and hands the first element of the SOAP body back as ResponseNode. A SOAP fault
// becomes an exception with the fault text.
using System;
using System.IO;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Xml;

namespace Gordic.Tools.WsClient
{
    public class GWsClient
    {
        const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Wsse = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";
        const string Wsu = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-utility-1.0.xsd";
        const string TokenProfile = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-username-token-profile-1.0";

        public string Name { get; set; }
        public string InputFile { get; set; }
        public string Url { get; set; }
        public string PasswordSecurity { get; set; } = "hashed";
        public string User { get; set; }
        public string Pwd { get; set; }
        public string OutputFile { get; set; }
        public XmlNode ResponseNode { get; private set; }

        public void CallWebMethod()
        {
            var body = new XmlDocument();
            body.Load(InputFile);
            var env = new XmlDocument();
            var root = env.AppendChild(env.CreateElement("soap", "Envelope", Soap));
            var header = root.AppendChild(env.CreateElement("soap", "Header", Soap));
            if (PasswordSecurity == "hashed" || PasswordSecurity == "plain-text")
                header.AppendChild(UsernameToken(env));
            root.AppendChild(env.CreateElement("soap", "Body", Soap)).AppendChild(env.ImportNode(body.DocumentElement, true));

            var rq = (HttpWebRequest)WebRequest.Create(Url);
            rq.Method = "POST";
            rq.ContentType = "text/xml; charset=utf-8";
            rq.Headers["SOAPAction"] = "\"" + Name + "\"";
            if (PasswordSecurity == "http-basic" || PasswordSecurity == "http-digest")
            {
                var cache = new CredentialCache();
                cache.Add(new Uri(Url), PasswordSecurity == "http-basic" ? "Basic" : "Digest", new NetworkCredential(User, Pwd));
                rq.Credentials = cache;
                rq.PreAuthenticate = PasswordSecurity == "http-basic";
            }
            using (var s = rq.GetRequestStream()) env.Save(s);

            var answer = new XmlDocument();
            try
            {
                using (var rs = rq.GetResponse()) using (var s = rs.GetResponseStream()) answer.Load(s);
            }
            catch (WebException ex) when (ex.Response != null)
            {
                using (var s = ex.Response.GetResponseStream())
                {
                    try { answer.Load(s); } catch (XmlException) { throw ex; }
                }
            }
            if (!string.IsNullOrEmpty(OutputFile)) answer.Save(OutputFile);
            var ns = new XmlNamespaceManager(answer.NameTable);
            ns.AddNamespace("soap", Soap);
            var fault = answer.SelectSingleNode("/soap:Envelope/soap:Body/soap:Fault", ns);
            if (fault != null) throw new Exception(fault.SelectSingleNode("faultstring")?.InnerText ?? fault.InnerText);
            var first = answer.SelectSingleNode("/soap:Envelope/soap:Body/*", ns);
            if (first == null) throw new Exception("The service answered with an empty SOAP body.");
            var result = new XmlDocument();
            result.AppendChild(result.ImportNode(first, true));
            ResponseNode = result.DocumentElement;
        }

        XmlElement UsernameToken(XmlDocument env)
        {
            var security = env.CreateElement("wsse", "Security", Wsse);
            var token = (XmlElement)security.AppendChild(env.CreateElement("wsse", "UsernameToken", Wsse));
            token.AppendChild(env.CreateElement("wsse", "Username", Wsse)).InnerText = User;
            var password = (XmlElement)token.AppendChild(env.CreateElement("wsse", "Password", Wsse));
            if (PasswordSecurity == "plain-text")
            {
                password.SetAttribute("Type", TokenProfile + "#PasswordText");
                password.InnerText = Pwd;
                return security;
            }
            var nonce = new byte[16];
            using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(nonce);
            var created = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ");
            byte[] digest;
            using (var sha = SHA1.Create())
            {
                var c = Encoding.UTF8.GetBytes(created); var p = Encoding.UTF8.GetBytes(Pwd ?? "");
                var all = new byte[nonce.Length + c.Length + p.Length];
                nonce.CopyTo(all, 0); c.CopyTo(all, nonce.Length); p.CopyTo(all, nonce.Length + c.Length);
                digest = sha.ComputeHash(all);
            }
            password.SetAttribute("Type", TokenProfile + "#PasswordDigest");
            password.InnerText = Convert.ToBase64String(digest);
            var n = (XmlElement)token.AppendChild(env.CreateElement("wsse", "Nonce", Wsse));
            n.SetAttribute("EncodingType", "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-soap-message-security-1.0#Base64Binary");
            n.InnerText = Convert.ToBase64String(nonce);
            token.AppendChild(env.CreateElement("wsu", "Created", Wsu)).InnerText = created;
            return security;
        }
    }
}
