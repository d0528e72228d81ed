/*
 * COM-visible enum with explicit consecutive values from 0 to 14, one per member. Declaration
 * order therefore equals numeric order, and nevypraveno, at 0, is the default.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum sStavZasilky
    {
        nevypraveno = 0,
        vypraveno = 1,
        doruceno = 2,
        vracenojinyduvodovereno = 3,
        vracenojinyduvodneovereno = 4,
        vracenoadresatneznamy = 5,
        vracenoadresatseodstehoval = 6,
        vracenoneprijato = 7,
        vracenonevyzadano = 8,
        nedorucenozpracovano = 9,
        vracenoadresanedostatecna = 10,
        stornovano = 11,
        zalozenoessl = 12,
        odeslanovypravnaessl = 13,
        dorucenofikci = 14
    }
}
