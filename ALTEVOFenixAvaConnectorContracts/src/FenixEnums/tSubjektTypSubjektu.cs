/*
 * After Fyzicka = 1, values continue implicitly: Osvc 2, Pravnicka 3, Zamestnanec 4, Utvar 5.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum tSubjektTypSubjektu
    {
        Neurceno = 0,
        Fyzicka = 1,
        Osvc,
        Pravnicka,
        Zamestnanec,
        Utvar
    }
}
