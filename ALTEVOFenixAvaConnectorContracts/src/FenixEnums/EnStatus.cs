/*
 * Declared out of order; OK has value 0 and is therefore the default.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnStatus
    {
        Cancelled=3,
        Error=2,
        OK=0,
        Warning=1
    }
}
