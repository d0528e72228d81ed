// Part of the PDF printer stand-ins: PDFsharp takes its font files from the system through fontconfig,
// as a printer driver would.
using System.Diagnostics;
using System.IO;
using PdfSharp.Fonts;

namespace PdfPrinters
{
    class SystemFontResolver : IFontResolver
    {
        public static void Install()
        {
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new SystemFontResolver();
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) =>
            new FontResolverInfo(familyName + (isBold ? ":bold" : "") + (isItalic ? ":italic" : ""));

        public byte[] GetFont(string faceName)
        {
            var start = new ProcessStartInfo("fc-match", "-f %{file} \"" + faceName + "\"") { RedirectStandardOutput = true, UseShellExecute = false };
            using (var p = Process.Start(start))
            {
                string file = p.StandardOutput.ReadToEnd().Trim();
                p.WaitForExit();
                return File.ReadAllBytes(file);
            }
        }
    }
}
