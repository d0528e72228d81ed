/*
 * Same names and values as sStavDokumentu, so a value converts between the two by cast. Value 10
 * is unused.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum sStavSpisu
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
