/*
 * Neaktivni, at value 0, is what an unset field reads as.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnEssStavPolozky
    {
        Neaktivni = 0,
        Aktivni = 10
    }
}
