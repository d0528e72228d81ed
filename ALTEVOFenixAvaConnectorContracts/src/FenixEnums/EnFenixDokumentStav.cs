using System.Runtime.InteropServices;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    /// <summary>
    /// Status dokumentu pro import z brány do FeNIX
    /// </summary>
    [ComVisible(true)]
    public enum EnFenixDokumentStav
    {
        //Dokument je v průběhu zpracování
        VeZpracovani = 10,

        //Dokument je zpracován a uložen
        Zpracovano = 20,

        /// <summary>
        /// The numeric values must match the import status codes.
        /// </summary>
        Nezpracovano = 30,

        Vraceno = 40
    }
}
