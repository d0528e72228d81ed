/*
 * Explicit values are 10 and 20, so the default 0 matches no member.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnEssDokumentSmer
    {
        Odeslany = 10,
        Prijaty = 20
    }
}
