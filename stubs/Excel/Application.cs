// Stand-in for the COM server "Excel.Application": only the members PDFmaker calls to print a
// workbook on a PDF printer (the sheet is read as text, one row a line, cells separated by tabs).
using System.Runtime.InteropServices;
using PdfPrinters;

namespace Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(this); }

        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook { get; internal set; }
        public string ActivePrinter { get; set; } = "";

        public void Quit() { ActiveWorkbook = null; }
    }

    public class Workbooks
    {
        readonly Application _app;
        internal Workbooks(Application app) { _app = app; }

        public Workbook Open(string Filename) => _app.ActiveWorkbook = new Workbook(_app, Filename);
    }

    public class Workbook
    {
        readonly Application _app;
        internal Workbook(Application app, string fullName) { _app = app; FullName = fullName; }

        public string FullName { get; }

        public void PrintOut(string ActivePrinter = null) => Print2PDF.PrintOut(FullName, ActivePrinter ?? _app.ActivePrinter);

        public void Close(bool SaveChanges = false) { if (_app.ActiveWorkbook == this) _app.ActiveWorkbook = null; }
    }
}
