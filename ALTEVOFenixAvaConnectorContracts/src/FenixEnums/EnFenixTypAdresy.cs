/*
 * COM-visible enum with Czech Description text. Its names and values, 10 to 40, are identical to
 * EnAdresaVypraveni, so values convert by cast.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnFenixTypAdresy
    {
        [Description("Datová schránka")]
        DatovaSchranka = 10,
        [Description("Adresa doručení")]
        AdresaDoruceni = 20,
        [Description("Poštovní adresa")]
        PostovniAdresa = 30,
        [Description("El. adresa")]
        ElAdresa = 40
    }
}
