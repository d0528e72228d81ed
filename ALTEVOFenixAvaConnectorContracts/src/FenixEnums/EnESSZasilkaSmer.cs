/*
 * No member has value 0, so an unset field holds an unnamed value.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnESSZasilkaSmer
    {
        vypraveni = 10,
        doruceni = 20
    }
}
