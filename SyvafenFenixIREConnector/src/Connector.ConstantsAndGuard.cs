/*
 * Holds the GUID strings passed to ComClass, the public parameterless constructor that COM
 * activation requires, and the NeniInicializovano guard that the detail and status methods call
 * first.
 */
using Syvafen.Fenix.IRE.Business;
using Syvafen.Fenix.IRE.UI;
using Syvafen.Fenix.SpolecneKlient;
using Microsoft.VisualBasic;
using System.Windows.Forms;

namespace Syvafen.Fenix.IRE.Connector
{
    public partial class Connector
    {
        #region Konstanty a enumeratory
        /// <summary>
        /// ClassId and InterfaceId must equal the Guid attributes on Connector and _Connector.
        /// </summary>
        public const string ClassId = "66eda89f-90c7-4d11-8e0b-e71c7774ee60";
        public const string InterfaceId = "92f4eb9e-c73e-4861-af1a-e71d3032124e";
        public const string EventsId = "ff7685a1-3dde-4053-98a2-f6dd160cd5d4";
        #endregion

        public Connector() : base()
        {
        }

        /// <summary>
        /// Returns true when not initialized, after a warning naming this assembly. Callers treat
        /// true as a reason to stop.
        /// </summary>
        private bool NeniInicializovano()
        {
            if ((Initialized == false))
            {
                string strInfoConnector = typeof(Connector).Assembly.GetName().Name;
                Interaction.MsgBox("Knihovna <" + strInfoConnector + "> nebyla správně inicializována -> požadovanou funkci nelze použít", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Pozor");
            }
            return (Initialized == false);
        }
    }
}
