/*
 * COM-visible enum with Czech Description text. Neurceno, at value 0, is the default.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnESSDrzeni
    {
        [Description("Neurčeno")]
        Neurceno = 0,
        [Description("ESSL")]
        Essl = 10,
        [Description("ISSD")]
        Issd = 20
    }
}
