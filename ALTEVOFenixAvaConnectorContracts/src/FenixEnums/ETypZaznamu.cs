/*
 * COM-visible enum with two explicitly fixed values, 68 and 83.
 */
using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    [ComVisible(true)]
    public enum ETypZaznamu
    {
        Dokument = 68,
        Spis = 83
    }
}
