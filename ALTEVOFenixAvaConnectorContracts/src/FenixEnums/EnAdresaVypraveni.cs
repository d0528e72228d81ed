/*
 * COM-visible enum whose Description attributes hold Czech display text. Its members and values,
 * 10 to 40, match EnFenixTypAdresy one for one.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnAdresaVypraveni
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
