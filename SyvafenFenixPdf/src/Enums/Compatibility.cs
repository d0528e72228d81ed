/*
 * Lists compatibility levels; ConvertPdfToPdfA accepts only the three PDF/A values.
 */
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Enums
{
    [ComVisible(true)]
    public enum Compatibility
    {
        Pdf = 0,
        PdfA1b = 1,
        PdfA2b = 2,
        PdfA3b = 3,
    }
}
