// Stand-in for what a virtual PDF printer does with a printed file: lays the file out on PDF pages
// with PDFsharp. It prints plain text, RTF (its text), tab-separated sheets, images and PDF files.
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace PdfPrinters
{
    public static class PdfPrint
    {
        /// <summary>
        /// .doc and .xls files are laid out as their raw text here, not as their application would
        /// print them.
        /// </summary>
        static readonly string[] TextTypes = { ".txt", ".rtf", ".doc", ".csv", ".xls", ".log", ".xml" };
        static readonly string[] ImageTypes = { ".png", ".jpg", ".jpeg", ".bmp", ".gif", ".tif", ".tiff" };

        public static bool IsPrintable(string file)
        {
            string ext = Path.GetExtension(file).ToLowerInvariant();
            return File.Exists(file) && (ext == ".pdf" || Array.IndexOf(TextTypes, ext) >= 0 || Array.IndexOf(ImageTypes, ext) >= 0);
        }

        /// <summary>Prints <paramref name="file"/> into the PDF file <paramref name="pdf"/>.</summary>
        public static void Print(string file, string pdf)
        {
            if (!IsPrintable(file)) throw new InvalidOperationException("File cannot be printed: " + file);
            string ext = Path.GetExtension(file).ToLowerInvariant();
            if (ext == ".pdf")
            {
                File.Copy(file, pdf, true);
                return;
            }
            using (var doc = new PdfDocument())
            {
                doc.Info.Title = Path.GetFileName(file);
                if (Array.IndexOf(ImageTypes, ext) >= 0)
                    using (var image = XImage.FromFile(file))
                    {
                        var page = doc.AddPage();
                        using (var gfx = XGraphics.FromPdfPage(page))
                        {
                            double scale = Math.Min(1, Math.Min((page.Width.Point - 80) / image.PointWidth, (page.Height.Point - 80) / image.PointHeight));
                            gfx.DrawImage(image, 40, 40, image.PointWidth * scale, image.PointHeight * scale);
                        }
                    }
                else
                    PrintText(doc, ReadText(file));
                doc.Save(pdf);
            }
        }

        static string ReadText(string file)
        {
            string text = File.ReadAllText(file, Encoding.Default);
            return text.TrimStart().StartsWith("{\\rtf") ? RtfToText(text) : text.Replace('\t', ' ');
        }

        // The text of an RTF document: groups of destinations are left out, \par and \line end lines,
        // \'hh and \uN give characters.
        static string RtfToText(string rtf)
        {
            var sb = new StringBuilder();
            int skipDepth = -1, depth = 0;
            var codePage = Encoding.GetEncoding(1252);
            var m = Regex.Match(rtf, @"\\ansicpg(\d+)");
            if (m.Success) try { codePage = Encoding.GetEncoding(int.Parse(m.Groups[1].Value)); } catch (ArgumentException) { }
            foreach (Match t in Regex.Matches(rtf, @"\\([a-z]+)(-?\d+)? ?|\\'([0-9a-fA-F]{2})|\\([{}\\*~])|([{}])|\r|\n|([^\\{}\r\n]+)"))
            {
                if (t.Groups[5].Success)
                {
                    if (t.Value == "{") depth++;
                    else { if (depth == skipDepth) skipDepth = -1; depth--; }
                    continue;
                }
                if (t.Groups[4].Value == "*") { if (skipDepth < 0) skipDepth = depth; continue; }
                if (skipDepth >= 0) continue;
                string word = t.Groups[1].Value;
                if (word == "fonttbl" || word == "colortbl" || word == "stylesheet" || word == "info" || word == "pict") skipDepth = depth;
                else if (word == "par" || word == "line") sb.Append('\n');
                else if (word == "tab") sb.Append(' ');
                else if (word == "u") sb.Append((char)(int.Parse(t.Groups[2].Value) & 0xFFFF));
                else if (t.Groups[3].Success) sb.Append(codePage.GetString(new[] { Convert.ToByte(t.Groups[3].Value, 16) }));
                else if (t.Groups[4].Success) sb.Append(t.Groups[4].Value == "~" ? " " : t.Groups[4].Value);
                else if (t.Groups[6].Success) sb.Append(t.Value);
            }
            return sb.ToString();
        }

        static void PrintText(PdfDocument doc, string text)
        {
            SystemFontResolver.Install();
            var font = new XFont("DejaVu Sans", 10);
            const double margin = 50, lineHeight = 13;
            PdfPage page = null;
            XGraphics gfx = null;
            double y = 0;
            foreach (string line in text.Replace("\r\n", "\n").Split('\n'))
            {
                if (page == null || y > page.Height.Point - margin)
                {
                    gfx?.Dispose();
                    page = doc.AddPage();
                    gfx = XGraphics.FromPdfPage(page);
                    y = margin;
                }
                // Lines longer than the page run past its right edge, since no line wrapping is
                // done here, unlike a real print.
                gfx.DrawString(line, font, XBrushes.Black, margin, y);
                y += lineHeight;
            }
            gfx?.Dispose();
        }
    }
}
