/*
 * Neurcen is declared last but has value 0, so it is the default for an unset field.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnDruhPriloh
    {
        [Description("Analogová")]
        Analog = 10,
        [Description("Digitální")]
        Digital = 20,
        [Description("Neurčen")]
        Neurcen = 0
    }
}
