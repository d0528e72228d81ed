/*
 * COM-visible enum with Czech Description text. BezSpisu, at value 0, is the default, followed by
 * values 1 and 2.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum EnPraceSeSpisem
    {
        [Description("Bez spisu")]
        BezSpisu = 0,
        [Description("Vždy nový spis")]
        VzdyNovySpis = 1,
        [Description("Existující spis")]
        ExistujiciSpis = 2
    }
}
