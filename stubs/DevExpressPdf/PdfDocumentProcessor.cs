// Stand-in for DevExpress.Pdf (a commercial library that is not served here): only the types and
// members that Syvafen.Fenix.Pdf calls, handing the work on to PDFsharp.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Advanced;
using PdfSharp.Pdf.IO;
using SharpDocument = PdfSharp.Pdf.PdfDocument;

namespace DevExpress.Pdf
{
    public enum PdfFileVersion { Pdf_1_0, Pdf_1_1, Pdf_1_2, Pdf_1_3, Pdf_1_4, Pdf_1_5, Pdf_1_6, Pdf_1_7, Pdf_2_0 }

    public enum PdfCompatibility { Pdf = 0, PdfA1b = 1, PdfA2b = 2, PdfA3b = 3 }

    public class PdfCreationOptions
    {
        public PdfCompatibility Compatibility { get; set; }
    }

    public class PdfRectangle
    {
        public PdfRectangle(double left, double bottom, double right, double top)
        {
            Left = left; Bottom = bottom; Right = right; Top = top;
        }
        public double Left { get; }
        public double Bottom { get; }
        public double Right { get; }
        public double Top { get; }
    }

    public class PdfFileAttachment
    {
        public DateTime? CreationDate { get; set; }
        public string Description { get; set; }
        public string FileName { get; set; }
        public string MimeType { get; set; }
        public byte[] Data { get; set; }
        public int Size => Data == null ? 0 : Data.Length;
    }

    public class PdfPage
    {
        internal byte[] Source;      // the document the page was read from
        internal int Index;
        internal PdfSharp.Pdf.PdfPage Target;
        public PdfRectangle MediaBox { get; internal set; }
    }

    public class PdfDocument
    {
        internal SharpDocument Inner;
        internal PdfDocument(SharpDocument inner, byte[] source)
        {
            Inner = inner;
            int v = inner.Version;
            Version = v >= 20 ? PdfFileVersion.Pdf_2_0 : (PdfFileVersion)Math.Max(0, Math.Min(7, v - 10));
            Pages = new List<PdfPage>();
            for (int i = 0; i < inner.PageCount; i++)
            {
                var box = inner.Pages[i].MediaBox;
                Pages.Add(new PdfPage { Source = source, Index = i, MediaBox = new PdfRectangle(box.X1, box.Y1, box.X2, box.Y2) });
            }
        }

        public PdfFileVersion Version { get; }
        public IList<PdfPage> Pages { get; }

        public IEnumerable<PdfFileAttachment> FileAttachments
        {
            get
            {
                var list = new List<PdfFileAttachment>();
                var names = Inner.Internals.Catalog.Elements.GetDictionary("/Names");
                var tree = names?.Elements.GetDictionary("/EmbeddedFiles");
                if (tree != null) Collect(tree, list);
                return list;
            }
        }

        static PdfItem Resolve(PdfItem item) => item is PdfReference r ? r.Value : item;

        static void Collect(PdfDictionary node, List<PdfFileAttachment> list)
        {
            var kids = node.Elements.GetArray("/Kids");
            if (kids != null)
                foreach (var kid in kids.Elements)
                    if (Resolve(kid) is PdfDictionary d) Collect(d, list);
            var pairs = node.Elements.GetArray("/Names");
            if (pairs == null) return;
            for (int i = 0; i + 1 < pairs.Elements.Count; i += 2)
            {
                if (!(Resolve(pairs.Elements[i + 1]) is PdfDictionary spec)) continue;
                var file = spec.Elements.GetDictionary("/EF")?.Elements.GetDictionary("/F");
                if (file?.Stream == null) continue;
                string name = spec.Elements.GetString("/UF");
                if (string.IsNullOrEmpty(name)) name = spec.Elements.GetString("/F");
                string subtype = file.Elements.GetName("/Subtype");
                list.Add(new PdfFileAttachment
                {
                    FileName = name,
                    Description = spec.Elements.GetString("/Desc"),
                    MimeType = string.IsNullOrEmpty(subtype) ? null : subtype.TrimStart('/').Replace("#2F", "/").Replace("#2f", "/"),
                    Data = file.Stream.UnfilteredValue
                });
            }
        }
    }

    public class PdfDocumentProcessor : IDisposable
    {
        PdfCompatibility _compatibility;

        public PdfDocument Document { get; private set; }

        public void LoadDocument(string path) => LoadDocument(new MemoryStream(File.ReadAllBytes(path)));

        public void LoadDocument(Stream stream)
        {
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            byte[] bytes = ms.ToArray();
            ms.Position = 0;
            Document = new PdfDocument(PdfReader.Open(ms, PdfDocumentOpenMode.Modify), bytes);
        }

