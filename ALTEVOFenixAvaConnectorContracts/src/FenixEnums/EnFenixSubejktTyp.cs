/*
 * Same values as EnSubjektTyp, plus Neurceno at 0, which serves as the default.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnFenixSubejktTyp
    {
        Neurceno = 0,
        Zamestnanec = 10,
        CiziOsoba = 20,
        EkonomickySubjekt = 30,
        Platce = 40
    }
}
