// Stand-in for the virtual printer PDFCreator and its COM server "PDFCreator.clsPDFCreator": only the
// members PDFmaker calls. A printed file is saved by autosave as <AutosaveDirectory>\<AutosaveFilename>.pdf.
using System.IO;
using System.Runtime.InteropServices;

namespace PdfPrinters
{
    [ProgId("PDFCreator.clsPDFCreator")]
    public class clsPDFCreator
    {
        public clsPDFCreatorOptions cOptions { get; set; } = new clsPDFCreatorOptions();
        public string cDefaultPrinter { get; set; } = "";
        public bool cPrinterStop { get; set; } = true;

        /// <summary>
        /// Always returns true here, and no printer is started.
        /// </summary>
        public bool cStart(string parameters, bool forceInitialize) => true;

        public bool cIsPrintable(string fileName) => PdfPrint.IsPrintable(fileName);

        public void cClearCache() { }

        public void cClose() { }

        public void cPrintFile(string fileName)
        {
            // With autosave off nothing is printed, where the real printer would ask for a file
            // name.
            if (cOptions.UseAutosave == 0 || cOptions.UseAutosaveDirectory == 0) return;
            PdfPrint.Print(fileName, Path.Combine(cOptions.AutosaveDirectory, cOptions.AutosaveFilename + ".pdf"));
        }
    }

    public class clsPDFCreatorOptions
    {
        public int UseAutosave { get; set; }
        public int UseAutosaveDirectory { get; set; }
        public int AutosaveStartStandardProgram { get; set; }
        public string AutosaveDirectory { get; set; } = "";
        public string AutosaveFilename { get; set; } = "";
        public int AutosaveFormat { get; set; }
        public int PDFCompressionTextCompression { get; set; }
    }
}
