/*
 * COM-visible enum with implicit values 0 to 6, matching the first seven sStavDokumentu members by
 * name and value.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EStav
    {   
        nevyrizen,
        vyrizen,
        uzavren,
        predanDoSpisovny,
        predanDoArchivu,
        stornovan,
        skartovan,
    }
}
