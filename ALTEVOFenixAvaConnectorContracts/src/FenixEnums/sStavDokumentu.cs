/*
 * Values run 0 to 9, then 11, 20 and 21, declared out of order; members with diacritics are valid
 * C# identifiers.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum sStavDokumentu
    {
        nevyrizen = 0,
        vyrizen = 1,
        uzavren = 2,
        predanDoSpisovny = 3,
        predanDoArchivu = 4,
        stornovan = 5,
        skartovan = 6,
        nepřipraven = 20,
        založen = 21,
        znepristupnen = 7,
        prenesen = 8,
        znicen = 9,
        ztracen = 11,
    }
}
