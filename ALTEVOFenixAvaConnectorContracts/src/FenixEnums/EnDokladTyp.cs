/*
 * COM-visible enum declared out of numeric order; only the explicit values, 0 to 80 in steps of
 * 10, matter.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnDokladTyp
    {
        Obecny = 0,
        Faktura = 10,
        PokladniDoklad = 50,
        PohledavkaDoklad = 30,
        Objednavka = 40,
        Upominka = 20,
        Smlouva = 70,
        BankovniVypis = 80,
        UcetniDoklad = 60
    }
}
