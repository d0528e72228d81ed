// Stand-in for the virtual printer Print2PDF: a document printed on it is saved as a PDF into the
// folder of the printer's own setting SavePath, as <name>.pdf or, when taken, <name>001.pdf ...;
// with its setting PDF_Signature on, signed with the certificate named in SignedPDF_Signer_Name.
using System.IO;
using System.Security.Cryptography.X509Certificates;
using Microsoft.Win32;

namespace PdfPrinters
{
    public static class Print2PDF
    {
        public const string Name = "Print2PDF";
        const string SdkNode = @"HKEY_CURRENT_USER\Software\Software602\Print2PDF\PDF\SDK\";

        /// <summary>Prints <paramref name="file"/> on the printer <paramref name="printerName"/>; returns the PDF made or null.</summary>
        public static string PrintOut(string file, string printerName)
        {
            if (printerName != Name) return null;
            string folder = (string)Registry.GetValue(SdkNode, "SavePath", null) ?? Path.GetDirectoryName(file);
            string name = Path.Combine(folder, Path.GetFileNameWithoutExtension(file));
            string pdf = name + ".pdf";
            for (int i = 1; File.Exists(pdf); i++) pdf = name + i.ToString("000") + ".pdf";
            PdfPrint.Print(file, pdf);
            // signing set up by the caller: the certificate of the current user's store named after "CN="
            if (System.Convert.ToString(Registry.GetValue(SdkNode, "PDF_Signature", 0)) == "1")
            {
                string signer = (string)Registry.GetValue(SdkNode, "SignedPDF_Signer_Name", "");
                using (var store = new X509Store(StoreName.My, StoreLocation.CurrentUser))
                {
                    store.Open(OpenFlags.ReadOnly);
                    foreach (var cert in store.Certificates)
                        if (cert.HasPrivateKey && cert.Subject.Substring(cert.Subject.IndexOf("CN=") + 3) == signer)
                        {
                            using (var fs = new FileStream(pdf, FileMode.Open, FileAccess.ReadWrite))
                                CmsPdfSigner.Sign(fs, cert, signer, (string)Registry.GetValue(SdkNode, "SignedPDF_Info_Location", ""),
                                    (string)Registry.GetValue(SdkNode, "SignedPDF_Info_Reason_00", ""), false, System.DateTime.UtcNow);
                            break;
                        }
                }
            }
            return pdf;
        }
    }
}
