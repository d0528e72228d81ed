using System.Drawing;
using DevExpress.XtraGrid.Views.Grid;

namespace Syvafen.Fenix.OOU.UI.DevEx
{
    public static class GridViewExtensions
    {
        /// <summary> Leží bod (souřadnice gridu) na datovém řádku? </summary>
        public static bool JePoziceRadku(this GridView view, Point pozice)
        {
            return view.CalcHitInfo(pozice).InRow;
        }
    }
}
