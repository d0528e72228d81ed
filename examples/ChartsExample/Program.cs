using System;
using System.IO;
using Syvafen.Fenix.Charts;

// Does the legacy host's part for 040: creates the COM class by its ProgId, sets size, palette and
// output file, and asks for a doughnut chart with a collected slice and a column chart with two series.
// The images go to the folder given as the first argument (default: the temp folder).
static class Program
{
    static int Main(string[] args)
    {
        string dir = args.Length > 0 ? args[0] : Path.GetTempPath();
        var chart = (IChartClass)ComActivator.CreateObject("Syvafen.Fenix.Charts.ChartClass");
        chart.Width = 600;
        chart.Height = 400;
        int[] palette = { 0x3C14DC, 0x32CD32, 0xFF901E, 0x00D7FF, 0x808080 };
        chart.SetColorPalette(ref palette);

        chart.OutputFile = Path.Combine(dir, "kolac.jpg");
        chart.SetCollectedProperty(5);
        string[] x = { "Daně", "Dotace", "Poplatky", "Nájmy", "Ostatní příjmy", "Pokuty" };
        int[] y = { 520, 310, 90, 60, 12, 8 };
        Console.WriteLine("CircleChart: '" + chart.CircleChart(ref x, ref y, chartTitle: "Příjmy obce") + "' -> " + new FileInfo(chart.OutputFile).Length + " bytes");

        chart.OutputFile = Path.Combine(dir, "sloupce.jpg");
        string[] roky = { "2022", "2023", "2024", "2025" };
        int[] prijmy = { 1200, 1350, 1280, 1500 };
        int[] vydaje = { 1100, 1400, 1250, 1380 };
        string[] series = { "Příjmy", "Výdaje" };
        chart.PointWith = 0.8f;
        chart.AddNextYDataToColumnChart(ref vydaje);
        Console.WriteLine("ColumnChart: '" + chart.ColumnChart(ref roky, ref prijmy, ref series, chartTitle: "Rozpočet", axisYLabel: "tis. Kč", legendPosBottom: true) + "' -> " + new FileInfo(chart.OutputFile).Length + " bytes");
        return 0;
    }
}
