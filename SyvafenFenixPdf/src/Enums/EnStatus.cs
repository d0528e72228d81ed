/*
 * Outcome levels for VysledekStatus; the code shown sets only OK and Error.
 */
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Enums
{
    [ComVisible(true)]
    public enum EnStatus
    {
        OK = 0,
        Warning = 1,
        Error = 2
    }
}
