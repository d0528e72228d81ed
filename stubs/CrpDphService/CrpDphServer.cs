// Stand-in for the VAT-payer register's SOAP service (rozhraniCRPDPH) on 127.0.0.1: getStatusNespolehlivyPlatce
// answers, for each DIC asked, whether the payer is unreliable, its tax office and its published accounts,
// from its data file (crpdph-data.xml beside the program); a DIC not in the file is NENALEZEN.
// Start: CrpDphService [port] [data file]; the service answers on every path of the port.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace CrpDphService
{
    /// <summary>
    /// Loads the register file once, at construction. For each request, it builds one
    /// statusPlatceDPH for every dic element found anywhere in the body, matching on the dic
    /// attribute of the platce entries, and wraps the result in a SOAP envelope. Each account's
    /// attributes other than its publication date become attributes of standardniUcet. The status
    /// block is fixed at code 0 and "OK" and carries today's date.
    /// </summary>
    public class CrpDphServer
    {
        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        private static readonly XNamespace Crp = "http://adis.mfcr.cz/rozhraniCRPDPH/";
        private readonly HttpListener listener;
        private readonly XElement data;

        public CrpDphServer(int port, string dataFile)
        {
            data = XElement.Load(dataFile);
            listener = HttpStubServer.Listen("http://127.0.0.1:" + port + "/", this, Answer);
        }

        public void Stop() => listener.Close();

        private void Answer(HttpListenerContext ctx)
        {
            XElement request;
            using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) request = XElement.Parse(r.ReadToEnd());
            var odpoved = new XElement(Crp + "StatusNespolehlivyPlatceResponse", new XAttribute("xmlns", Crp.NamespaceName),
                new XElement(Crp + "status", new XAttribute("odpovedGenerovana", DateTime.Today.ToString("yyyy-MM-dd")),
                    new XAttribute("statusCode", 0), new XAttribute("statusText", "OK")));
            foreach (var dic in request.Descendants(Crp + "dic").Select(d => d.Value.Trim()))
            {
                var platce = data.Elements("platce").FirstOrDefault(p => (string)p.Attribute("dic") == dic);
                var info = new XElement(Crp + "statusPlatceDPH", new XAttribute("dic", dic),
                    new XAttribute("nespolehlivyPlatce", platce == null ? "NENALEZEN" : (string)platce.Attribute("nespolehlivyPlatce")));
                if (platce != null)
                {
                    if (platce.Attribute("datumZverejneniNespolehlivosti") != null) info.Add(new XAttribute("datumZverejneniNespolehlivosti", (string)platce.Attribute("datumZverejneniNespolehlivosti")));
                    info.Add(new XAttribute("cisloFu", (string)platce.Attribute("cisloFu")));
                    info.Add(new XElement(Crp + "zverejneneUcty", platce.Elements("ucet").Select(u => new XElement(Crp + "ucet",
                        new XAttribute("datumZverejneni", (string)u.Attribute("datumZverejneni")),
                        new XElement(Crp + "standardniUcet", u.Attributes().Where(a => a.Name != "datumZverejneni").Select(a => new XAttribute(a.Name, a.Value)))))));
                }
                odpoved.Add(info);
            }
            var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", odpoved));
            var bytes = Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting));
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8742;
            string file = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crpdph-data.xml");
            new CrpDphServer(port, file);
            Console.WriteLine("CRPDPH stand-in on http://127.0.0.1:" + port + "/");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
