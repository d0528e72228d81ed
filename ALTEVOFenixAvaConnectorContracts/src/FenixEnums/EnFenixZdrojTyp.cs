/*
 * Values are fixed at 10, 20 and 99, and none is 0.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnFenixZdrojTyp
    {
        Ico = 10,
        Kniha = 20,
        Jine = 99,
    }
}
