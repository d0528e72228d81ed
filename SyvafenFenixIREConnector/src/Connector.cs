/*
 * Declares Connector as the COM-creatable class. It derives from ComConnectorPredek and implements
 * _Connector, and its Guid matches ClassId. ClassInterfaceType.None generates no class interface,
 * so COM clients reach the object through _Connector. It also defines EStavIsir, the result type
 * of the Aktualizuj methods.
 */
using Syvafen.Fenix.IRE.Business;
using Syvafen.Fenix.IRE.UI;
using Syvafen.Fenix.SpolecneKlient;
using Microsoft.VisualBasic;
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Syvafen.Fenix.IRE.Connector
{
    /// <summary>
    /// Třída definuje rozhraní metod a vlastností třídy Connector do prostředí OLE
    /// </summary>
    [Guid("66eda89f-90c7-4d11-8e0b-e71c7774ee60")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComClass(ClassId, InterfaceId, EventsId)]
    public partial class Connector : ComConnectorPredek, Connector._Connector
    {
        #region + ENUM
        /// <summary>
        /// The values 0 to 14 are consecutive, NEZJIŠTĚNO is -1 and Nejednoznačné jumps to 101.
        /// Range checks on a cast result must allow for both outliers.
        /// </summary>
        public enum EStavIsir
        {
            NEZJIŠTĚNO = -1,
            // ----------------------------------
            // hodnoty zaznamu subjektu z ISIR
            // ----------------------------------
            NEMÁ_ZÁPIS = 0,
            MYLNÝ_ZÁP = 1,
            NEVYRIZENA = 2,
            OBZIVLA = 3,
            ODSKRTNUTA = 4,
            VYRIZENA = 5,
            PRAVOMOCNA = 6,
            KONKURS = 7,
            ZRUŠENO_VS = 8,
            KPO_ZRUŠ = 9,
            ÚPADEK = 10,
            REORGANIZACE = 11,
            ODDLUŽENÍ = 12,
            MORATORIUM = 13,
            NEVYR_POST = 14,
            Nejednoznačné = 101
        }
        #endregion
    }
}
