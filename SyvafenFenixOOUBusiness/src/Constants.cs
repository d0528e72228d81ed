using System;

namespace Syvafen.Fenix.OOU.Business
{
    /// <summary> Konstanty pro celouslužbu OOU </summary>
    public static class Constants
    {
        /// <summary> Změny v ooVerze 9.01 </summary>
        public const Boolean constZmenyVerze901 = true;
    }
}
