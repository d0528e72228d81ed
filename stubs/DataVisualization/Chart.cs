// Stand-in for System.Web.DataVisualization (the chart control of System.Web.UI.DataVisualization.Charting),
// which Mono lacks. Only the types and members that 040 Charts calls, same namespace and names. SaveImage
// draws the pie, doughnut and column charts with System.Drawing and writes the image the caller names.
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace System.Web.UI.DataVisualization.Charting
{
    public enum AntiAliasingStyles { None = 0, Text = 1, Graphics = 2, All = 3 }
    public enum SeriesChartType { Column = 10, Pie = 17, Doughnut = 18 }
    public enum Docking { Top = 0, Right = 1, Bottom = 2, Left = 3 }
    public enum LegendStyle { Column = 0, Row = 1, Table = 2 }
    public enum ChartImageFormat { Jpeg = 0, Png = 1, Bmp = 2 }

    public class ChartNamedElement
    {
        public string Name { get; set; }
    }

    public class ChartNamedElementCollection<T> : List<T> where T : ChartNamedElement, new()
    {
        public T Add(string name)
        {
            var item = new T { Name = name };
            Add(item);
            return item;
        }

        public T this[string name]
        {
            get
            {
                var item = this.FirstOrDefault(i => i.Name == name);
                if (item == null) throw new ArgumentException("A chart element with the name '" + name + "' could not be found in the '" + GetType().Name + "'.");
                return item;
            }
        }
    }

    public class ChartAreaCollection : ChartNamedElementCollection<ChartArea> { }
    public class SeriesCollection : ChartNamedElementCollection<Series> { }
    public class LegendCollection : ChartNamedElementCollection<Legend> { }

    public class TitleCollection : List<Title>
    {
        public Title Add(string text)
        {
            var title = new Title { Text = text };
            Add(title);
            return title;
        }
    }

    public class Title
    {
        public string Text { get; set; }
        public Font Font { get; set; } = new Font("Tahoma", 8);
    }

    public class Legend : ChartNamedElement
    {
        public Docking Docking { get; set; } = Docking.Right;
        public StringAlignment Alignment { get; set; } = StringAlignment.Near;
        public LegendStyle LegendStyle { get; set; } = LegendStyle.Table;
        public Font Font { get; set; } = new Font("Tahoma", 8);
    }

    public class LabelStyle
    {
        public string Format { get; set; } = "";
        public Font Font { get; set; } = new Font("Tahoma", 8);
        public bool Enabled { get; set; } = true;
    }

    public class Grid
    {
        public int LineWidth { get; set; } = 1;
        public Color LineColor { get; set; } = Color.Black;
    }

    public class TickMark
    {
        public bool Enabled { get; set; } = true;
    }

    public class Axis
    {
        public string Title { get; set; } = "";
        public Font TitleFont { get; set; } = new Font("Tahoma", 8);
        public LabelStyle LabelStyle { get; } = new LabelStyle();
        public Grid MajorGrid { get; } = new Grid();
        public TickMark MajorTickMark { get; } = new TickMark();
        public int LineWidth { get; set; } = 1;
        public double Interval { get; set; }
        public bool IsLabelAutoFit { get; set; } = true;
    }

    public class ChartArea : ChartNamedElement
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Axis AxisX { get; } = new Axis();
        public Axis AxisY { get; } = new Axis();
    }

    public class DataPoint
    {
        public string AxisLabel { get; set; } = "";
        public double YValue { get; set; }
        public Color Color { get; set; } = Color.Empty;
    }

    public class DataPointCollection : List<DataPoint>
    {
        public void DataBindXY(IEnumerable xValue, params IEnumerable[] yValues)
        {
            var xs = xValue.Cast<object>().ToList();
            // Only the first Y enumerable is read and any further ones are ignored, whereas the
            // real DataBindXY gives each point one Y value per enumerable passed.
            var ys = yValues[0].Cast<object>().ToList();
            if (xs.Count != ys.Count) throw new ArgumentException("The number of X values and Y values to bind differs.");
            Clear();
            for (int i = 0; i < xs.Count; i++)
                Add(new DataPoint { AxisLabel = Convert.ToString(xs[i], CultureInfo.CurrentCulture), YValue = Convert.ToDouble(ys[i], CultureInfo.InvariantCulture) });
        }
    }

    public class Series : ChartNamedElement
    {
        private readonly Dictionary<string, string> _customProperties = new Dictionary<string, string>();

        public string this[string name]
        {
            get { string v; return _customProperties.TryGetValue(name, out v) ? v : null; }
            set { _customProperties[name] = value; }
        }

        public string Label { get; set; } = "";
        public Font Font { get; set; } = new Font("Tahoma", 8);
        public SeriesChartType ChartType { get; set; } = SeriesChartType.Column;
        public int BorderWidth { get; set; } = 1;
        public Color BorderColor { get; set; } = Color.Empty;
        public Color Color { get; set; } = Color.Empty;
        public DataPointCollection Points { get; } = new DataPointCollection();

        internal double Number(string name, double defaultValue)
        {
            double v;
            return double.TryParse(this[name], NumberStyles.Float, CultureInfo.InvariantCulture, out v) ? v : defaultValue;
        }
    }

    public class Chart
    {
        // The control's default "BrightPastel" palette, used where neither point nor series has a colour.
        private static readonly int[] Palette = { 0x418CF0, 0xFCB441, 0xE0400A, 0x056492, 0xBFBFBF, 0x1A3B69, 0xFFE382, 0x129CDD, 0xCA6B4B, 0x005CDB, 0xF3D288, 0x506381, 0xF1B9A8, 0xE0830A, 0x7893BE };

        public int Width { get; set; } = 300;
        public int Height { get; set; } = 300;
        public Color BackColor { get; set; } = Color.White;
        public AntiAliasingStyles AntiAliasing { get; set; } = AntiAliasingStyles.All;
        public ChartAreaCollection ChartAreas { get; } = new ChartAreaCollection();
        public TitleCollection Titles { get; } = new TitleCollection();
        public SeriesCollection Series { get; } = new SeriesCollection();
        public LegendCollection Legends { get; } = new LegendCollection();

        public void SaveImage(string imageFileName, ChartImageFormat format)
        {
            using (var bmp = new Bitmap(Width, Height))
            using (var g = Graphics.FromImage(bmp))
            {
                g.SmoothingMode = AntiAliasing == AntiAliasingStyles.None || AntiAliasing == AntiAliasingStyles.Text ? SmoothingMode.None : SmoothingMode.AntiAlias;
                g.Clear(Color.White);
                using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, 0, 0, Width, Height);
                var area = new RectangleF(5, 5, Width - 10, Height - 10);
                foreach (var title in Titles)
                {
                    var size = g.MeasureString(title.Text, title.Font, (int)area.Width);
                    g.DrawString(title.Text, title.Font, Brushes.Black, new RectangleF(area.X, area.Y, area.Width, size.Height), new StringFormat { Alignment = StringAlignment.Center });
                    area.Y += size.Height + 5;
                    area.Height -= size.Height + 5;
                }
                // Only the first chart area is used, and the first series' ChartType picks one
                // layout for all series. A pie or doughnut draws only the first series and no
                // legend, whereas the real control draws each series by its own type and lists a
                // pie's points in the legend.
                if (Series.Count > 0 && ChartAreas.Count > 0)
                {
                    if (Series[0].ChartType == SeriesChartType.Column)
                        DrawColumns(g, DrawLegend(g, area), ChartAreas[0]);
                    else
                        DrawPie(g, area, ChartAreas[0], Series[0]);
                }
                bmp.Save(imageFileName, format == ChartImageFormat.Png ? ImageFormat.Png : format == ChartImageFormat.Bmp ? ImageFormat.Bmp : ImageFormat.Jpeg);
            }
        }

        private static Color ColorOf(Color own, int index)
        {
            return own.IsEmpty ? Color.FromArgb(255, Color.FromArgb(Palette[index % Palette.Length])) : own;
        }

        /// <summary>Expands #VALX, #VALY{format} and #PERCENT{format} for one point.</summary>
        private static string Expand(string label, DataPoint point, double total)
        {
            // Only these three keywords are expanded. Others that the real control knows, such as
            // #TOTAL or #SERIESNAME, stay in the label as literal text.
            return Regex.Replace(label ?? "", @"#(VALX|VALY|PERCENT)(\{([^}]*)\})?", m =>
            {
                string fmt = m.Groups[3].Value;
                switch (m.Groups[1].Value)
                {
                    case "VALX": return point.AxisLabel;
                    case "VALY": return point.YValue.ToString(fmt, CultureInfo.CurrentCulture).Trim();
                    default: return (total == 0 ? 0 : point.YValue / total).ToString(fmt == "" ? "P2" : fmt, CultureInfo.CurrentCulture);
                }
            });
        }

        /// <summary>A format in braces is a composite format of the value: "0:" goes in after each "{" that lacks it.</summary>
        private static string AxisLabel(double value, string format)
        {
            if (format.IndexOf('{') < 0) return value.ToString(format, CultureInfo.CurrentCulture).Trim();
            return string.Format(CultureInfo.CurrentCulture, Regex.Replace(format, @"\{(?!0:)", "{0:"), value).Trim();
        }

        private void DrawPie(Graphics g, RectangleF area, ChartArea chartArea, Series series)
        {
            var points = series.Points.Select((p, i) => new DataPoint { AxisLabel = p.AxisLabel, YValue = p.YValue, Color = ColorOf(p.Color, i) }).ToList();
            double total = points.Sum(p => p.YValue);
            var labels = points.Select(p => series.Label).ToList();
            double threshold = series.Number("CollectedThreshold", 0);
            if (threshold > 0 && total > 0)
            {
                // Slices under the threshold (percent of the total) become one collected slice.
                var small = points.Where(p => p.YValue / total * 100 < threshold).ToList();
                if (small.Count > 1)
                {
                    labels = points.Where(p => !small.Contains(p)).Select(p => series.Label).ToList();
                    points = points.Where(p => !small.Contains(p)).ToList();
                    points.Add(new DataPoint { AxisLabel = "Other", YValue = small.Sum(p => p.YValue), Color = Color.Gray });
                    labels.Add(series["CollectedLabel"] ?? series.Label);
                }
            }
            float minSize = (float)series.Number("MinimumRelativePieSize", 30) / 100f;
            // MinimumRelativePieSize sets the pie size directly here, as a share of the area's
            // shorter side times 0.85, and values under 30 act as 30; for example, the default 30
            // on a 290-wide area gives 290 × 0.3 × 0.85 ≈ 74. In the real control it is only a
            // lower bound for a pie shrunk by outside labels, and it accepts values from 10.
            float diameter = Math.Min(area.Width, area.Height) * Math.Max(minSize, 0.3f) * 0.85f;
            var center = new PointF(area.X + area.Width / 2, area.Y + area.Height / 2);
            var pie = new RectangleF(center.X - diameter / 2, center.Y - diameter / 2, diameter, diameter);
            if (!chartArea.BackColor.IsEmpty)
                using (var b = new SolidBrush(chartArea.BackColor)) g.FillRectangle(b, area);
            Color lineColor = Color.FromName(series["PieLineColor"] ?? "Black");
            float angle = -90;
            for (int i = 0; i < points.Count; i++)
            {
                float sweep = total == 0 ? 0 : (float)(points[i].YValue / total * 360);
                using (var b = new SolidBrush(points[i].Color)) g.FillPie(b, pie.X, pie.Y, pie.Width, pie.Height, angle, sweep);
                double mid = (angle + sweep / 2) * Math.PI / 180;
                var edge = new PointF(center.X + (float)Math.Cos(mid) * diameter / 2, center.Y + (float)Math.Sin(mid) * diameter / 2);
                var outside = new PointF(center.X + (float)Math.Cos(mid) * diameter * 0.6f, center.Y + (float)Math.Sin(mid) * diameter * 0.6f);
                // Every label is drawn outside the pie, at the end of a line from the slice edge,
                // whatever PieLabelStyle says; the real control puts pie labels inside the slices
                // unless PieLabelStyle is Outside.
                string text = Expand(labels[i], points[i], total);
                var size = g.MeasureString(text, series.Font);
                using (var pen = new Pen(lineColor)) g.DrawLine(pen, edge, outside);
                float x = Math.Cos(mid) >= 0 ? outside.X + 2 : outside.X - size.Width - 2;
                g.DrawString(text, series.Font, Brushes.Black, x, outside.Y - size.Height / 2);
                angle += sweep;
            }
            if (series.ChartType == SeriesChartType.Doughnut)
            {
                // DoughnutRadius is the ring's width in percent of the radius.
                float hole = diameter * (1 - (float)series.Number("DoughnutRadius", 60) / 100f);
                g.FillEllipse(Brushes.White, center.X - hole / 2, center.Y - hole / 2, hole, hole);
                using (var b = new SolidBrush(chartArea.BackColor.IsEmpty ? BackColor : chartArea.BackColor))
                    g.FillEllipse(b, center.X - hole / 2, center.Y - hole / 2, hole, hole);
            }
        }

        /// <summary>Draws the series legend where it is docked and returns the area left for the plot.</summary>
        private RectangleF DrawLegend(Graphics g, RectangleF area)
        {
            if (Legends.Count == 0) return area;
            var legend = Legends[0];
            var sizes = Series.Select(s => g.MeasureString(s.Name, legend.Font)).ToList();
            float box = legend.Font.GetHeight(g);
            if (legend.Docking == Docking.Bottom)
            {
                float width = sizes.Sum(s => s.Width + box * 2);
                float x = area.X + (area.Width - width) / 2, y = area.Bottom - box - 2;
                for (int i = 0; i < Series.Count; i++)
                {
                    using (var b = new SolidBrush(ColorOf(Series[i].Color, i))) g.FillRectangle(b, x, y, box * 0.8f, box * 0.8f);
                    g.DrawString(Series[i].Name, legend.Font, Brushes.Black, x + box, y - box * 0.1f);
                    x += sizes[i].Width + box * 2;
                }
                return new RectangleF(area.X, area.Y, area.Width, area.Height - box - 6);
            }
            // Docking Top and Left fall through to this right-hand column, centred vertically, and
            // Alignment and LegendStyle are never read. The real legend docks at each of the four
            // sides and, with Alignment Near, starts at the top.
            float w = sizes.Count == 0 ? 0 : sizes.Max(s => s.Width) + box * 1.5f;
            float top = area.Y + (area.Height - box * 1.3f * Series.Count) / 2;
            for (int i = 0; i < Series.Count; i++)
            {
                float y = top + i * box * 1.3f;
                using (var b = new SolidBrush(ColorOf(Series[i].Color, i))) g.FillRectangle(b, area.Right - w, y, box * 0.8f, box * 0.8f);
                g.DrawString(Series[i].Name, legend.Font, Brushes.Black, area.Right - w + box, y - box * 0.1f);
            }
            return new RectangleF(area.X, area.Y, area.Width - w - 6, area.Height);
        }

        private void DrawColumns(Graphics g, RectangleF area, ChartArea chartArea)
        {
            var all = Series.SelectMany(s => s.Points).Select(p => p.YValue).ToList();
            double min = Math.Min(0, all.Count == 0 ? 0 : all.Min()), max = Math.Max(0, all.Count == 0 ? 0 : all.Max());
            if (max == min) max = min + 1;
            double step = Math.Pow(10, Math.Floor(Math.Log10(max - min)));
            if ((max - min) / step < 2) step /= 5; else if ((max - min) / step < 5) step /= 2;
            max = Math.Ceiling(max / step) * step;
            min = Math.Floor(min / step) * step;
            Axis ax = chartArea.AxisX, ay = chartArea.AxisY;
            var yLabels = new List<string>();
            for (double v = min; v <= max + step / 2; v += step) yLabels.Add(ay.LabelStyle.Enabled ? AxisLabel(v, ay.LabelStyle.Format) : "");
            float left = area.X + yLabels.Max(l => g.MeasureString(l, ay.LabelStyle.Font).Width) + 6;
            if (!string.IsNullOrEmpty(ay.Title)) left += g.MeasureString(ay.Title, ay.TitleFont).Height;
            float labelHeight = g.MeasureString("0", ax.LabelStyle.Font).Height;
            var plot = new RectangleF(left, area.Y + labelHeight / 2, area.Right - left, area.Height - labelHeight * 2);
            if (!chartArea.BackColor.IsEmpty)
                using (var b = new SolidBrush(chartArea.BackColor)) g.FillRectangle(b, plot);
            Func<double, float> yOf = v => plot.Bottom - (float)((v - min) / (max - min)) * plot.Height;
            for (int i = 0; i < yLabels.Count; i++)
            {
                float y = yOf(min + i * step);
                if (ay.MajorGrid.LineWidth > 0)
                    using (var pen = new Pen(ay.MajorGrid.LineColor, ay.MajorGrid.LineWidth)) g.DrawLine(pen, plot.Left, y, plot.Right, y);
                if (ay.MajorTickMark.Enabled) g.DrawLine(Pens.Black, plot.Left - 4, y, plot.Left, y);
                var size = g.MeasureString(yLabels[i], ay.LabelStyle.Font);
                g.DrawString(yLabels[i], ay.LabelStyle.Font, Brushes.Black, plot.Left - 6 - size.Width, y - size.Height / 2);
            }
            if (!string.IsNullOrEmpty(ay.Title))
            {
                var state = g.Save();
                g.TranslateTransform(area.X, plot.Y + plot.Height / 2);
                g.RotateTransform(-90);
                g.DrawString(ay.Title, ay.TitleFont, Brushes.Black, 0, 0, new StringFormat { Alignment = StringAlignment.Center });
                g.Restore(state);
            }
            int categories = Series.Max(s => s.Points.Count);
            float slot = categories == 0 ? 0 : plot.Width / categories;
            for (int c = 0; c < categories; c++)
            {
                for (int s = 0; s < Series.Count; s++)
                {
                    var series = Series[s];
                    if (c >= series.Points.Count) continue;
                    // A PointWidth above 1 is treated as 1, though the real control accepts values
                    // up to 2.
                    float group = slot * (float)Math.Min(1, series.Number("PointWidth", 0.8));
                    float width = group / Series.Count;
                    float x = plot.Left + c * slot + (slot - group) / 2 + s * width;
                    float y0 = yOf(0), y1 = yOf(series.Points[c].YValue);
                    var bar = new RectangleF(x, Math.Min(y0, y1), width, Math.Abs(y1 - y0));
                    using (var b = new SolidBrush(ColorOf(series.Points[c].Color.IsEmpty ? series.Color : series.Points[c].Color, s))) g.FillRectangle(b, bar);
                    if (!series.BorderColor.IsEmpty && series.BorderColor.A > 0)
                        using (var pen = new Pen(series.BorderColor, series.BorderWidth)) g.DrawRectangle(pen, bar.X, bar.Y, bar.Width, bar.Height);
                }
                float xc = plot.Left + c * slot + slot / 2;
                if (ax.MajorTickMark.Enabled) g.DrawLine(Pens.Black, xc, plot.Bottom, xc, plot.Bottom + 4);
                if (ax.LabelStyle.Enabled && (ax.Interval <= 1 || c % (int)ax.Interval == 0))
                {
                    string text = Series[0].Points.Count > c ? Series[0].Points[c].AxisLabel : "";
                    g.DrawString(text, ax.LabelStyle.Font, Brushes.Black, new RectangleF(xc - slot / 2, plot.Bottom + 4, slot, labelHeight * 1.5f), new StringFormat { Alignment = StringAlignment.Center });
                }
            }
            using (var pen = new Pen(Color.Black, Math.Max(1, ax.LineWidth))) g.DrawLine(pen, plot.Left, yOf(0), plot.Right, yOf(0));
            using (var pen = new Pen(Color.Black, Math.Max(1, ay.LineWidth))) g.DrawLine(pen, plot.Left, plot.Top, plot.Left, plot.Bottom);
        }
    }
}