        public void AttachFile(PdfFileAttachment attachment)
        {
            var doc = Document.Inner;
            var file = new PdfEmbeddedFileStream(doc, new MemoryStream(attachment.Data));
            if (!string.IsNullOrEmpty(attachment.MimeType)) file.Elements.SetName("/Subtype", attachment.MimeType);
            var param = new PdfDictionary(doc);
            param.Elements.SetInteger("/Size", attachment.Data.Length);
            if (attachment.CreationDate.HasValue) param.Elements.SetDateTime("/CreationDate", attachment.CreationDate.Value);
            file.Elements["/Params"] = param;
            doc.Internals.AddObject(file);
            var ef = new PdfDictionary(doc);
            ef.Elements.SetReference("/F", file);
            var spec = new PdfDictionary(doc);
            spec.Elements.SetName("/Type", "/Filespec");
            spec.Elements.SetString("/F", attachment.FileName);
            spec.Elements.SetString("/UF", attachment.FileName);
            if (attachment.Description != null) spec.Elements.SetString("/Desc", attachment.Description);
            spec.Elements["/EF"] = ef;
            doc.Internals.AddObject(spec);

            var catalog = doc.Internals.Catalog;
            var names = catalog.Elements.GetDictionary("/Names");
            if (names == null) { names = new PdfDictionary(doc); catalog.Elements["/Names"] = names; }
            var tree = names.Elements.GetDictionary("/EmbeddedFiles");
            if (tree == null) { tree = new PdfDictionary(doc); names.Elements["/EmbeddedFiles"] = tree; }
            var pairs = tree.Elements.GetArray("/Names");
            if (pairs == null) { pairs = new PdfArray(doc); tree.Elements["/Names"] = pairs; }
            pairs.Elements.Add(new PdfString(attachment.FileName));
            pairs.Elements.Add(spec.Reference);
            doc.SetRequiredVersion(14);
        }

        public void SaveDocument(string path)
        {
            using (var fs = File.Create(path)) SaveDocument(fs);
        }

        public void SaveDocument(Stream stream)
        {
            if (_compatibility != PdfCompatibility.Pdf)
            {
                Document.Inner.SetPdfA();
                Document.Inner.Version = _compatibility == PdfCompatibility.PdfA1b ? 14 : 17;
                var saved = new MemoryStream();
                Document.Inner.Save(saved, false);
                // PDFsharp's XMP always says PDF/A-1A; the part and conformance asked for are written
                // over it in place (same length, so the cross-reference offsets stay right).
                var latin1 = Encoding.GetEncoding(28591);
                byte[] bytes = latin1.GetBytes(latin1.GetString(saved.ToArray())
                    .Replace("<pdfaid:part>1<", "<pdfaid:part>" + (int)_compatibility + "<")
                    .Replace("<pdfaid:conformance>A<", "<pdfaid:conformance>B<"));
                stream.Write(bytes, 0, bytes.Length);
                return;
            }
            Document.Inner.Save(stream, false);
        }

        public void CreateEmptyDocument(Stream stream, PdfCreationOptions options)
        {
            _compatibility = options.Compatibility;
            // The stream argument is never used, so the new document stays in memory until
            // SaveDocument writes it. DevExpress writes a document created this way to the given
            // stream.
            var doc = new SharpDocument();
            Document = new PdfDocument(doc, null);
        }

        public PdfPage AddNewPage(PdfRectangle mediaBox)
        {
            var page = Document.Inner.AddPage();
            page.MediaBox = new PdfSharp.Pdf.PdfRectangle(new XPoint(mediaBox.Left, mediaBox.Bottom), new XPoint(mediaBox.Right, mediaBox.Top));
            var result = new PdfPage { Target = page, MediaBox = mediaBox, Index = Document.Pages.Count };
            Document.Pages.Add(result);
            return result;
        }

        public PdfGraphics CreateGraphics() => new PdfGraphics();

        public void Dispose()
        {
            Document?.Inner.Dispose();
        }
    }

    // Records what is drawn and puts it onto a page of the new document.
    public class PdfGraphics : IDisposable
    {
        readonly List<PdfPage> _content = new List<PdfPage>();

        /// <summary>
        /// Both are empty in this stub, so no graphics state is kept or restored. DevExpress saves
        /// and restores the graphics state, including the transformation.
        /// </summary>
        public void SaveGraphicsState() { }
        public void RestoreGraphicsState() { }
        public void DrawPageContent(PdfPage page) => _content.Add(page);

        public void AddToPageForeground(PdfPage page)
        {
            using (var gfx = XGraphics.FromPdfPage(page.Target))
                foreach (var source in _content)
                {
                    var form = XPdfForm.FromStream(new MemoryStream(source.Source));
                    form.PageIndex = source.Index;
                    gfx.DrawImage(form, 0, 0, page.Target.Width.Point, page.Target.Height.Point);
                }
        }

        public void Dispose() { }
    }
}
