/*
 * Values start at 10 with no zero member, so the default value is unnamed.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnSubjektTyp
    {
        Zamestnanec = 10,
        CiziOsoba = 20,
        EkonomickySubjekt = 30,
        Platce = 40
    }
}
