// Stand-in for the COM server "Word.Application": only the members PDFmaker calls to print a .doc/.rtf
// document on a PDF printer. Printing hands the document to the printer stand-in named ActivePrinter.
using System.Collections.Generic;
using System.Runtime.InteropServices;
using PdfPrinters;

namespace Word
{
    [ProgId("Word.Application")]
    public class Application
    {
        public Application() { Documents = new Documents(this); }

        public Documents Documents { get; }
        public Document ActiveDocument { get; internal set; }
        public string ActivePrinter { get; set; } = "";
        /// <summary>
        /// Fixed at 0 here, whereas Word's property gives the number of print jobs still waiting in
        /// its background print queue.
        /// </summary>
        public int BackgroundPrintingStatus => 0;

        public void Quit(object SaveChanges = null) { ActiveDocument = null; }
    }

    public class Documents
    {
        readonly Application _app;
        readonly List<Document> _open = new List<Document>();
        internal Documents(Application app) { _app = app; }

        public Document Open(string FileName)
        {
            var doc = new Document(_app, FileName);
            _open.Add(doc);
            _app.ActiveDocument = doc;
            return doc;
        }

        internal void Remove(Document doc)
        {
            _open.Remove(doc);
            _app.ActiveDocument = _open.Count > 0 ? _open[_open.Count - 1] : null;
        }
    }

    public class Document
    {
        readonly Application _app;
        internal Document(Application app, string fullName) { _app = app; FullName = fullName; }

        public string FullName { get; }

        public void PrintOut(object Background = null) => Print2PDF.PrintOut(FullName, _app.ActivePrinter);

        public void Close(object SaveChanges = null) => _app.Documents.Remove(this);
    }
}
