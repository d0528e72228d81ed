/*
 * COM-visible enum whose members each carry Czech display text in a Description attribute. Values
 * are explicit and sparse, from 1 to 999, and declared out of numeric order, so only the value
 * itself is stable. No member is 0, so an unset field matches none of them.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnUloha
    {
        [Description("Faktury vydané")]
        FakturyVydane = 60,
        [Description("Objednávky dodavatelské")]
        ObjednavkyDodavatelske = 300,
        [Description("Pohledávky a poplatky")]
        PohledavkyAPoplatky = 100,
        [Description("Faktury došlé")]
        FakturyDosle = 10,
        /// <summary>
        /// Ucetnictvi has the lowest value, 1, though it is declared fifth.
        /// </summary>
        [Description("Účetnictví")]
        Ucetnictvi = 1,
        [Description("Majetek")]
        Majetek = 20,
        [Description("Sklady")]
        Sklady = 40,
        [Description("Drobný majetek")]
        DrobnyMajetek = 80,
        [Description("Pokladna")]
        Pokladna = 90,
        [Description("Rozpočet")]
        Rozpocet = 130,
        [Description("Banka")]
        Banka = 200,
        [Description("Výkaznictví")]
        Vykaznictvi = 310,
        [Description("Schvalování")]
        Schvalovani = 320,
        [Description("Matrika")]
        Matrika = 330,
        [Description("Vidimace/Legalizace")]
        VidimaceLegalizace = 340,
        [Description("Jiné")]
        Jine = 999
    }
}
