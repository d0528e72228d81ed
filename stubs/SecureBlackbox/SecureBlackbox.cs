// Stand-in for the third-party PDF signing library SecureBlackbox (namespaces SB*), which is not served:
// only the types and members that PDFmaker calls. Signing writes a CMS (PKCS#7) signature made with
// System.Security.Cryptography.Pkcs into the PDF through PDFsharp.
// Licence: the vendor's library checks the key given to SetLicenseKey. This stand-in holds nothing to
// verify a key against, so it accepts none: every key is refused with ELicenseError.
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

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
        /// <summary>
        /// copyPrivateKey is ignored and the same certificate object is stored, not a copy; the
        /// library's memory storage adds a copy of the certificate and takes its private key along
        /// only when copyPrivateKey is true.
        /// </summary>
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

        /// <summary>
        /// Open only keeps the stream and reads nothing from it until Close signs, so a stream that
        /// is not a PDF goes unnoticed here, whereas the library's Open parses the document.
        /// </summary>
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
                PdfPrinters.CmsPdfSigner.Sign(_stream, cert, sig.AuthorName, sig.Location, sig.Reason, !sig.Invisible, sig.SigningTime);
            }
            _stream = null;
        }
    }
}
