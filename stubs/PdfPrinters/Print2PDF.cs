// Stand-in for the virtual printer Print2PDF: a document printed on it is saved as a PDF into the
// folder of the printer's own setting SavePath, as <name>.pdf or, when taken, <name>001.pdf ...
using System.IO;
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
            return pdf;
        }
    }
}
