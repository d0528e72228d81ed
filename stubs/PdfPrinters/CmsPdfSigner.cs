// Part of the PDF printer stand-ins (also used by the SecureBlackbox stand-in): puts a detached CMS (PKCS#7, SHA-256) signature
// made with System.Security.Cryptography.Pkcs into a PDF through PDFsharp.
using System;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.Pkcs;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using PdfSharp.Drawing;
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Signatures;

namespace PdfPrinters
{
    public static class CmsPdfSigner
    {
        /// <summary>Signs the PDF in <paramref name="pdf"/> and writes the signed document back into it.</summary>
        public static void Sign(Stream pdf, X509Certificate2 cert, string contact, string location, string reason, bool visible, DateTime time)
        {
            SystemFontResolver.Install();
            var ms = new MemoryStream();
            pdf.Position = 0;
            pdf.CopyTo(ms);
            ms.Position = 0;
            using (var doc = PdfReader.Open(ms, PdfDocumentOpenMode.Modify))
            {
                var options = new DigitalSignatureOptions
                {
                    ContactInfo = contact, Location = location, Reason = reason,
                    Rectangle = visible ? new XRect(36, 36, 200, 50) : new XRect()
                };
                DigitalSignatureHandler.ForDocument(doc, new Signer(cert, time), options);
                var output = new MemoryStream();
                doc.Save(output, false);
                pdf.SetLength(0);
                output.Position = 0;
                output.CopyTo(pdf);
                pdf.Flush();
            }
        }

        class Signer : IDigitalSigner
        {
            readonly X509Certificate2 _cert;
            readonly DateTime _time;
            public Signer(X509Certificate2 cert, DateTime time) { _cert = cert; _time = time; }

            public string CertificateName => _cert.GetNameInfo(X509NameType.SimpleName, false);

            public Task<int> GetSignatureSizeAsync() => Task.FromResult(8192);

            public Task<byte[]> GetSignatureAsync(Stream stream)
            {
                stream.Position = 0;
                var data = new byte[stream.Length];
                for (int read = 0, n; read < data.Length && (n = stream.Read(data, read, data.Length - read)) > 0;) read += n;
                var cms = new SignedCms(new ContentInfo(data), true);
                var signer = new CmsSigner(_cert) { DigestAlgorithm = new Oid("2.16.840.1.101.3.4.2.1") };
                if (_time != default(DateTime)) signer.SignedAttributes.Add(new Pkcs9SigningTime(_time));
                cms.ComputeSignature(signer);
                return Task.FromResult(cms.Encode());
            }
        }
    }
}
