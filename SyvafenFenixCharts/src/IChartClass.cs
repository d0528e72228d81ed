/*
 * Declares the late-bound COM interface for ChartClass, whose own class interface is disabled, so
 * COM callers see only these members. The properties have fixed DispIds 1 to 5, and the methods
 * get IDs assigned by the runtime. Threshold and Label are not listed here, so COM callers set
 * them only through SetCollectedProperty.
 */
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Charts
{
    [ComVisible(true)]
    [Guid("0C6191B4-5581-4F12-8879-47255F7345F2")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IChartClass
    {
        [DispId(1)]
        int Height { get; set; }
        [DispId(2)]
        int Width { get; set; }
        [DispId(3)]
        string OutputFile { get; set; }

        /// <summary>
        /// Read-only for callers, and SetColorPalette replaces the whole array.
        /// </summary>
        [DispId(4)]
        int[] ColorPalette {
            get;
        }

        [DispId(5)]
        float PointWith { get; set; }

        string CircleChart(ref string[] dataX, ref int[] dataY, int backColor = 0, string chartTitle = "", int titleFontSize = 0,
            bool percentage = true, bool labelVertical = true, bool circleChart = true, float captionFontSize = 1.8f);

        string ColumnChart(ref string[] dataX, ref int[] dataY, ref string[] series, int backColor = 0, string chartTitle = "", int titleFontSize = 0, string axisYLabel = "",
            bool legendPosBottom = false, float captionFontSize = 1.8f);

        void AddNextYDataToColumnChart(ref int[] dataY);

        void SetColorPalette(ref int[] value);

        void SetCollectedProperty(int threshold, string label = "Ostatní");
    }
}
