/*
 * Draws pie, doughnut and column charts with the System.Web DataVisualization Chart control for
 * COM callers, and saves each chart as a JPEG when OutputFile is set. Size, output path,
 * collected-slice settings, column width and the color palette are set on the instance first, and
 * both chart methods read them. Colors arrive as Win32 integers and are converted with
 * ColorTranslator.FromWin32. For a column chart with several series, the caller calls
 * AddNextYDataToColumnChart once for each extra series and then ColumnChart. Each chart method
 * returns an empty string on success or the exception message on failure.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Web.UI.DataVisualization.Charting;

namespace Syvafen.Fenix.Charts
{
    [ComVisible(true)]
    [Guid("C8E3E743-3072-4870-BA89-94F420B4F6FE")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ChartClass : IChartClass
    {
        /// <summary>
        /// Null leaves the chart's default colors in place. Otherwise entry i colors pie point i or
        /// column series i.
        /// </summary>
        private int[] _colorPalette;

        public int Height { get; set; }
        public int Width { get; set; }
        public string OutputFile { get; set; }
        /// <summary>
        /// Zero turns off slice grouping in CircleChart.
        /// </summary>
        public int Threshold { get; set; }
        public string Label { get; set; }
        /// <summary>
        /// Zero is sent to the chart as a column width of 1.
        /// </summary>
        public float PointWith { get; set; }

        public int[] ColorPalette
        {
            get { return _colorPalette; }
        }

        /// <summary>
        /// Replaces the palette wholesale, and null switches back to default colors.
        /// </summary>
        public void SetColorPalette(ref int[] value)
        {
            _colorPalette = value;
        }

        /// <summary>
        /// The label names the merged slice, and the threshold picks which slices are merged into
        /// it.
        /// </summary>
        public void SetCollectedProperty(int threshold, string label = "Ostatní")
        {
            Label = label;
            Threshold = threshold;
        }

        /// <summary>
        /// Builds one pie or doughnut series, pairing dataX[i] as the slice name with dataY[i] as
        /// its value.
        /// </summary>
        public string CircleChart(ref string[] dataX, ref int[] dataY, int backColor = 0, string chartTitle = "", int titleFontSize = 0,
            bool percentage = true, bool labelVertical = true, bool circleChart = true, float captionFontSize = 1.8f)
        {
            var chartSerieName = "Series 1";
            var chart1 = new Chart();
            var returnValue = string.Empty;

            try
            {
                chart1.Width = Width;
                chart1.Height = Height;
                // A backColor of 0 means white at alpha 220, so Win32 black (also 0) cannot be
                // chosen here.
                System.Drawing.Color backGroundColor = backColor == 0 ? System.Drawing.Color.FromArgb(220, System.Drawing.Color.White)
                                                            : System.Drawing.ColorTranslator.FromWin32(backColor);
                
                // Text size scales with height, for example Height 400 at 1.8 gives 7.2 points,
                // and the default title is 5 points larger at 12.2.
                float captionSize = Height * captionFontSize / 100.0f;
                chart1.ChartAreas.Add(chartSerieName);
                chart1.ChartAreas[chartSerieName].BackColor = backGroundColor;
                chart1.BackColor = backGroundColor;
                chart1.Titles.Add(chartTitle);
                chart1.Titles[0].Font = new System.Drawing.Font("Tahoma", titleFontSize == 0 ? captionSize + 5 : titleFontSize, System.Drawing.FontStyle.Regular);
                chart1.Series.Add(chartSerieName);
                chart1.Series[chartSerieName]["PieLabelStyle"] = "Outside";
                chart1.Series[chartSerieName]["PieLineColor"] = "Gray";

                // Slices below the threshold are gathered into one slice captioned with Label,
                // followed by its percent or its value.
                if (Threshold != 0)
                {
                    chart1.Series[chartSerieName]["CollectedStyle"] = "CollectedPie";
                    chart1.Series[chartSerieName]["CollectedThreshold"] = Threshold.ToString();
                    chart1.Series[chartSerieName]["CollectedLabel"] = percentage ? Label + " #PERCENT{P1}" : Label + " #VALY{### ### ##0.#}";
                }

                // Slice captions show the X name plus either the percent share or the value.
                // labelVertical puts the number on a second line.
                chart1.Series[chartSerieName].Label = percentage ? "#VALX " + (labelVertical ? "\n" : "") + " #PERCENT{P1}"
                    : labelVertical ? "#VALX " + "\n" + " #VALY{### ### ##0.#}" : "#VALX " + " #VALY{### ### ##0.#}";
                chart1.Series[chartSerieName].Font = new System.Drawing.Font("Tahoma", captionSize, System.Drawing.FontStyle.Regular);
                chart1.Series[chartSerieName].ChartType = (circleChart ? SeriesChartType.Doughnut : SeriesChartType.Pie);
                chart1.Series[chartSerieName].Points.DataBindXY(dataX.ToList(), dataY.ToList());
                chart1.Series[chartSerieName]["DoughnutRadius"] = "40";
                chart1.Series[chartSerieName]["MinimumRelativePieSize"] = "70";

                if (_colorPalette != null)
                {
                    // Colors are applied up to the shorter of palette and point count, so any
                    // further points keep default colors.
                    for (int i = 0; i < ColorPalette.Length && i < chart1.Series[0].Points.Count; i++)
                    {
                        chart1.Series[0].Points[i].Color = System.Drawing.ColorTranslator.FromWin32(ColorPalette[i]);
                    }
                }

                // With no OutputFile the chart is built but not saved, and the method still
                // returns an empty string.
                if (!string.IsNullOrEmpty(OutputFile))
                {
                    chart1.SaveImage(OutputFile, ChartImageFormat.Jpeg);
                }
            }
            catch (Exception ex)
            {
                // Failures come back as text rather than as an exception, so the caller tests for
                // an empty string.
                returnValue = ex.Message;
                return returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Holds Y arrays waiting for the next ColumnChart call, which reads them in insertion
        /// order after its own dataY and then empties the list.
        /// </summary>
        readonly List<int[]> _dataYlist = new List<int[]>();

        /// <summary>
        /// Call order matters, because the first array added here pairs with series[1], the next
        /// with series[2], and so on.
        /// </summary>
        public void AddNextYDataToColumnChart(ref int[] dataY)
        {
            _dataYlist.Add(dataY);
        }

        /// <summary>
        /// Builds one Column series per name in series, each bound to dataX and to the Y array at
        /// the same index. If there are more names than Y arrays, the index error is caught and its
        /// message is returned. Y arrays beyond the name count are ignored and discarded.
        /// </summary>
        public string ColumnChart(ref string[] dataX, ref int[] dataY, ref string[] series, int backColor = 0, string chartTitle = "", int titleFontSize = 0, string axisYLabel = "",
            bool legendPosBottom = false, float captionFontSize = 1.8f)
        {
            var chartSerieName = string.Empty;
            var chart1 = new Chart();
            var returnValue = string.Empty;
            System.Drawing.Color backGroundColor;
            float captionSize;
            System.Drawing.Font font = null;

            // The primary Y array is inserted at index 0 so it pairs with series[0], and earlier
            // AddNextYDataToColumnChart arrays pair with series[1], series[2] and so on. The list
            // is cleared when the call ends, whether the chart is drawn or refused.
            _dataYlist.Insert(0, dataY);

            try
            {
                chart1.Width = Width;
                chart1.Height = Height;
                chart1.AntiAliasing = AntiAliasingStyles.Graphics;

                captionSize = Height * captionFontSize / 100.0f;
                // One font is shared by the legend, the Y axis title and the labels on both axes.
                font = new System.Drawing.Font("Tahoma", captionSize, System.Drawing.FontStyle.Regular);

                //zobrazení legendy
                chart1.Legends.Add("Legend").Docking = legendPosBottom ? Docking.Bottom : Docking.Right;
                chart1.Legends["Legend"].Alignment = System.Drawing.StringAlignment.Center;
                chart1.Legends["Legend"].LegendStyle = LegendStyle.Table;
                chart1.Legends["Legend"].Font = font;

                //titulek grafu
                chart1.Titles.Add(chartTitle);
                chart1.Titles[0].Font = new System.Drawing.Font("Tahoma",
                    titleFontSize == 0 ? captionSize + 5 : titleFontSize, System.Drawing.FontStyle.Regular);

                chart1.ChartAreas.Add("chartArrea");
                backGroundColor = backColor == 0 ? System.Drawing.Color.FromArgb(220, System.Drawing.Color.White) : System.Drawing.ColorTranslator.FromWin32(backColor);
                chart1.ChartAreas[0].BackColor = backGroundColor;
                chart1.BackColor = backGroundColor;

                //Y osa
                chart1.ChartAreas[0].AxisY.Title = axisYLabel;
                chart1.ChartAreas[0].AxisY.TitleFont = font;
                // Groups digits with literal spaces and shows at most one decimal place.
                chart1.ChartAreas[0].AxisY.LabelStyle.Format = "{### ### ##0.#}";
                chart1.ChartAreas[0].AxisY.LabelStyle.Font = font;
                chart1.ChartAreas[0].AxisY.MajorGrid.LineWidth = 1;
                chart1.ChartAreas[0].AxisY.MajorGrid.LineColor = System.Drawing.Color.DarkGray;

                //X osa
                chart1.ChartAreas[0].AxisX.MajorGrid.LineWidth = 0;
                chart1.ChartAreas[0].AxisX.LineWidth = 1;
                // An interval of 1 with auto-fit off shows every category label at the fixed font
                // size instead of letting the chart skip or shrink labels.
                chart1.ChartAreas[0].AxisX.Interval = 1;
                chart1.ChartAreas[0].AxisX.IsLabelAutoFit = false;
                chart1.ChartAreas[0].AxisY.IsLabelAutoFit = false;

                chart1.ChartAreas[0].AxisX.MajorTickMark.Enabled = true;
                chart1.ChartAreas[0].AxisY.MajorTickMark.Enabled = true;
                chart1.ChartAreas[0].AxisY.LabelStyle.Enabled = true;
                chart1.ChartAreas[0].AxisX.LabelStyle.Enabled = true;
                chart1.ChartAreas[0].AxisX.LabelStyle.Font = font;

                for (var sFooI = 0; sFooI < series.Length; sFooI++)
                {
                    chartSerieName = series[sFooI];
                    chart1.Series.Add(chartSerieName);
                    chart1.Series[chartSerieName].BorderWidth = 4;
                    chart1.Series[chartSerieName].BorderColor = System.Drawing.Color.Transparent;
                    chart1.Series[chartSerieName].ChartType = SeriesChartType.Column;
                    chart1.Series[chartSerieName].Points.DataBindXY(dataX.ToList(), _dataYlist[sFooI].ToList());
                    // The width is passed as text with commas swapped for dots, so 0,6 under a
                    // decimal-comma culture becomes 0.6.
                    chart1.Series[chartSerieName]["PointWidth"] = (PointWith == 0 ? "1" : PointWith.ToString().Replace(",", "."));

                    // Palette entry sFooI colors the whole series sFooI, and any series past the
                    // palette's end keeps its default color.
                    if (_colorPalette != null && _colorPalette.Length > sFooI)
                    {
                        for (int j = 0; j < chart1.Series[chartSerieName].Points.Count; j++)
                        {
                            chart1.Series[chartSerieName].Points[j].Color = System.Drawing.ColorTranslator.FromWin32(ColorPalette[sFooI]);
                            // Setting the series color as well makes the legend swatch match the
                            // columns.
                            chart1.Series[chartSerieName].Color = System.Drawing.ColorTranslator.FromWin32(ColorPalette[sFooI]);
                        }
                    }
                }

                if (!string.IsNullOrEmpty(OutputFile))
                {
                    chart1.SaveImage(OutputFile, ChartImageFormat.Jpeg);
                }
            }
            catch (Exception ex)
            {
                returnValue = ex.Message;
                return returnValue;
            }
            finally
            {
                // Runs after success and failure alike, so a later chart never reuses these Y
                // arrays.
                _dataYlist.Clear();
            }

            return returnValue;
        }
    }
}
