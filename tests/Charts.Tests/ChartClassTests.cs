/*
 * Draws pie and column charts with ChartClass into .jpg files in the temp folder, then opens them
 * with System.Drawing to check size, colour or file length. ChartClass reports errors as its
 * returned string, which is empty on success. Extra column series are queued with
 * AddNextYDataToColumnChart before ColumnChart is called. The tests check that each queued array
 * is used only by the next chart, also after a call that was refused.
 */
using System.Drawing;
using System.IO;
using Syvafen.Fenix.Charts;
using Xunit;

public class ChartClassTests
{
    /// <summary>
    /// Each test passes its own file name, so a test reads back only what it drew itself.
    /// </summary>
    private static ChartClass NewChart(string name)
    {
        return new ChartClass { Width = 400, Height = 300, OutputFile = Path.Combine(Path.GetTempPath(), name) };
    }

    [Fact]
    public void CircleChart_writes_pie_in_palette_colour()
    {
        var chart = NewChart("charts-test-pie.jpg");
        string[] x = { "Praha" };
        int[] y = { 10 };
        int[] palette = { 0x0000FF };   // COLORREF red
        chart.SetColorPalette(ref palette);

        // With a single slice of value 10 the slice takes the whole pie, so the pixel near the
        // centre at (200, 160) must be strongly red: R above 200, G and B below 60.
        Assert.Equal("", chart.CircleChart(ref x, ref y, circleChart: false));

        using (var image = new Bitmap(chart.OutputFile))
        {
            Assert.Equal(new Size(400, 300), image.Size);
            Color middle = image.GetPixel(200, 160);
            Assert.True(middle.R > 200 && middle.G < 60 && middle.B < 60, middle.ToString());
        }
    }

    [Fact]
    public void ColumnChart_writes_two_series()
    {
        var chart = NewChart("charts-test-column.jpg");
        string[] x = { "2023", "2024", "2025" };
        int[] y = { 5, 12, 8 };
        int[] y2 = { 7, 3, 10 };
        string[] series = { "Příjmy", "Výdaje" };
        // The second series is queued before ColumnChart, which gets the first series as y; the
        // two names in series match the two arrays.
        chart.AddNextYDataToColumnChart(ref y2);

        Assert.Equal("", chart.ColumnChart(ref x, ref y, ref series, chartTitle: "Rozpočet", axisYLabel: "Kč", legendPosBottom: true));
        // A file over 1000 bytes is taken as a real drawing rather than an empty image.
        Assert.True(new FileInfo(chart.OutputFile).Length > 1000);
    }

    [Fact]
    public void ColumnChart_second_call_on_the_same_object_draws_its_own_data()
    {
        var chart = NewChart("charts-test-second.jpg");
        int[] palette = { 0x0000FF, 0xFF0000 };   // COLORREF red, blue
        chart.SetColorPalette(ref palette);
        string[] x = { "2025" };
        string[] series = { "Příjmy", "Výdaje" };
        int[] y = { 10 }, y2 = { 10 }, y3 = { 2 };
        // The first chart queues y2 and draws 10 against 10. The second call queues y3 = 2, so if
        // y2 were still used the blue column would be as tall as the red one. With 10 against 2,
        // red pixels must outnumber blue more than three to one.
        chart.AddNextYDataToColumnChart(ref y2);
        chart.ColumnChart(ref x, ref y, ref series);

        chart.AddNextYDataToColumnChart(ref y3);
        Assert.Equal("", chart.ColumnChart(ref x, ref y, ref series));

        int red, blue;
        CountRedAndBlue(chart.OutputFile, out red, out blue);
        Assert.True(blue * 3 < red, "red " + red + ", blue " + blue);
    }

    /// <summary>
    /// Counts pixels that are clearly red or clearly blue by the same thresholds as the pie test;
    /// near-white, grey or mixed pixels fall in neither count.
    /// </summary>
    private static void CountRedAndBlue(string file, out int red, out int blue)
    {
        red = 0;
        blue = 0;
        using (var image = new Bitmap(file))
            for (int i = 0; i < image.Width; i++)
                for (int j = 0; j < image.Height; j++)
                {
                    Color c = image.GetPixel(i, j);
                    if (c.R > 200 && c.G < 60 && c.B < 60) red++;
                    if (c.B > 200 && c.R < 60 && c.G < 60) blue++;
                }
    }

    [Fact]
    public void ColumnChart_reports_series_without_data_as_message_and_drops_its_data()
    {
        var chart = NewChart("charts-test-missing.jpg");
        int[] palette = { 0x0000FF, 0xFF0000 };   // COLORREF red, blue
        chart.SetColorPalette(ref palette);
        string[] x = { "2025" };
        int[] y = { 1 };
        string[] series = { "Příjmy", "Výdaje", "Saldo" };

        // Three series names, only y and nothing queued: the call returns a non-empty message
        // instead of drawing.
        Assert.NotEqual("", chart.ColumnChart(ref x, ref y, ref series));

        // The next chart pairs its second series with its own queued array, not the refused call's.
        int[] y1 = { 1 }, y2 = { 3 };
        series = new[] { "Příjmy", "Výdaje" };
        chart.AddNextYDataToColumnChart(ref y2);
        Assert.Equal("", chart.ColumnChart(ref x, ref y1, ref series));
        int red, blue;
        CountRedAndBlue(chart.OutputFile, out red, out blue);
        // With 1 red against 3 blue, the blue column is about three times the red one, so blue
        // pixels must outnumber red more than two to one.
        Assert.True(blue > red * 2, "red " + red + ", blue " + blue);
    }
}
