/*
 * PDF versions 1.0 to 2.0 numbered 0 to 8, with Unknown as 9 for unmapped versions.
 */
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Enums
{
    [ComVisible(true)]
    public enum EnPdfVersion
    {
        Pdf_1_0 = 0,
        Pdf_1_1 = 1,
        Pdf_1_2 = 2,
        Pdf_1_3 = 3,
        Pdf_1_4 = 4,
        Pdf_1_5 = 5,
        Pdf_1_6 = 6,
        Pdf_1_7 = 7,
        Pdf_2_0 = 8,
        Unknown = 9
    }
}
