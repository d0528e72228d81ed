// Stand-in for the third-party PDF signing library SecureBlackbox (namespaces SB*), which is not served:
// only the types and members that PDFmaker calls. Signing writes a CMS (PKCS#7) signature made with
// System.Security.Cryptography.Pkcs into the PDF through PDFsharp.
// Licence: the vendor's library checks the key given to SetLicenseKey. This stand-in holds nothing to
// verify a key against, so it accepts none: every key is refused with ELicenseError.
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.Pkcs;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Signatures;

namespace SBUtils
{
    public class ELicenseError : Exception
    {
        public ELicenseError(string message) : base(message) { }
    }

    public static class __Global
    {
        public static byte[] BytesOfString(string s) => System.Text.Encoding.ASCII.GetBytes(s ?? "");

        public static void SetLicenseKey(byte[] key)
        {
            throw new ELicenseError("SecureBlackbox: the licence key is not valid");
        }
    }
}

namespace SBLicenseManager
{
    public class TElSBLicenseManager : System.ComponentModel.Component
    {
        string _key;
        public string LicenseKey
        {
            get => _key;
            set { if (!string.IsNullOrEmpty(value)) SBUtils.__Global.SetLicenseKey(SBUtils.__Global.BytesOfString(value)); _key = value; }
        }
        public string LicenseKeyFile { get; set; }
        public object RegistryKey { get; set; }
        public object Tag { get; set; }
    }
}

namespace SBX509
{
    public class TElX500Name
    {
        public string CommonName { get; internal set; }
    }

    public class TElX509Certificate
    {
        internal X509Certificate2 Certificate;

        public TElX500Name SubjectName => new TElX500Name { CommonName = Certificate?.GetNameInfo(X509NameType.SimpleName, false) };
        public TElX500Name IssuerName => new TElX500Name { CommonName = Certificate?.GetNameInfo(X509NameType.SimpleName, true) };
        public DateTime ValidFrom => Certificate.NotBefore;
        public DateTime ValidTo => Certificate.NotAfter;

        /// <summary>Loads a certificate with its private key from PFX data; 0 means success.</summary>
        public int LoadFromBufferPFX(byte[] buffer, string password)
        {
            try { Certificate = new X509Certificate2(buffer, password, X509KeyStorageFlags.Exportable); return 0; }
            catch (CryptographicException) { return 1; }
        }
    }
}

namespace SBCustomCertStorage
{
    public class TElCustomCertStorage
    {
        protected readonly List<SBX509.TElX509Certificate> List = new List<SBX509.TElX509Certificate>();
        public int Count => List.Count;
        public IList<SBX509.TElX509Certificate> Certificates => List;
    }

    public class TElMemoryCertStorage : TElCustomCertStorage
    {
        public void Add(SBX509.TElX509Certificate certificate, bool copyPrivateKey) => List.Add(certificate);
        public void Clear() => List.Clear();
    }
}

namespace SBWinCertStorage
{
    public class TElStringList : List<string>
    {
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }

    // The certificates of the current user's system stores named in SystemStores.
    public class TElWinCertStorage : SBCustomCertStorage.TElCustomCertStorage
    {
        public TElWinCertStorage() { SystemStores = new Stores(this); }

        public TElStringList SystemStores { get; }

        public class Stores : TElStringList
        {
            readonly TElWinCertStorage _owner;
            internal Stores(TElWinCertStorage owner) { _owner = owner; }

            public new void Add(string store) { base.Add(store); _owner.Load(); }
            public new void Clear() { base.Clear(); _owner.Load(); }
        }

        void Load()
        {
            List.Clear();
            foreach (string name in SystemStores)
                using (var store = new X509Store(name, StoreLocation.CurrentUser))
                {
                    store.Open(OpenFlags.ReadOnly);
                    foreach (var c in store.Certificates) List.Add(new SBX509.TElX509Certificate { Certificate = c });
                }
        }
    }
}

namespace SBPDFSecurity
{
    public static class __Global
    {
        public static void Initialize() { }
    }

    public class TElPDFPublicKeySecurityHandler
    {
        public SBCustomCertStorage.TElCustomCertStorage CertStorage { get; set; }
    }
}

namespace SBPDF
{
    public static class __Global
    {
        public static void Initialize() { }
    }

    public class TElPDFSignature
    {
        public SBPDFSecurity.TElPDFPublicKeySecurityHandler Handler { get; set; }
        public string AuthorName { get; set; }
        public string Location { get; set; }
        public string Reason { get; set; }
        public bool Invisible { get; set; } = true;
        public DateTime SigningTime { get; set; }
    }

    public class TElPDFDocument
    {
        Stream _stream;
        readonly List<TElPDFSignature> _signatures = new List<TElPDFSignature>();

        public IList<TElPDFSignature> Signatures => _signatures;

        public void Open(Stream stream) { _stream = stream; _signatures.Clear(); }

        public int AddSignature()
        {
            _signatures.Add(new TElPDFSignature());
            return _signatures.Count - 1;
        }

        /// <summary>Closes the document; with <paramref name="saveChanges"/> the added signature is written into the stream.</summary>
        public void Close(bool saveChanges)
        {
            if (saveChanges && _signatures.Count > 0)
            {
                var sig = _signatures[_signatures.Count - 1];
                var cert = sig.Handler.CertStorage.Certificates[0].Certificate;
                PdfPrinters.SystemFontResolver.Install();
                var ms = new MemoryStream();
                _stream.Position = 0;
                _stream.CopyTo(ms);
                ms.Position = 0;
                using (var doc = PdfReader.Open(ms, PdfDocumentOpenMode.Modify))
                {
                    var options = new DigitalSignatureOptions
                    {
                        ContactInfo = sig.AuthorName, Location = sig.Location, Reason = sig.Reason,
                        Rectangle = sig.Invisible ? new PdfSharp.Drawing.XRect() : new PdfSharp.Drawing.XRect(36, 36, 200, 50)
                    };
                    DigitalSignatureHandler.ForDocument(doc, new CmsSigner(cert, sig.SigningTime), options);
                    var output = new MemoryStream();
                    doc.Save(output, false);
                    _stream.SetLength(0);
                    output.Position = 0;
                    output.CopyTo(_stream);
                    _stream.Flush();
                }
            }
            _stream = null;
        }

        // Detached CMS signature (SHA-256) over the byte ranges PDFsharp hands over.
        class CmsSigner : IDigitalSigner
        {
            readonly X509Certificate2 _cert;
            readonly DateTime _time;
            public CmsSigner(X509Certificate2 cert, DateTime time) { _cert = cert; _time = time; }

            public string CertificateName => _cert.GetNameInfo(X509NameType.SimpleName, false);

            public Task<int> GetSignatureSizeAsync() => Task.FromResult(8192);

            public Task<byte[]> GetSignatureAsync(Stream stream)
            {
                stream.Position = 0;
                var data = new byte[stream.Length];
                for (int read = 0, n; read < data.Length && (n = stream.Read(data, read, data.Length - read)) > 0;) read += n;
                var cms = new SignedCms(new ContentInfo(data), true);
                var signer = new System.Security.Cryptography.Pkcs.CmsSigner(_cert) { DigestAlgorithm = new Oid("2.16.840.1.101.3.4.2.1") };
                if (_time != default(DateTime)) signer.SignedAttributes.Add(new Pkcs9SigningTime(_time));
                cms.ComputeSignature(signer);
                return Task.FromResult(cms.Encode());
            }
        }
    }
}
