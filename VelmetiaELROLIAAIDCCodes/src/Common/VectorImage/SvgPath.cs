using System;
using System.Collections.Generic;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{

    /// <summary>
    /// General shape that can combine <see cref="SvgPolyline"/> and spline shapes. Code of lines are separated by space (not enter).
    /// </summary>
    public class SvgPath : SvgShape
    {
        /// <summary>
        /// Initialize collections
        /// </summary>
        public SvgPath()
        {
            // Segments are written in the order they were added, so a path should start with a
            // MoveTo.
            SegmentList = new List<SvgPathSegment>();
        }
        /// <summary>
        /// Body jednotlivých segmentů
        /// </summary>
        public List<SvgPathSegment> SegmentList { get; private set; }

        /// <summary>
        /// Clear List
        /// </summary>
        public void Clear()
        {
            this.SegmentList.Clear();
        }
        /// <summary>
        /// Add one Path segment
        /// </summary>
        /// <param name="segment"></param>
        public void Add(SvgPathSegment segment)
        {
            this.SegmentList.Add(segment);
        }
        /// <summary>
        /// Add point
        /// </summary>
        /// <param name="point"></param>
        public void AddBegin(Point point)
        {
            SegmentList.Add(new SvgPathSegment() { PointType = SvgPathSegmentType.MoveTo, Point = point });
        }
        /// <summary>
        /// Add point
        /// </summary>
        /// <param name="point"></param>
        public void AddLineToPoint(Point point)
        {// L - Absolute line to ...
            SegmentList.Add(new SvgPathSegment() { PointType = SvgPathSegmentType.LineTo, Point = point });
        }
        /// <summary>
        /// Add point
        /// </summary>
        /// <param name="point"></param>
        public void AddLineToRelativePoint(Point point)
        {// l - Relative line to ...
            // This uses the same LineTo type as the absolute form, and the relative flag only
            // changes the command to the lowercase l.
            SegmentList.Add(new SvgPathSegment() { PointType = SvgPathSegmentType.LineTo, Point = point, IsRelative = true });
        }
        /// <summary>
        /// Add close element
        /// </summary>
        public void AddClose()
        {
            SegmentList.Add(new SvgPathSegment() { PointType = SvgPathSegmentType.Close });
        }
        /// <summary>
        /// Add <see cref="SvgPathPoints"/>
        /// </summary>
        /// <param name="points"></param>
        public void AddPoints(SvgPathPoints points)
        {
            // The start is always written as an absolute M, followed by an absolute L for each
            // point; a Z is added only when IsClosed is set.
            AddBegin(points.Start);
            foreach (Point point in points.Points)
                AddLineToPoint(point);
            if (points.IsClosed)
                AddClose();
        }
        /// <summary>
        /// Body celého elementu shape
        /// </summary>
        public override string Text
        {
            get
            {
                // The d attribute comes before the colours, unlike SvgContainer, which writes its
                // properties before its children.
                return this.HeaderText + this.ItemsText + this.PropertiesText + this.FooterText;
            }
        }
        /// <summary>
        /// Hlavička (udává se pouze na tomto místě pro <see cref="SvgPath"/>, jinde se v hlavičce udává Text
        /// </summary>
        protected string HeaderText
        {
            get
            {
                return "<path";
            }
        }
        /// <summary>
        /// Jednotlivé díly - spojují se do jednoho řádku, oddělované mezerou (and not Enter!)
        /// </summary>
        protected string ItemsText
        {
            get
            {
                string bl = "";
                string text = "";
                string ss = "";
                foreach (SvgPathSegment segment in SegmentList)
                {
                    string t = segment.Text;
                    if (t.Length > 0)
                    {
                        // When a segment repeats the previous command letter, that letter is
                        // dropped, so "L 1 2" then "L 3 4" becomes "L 1 2 3 4". The comparison is
                        // case sensitive, so L and l each keep their letter.
                        if ((bl.Length > 0) && (t[0] == bl[0])) t = (t.Length > 1 ? t.Substring(1).Trim() : ""); else bl = t.Substring(0, 1);
                        text += ss + t;
                        ss = " ";
                    }
                }
                // A path with no segments has no d attribute at all.
                if (text.Length > 0)
                    text = " d=\"" + text.Trim() + "\"";
                return text;
            }
        }
        /// <summary>
        /// Text properties prvku - pouze barvy a LineWidth
        /// </summary>
        protected string PropertiesText
        {
            get
            {
                return base.Text;
            }
        }
        /// <summary>
        /// Patička
        /// </summary>
        protected string FooterText
        {
            get
            {
                return " />";
            }
        }
    }

    /// <summary>
    /// Jeden segment pro <see cref="SvgPath"/>
    /// </summary>
    public class SvgPathSegment : SvgItem
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgPathSegment()
        { }
        /// <summary>
        /// Druh segmentu
        /// </summary>
        public SvgPathSegmentType PointType { get; set; }
        /// <summary>
        /// Souřadnice jsou relativní (příkaz malým písmenem)
        /// </summary>
        public bool IsRelative { get; set; }
        /// <summary>
        /// Cílový bod segmentu
        /// </summary>
        public Point Point { get; set; }
        /// <summary>
        /// První řídící bod křivky
        /// </summary>
        public Point Point1 { get; set; }
        /// <summary>
        /// Druhý řídící bod křivky
        /// </summary>
        public Point Point2 { get; set; }
        /// <summary>
        /// Třetí bod
        /// </summary>
        public Point Point3 { get; set; }
        /// <summary>
        /// Poloměr elipsy v ose X
        /// </summary>
        public int EllipseRadiusX { get; set; }
        /// <summary>
        /// Poloměr elipsy v ose Y
        /// </summary>
        public int EllipseRadiusY { get; set; }
        /// <summary>
        /// Natočení osy X elipsy
        /// </summary>
        public float EllipseXAxisRotation { get; set; }
        /// <summary>
        /// Příznak velkého oblouku
        /// </summary>
        public int EllipseLargeArcFlag { get; set; }
        /// <summary>
        /// Příznak směru oblouku
        /// </summary>
        public int EllipseSweepFlag { get; set; }
        /// <summary>
        /// Text segmentu podle <see cref="PointType"/>
        /// </summary>
        public override string Text
        {
            get
            {
                switch (this.PointType)
                {
                    case SvgPathSegmentType.MoveTo: return _TextMoveTo();
                    case SvgPathSegmentType.LineTo: return _TextLineTo();
                    case SvgPathSegmentType.HorizontalLineTo: return _TextHorizontalLineTo();
                    case SvgPathSegmentType.VerticalLineTo: return _TextVerticalLineTo();
                    case SvgPathSegmentType.BezierCubicCurveTo: return _TextBezierCubicCurveTo();
                    case SvgPathSegmentType.SmoothCubicCurveTo: return _TextSmoothCubicCurveTo();
                    case SvgPathSegmentType.BezierQudraticCurveTo: return _TextBezierQudraticCurveTo();
                    case SvgPathSegmentType.SmoothQudraticCurveTo: return _TextSmoothQudraticCurveTo();
                    case SvgPathSegmentType.EllipticArcTo: return _TextEllipticArcTo();
                    case SvgPathSegmentType.Close: return _TextClose();
                }
                // A segment type not listed here gives an empty text, which ItemsText skips.
                return "";
            }
        }
        private string _TextMoveTo() { return _TextRelative("M") + S + SvgItem.PointToText(this.Point); }
        private string _TextLineTo() { return _TextRelative("L") + S + SvgItem.PointToText(this.Point); }
        private string _TextHorizontalLineTo() { return _TextRelative("H") + S + SvgItem.DimensionToText(this.Point.X); }
        private string _TextVerticalLineTo() { return _TextRelative("V") + S + SvgItem.DimensionToText(this.Point.Y); }
        /// <summary>
        /// The order is control point 1, control point 2, then the end point, as the C command
        /// requires.
        /// </summary>
        private string _TextBezierCubicCurveTo() { return _TextRelative("C") + S + SvgItem.PointToText(this.Point1) + S + SvgItem.PointToText(this.Point2) + S + SvgItem.PointToText(this.Point); }
        private string _TextSmoothCubicCurveTo() { return _TextRelative("S") + S + SvgItem.PointToText(this.Point2) + S + SvgItem.PointToText(this.Point); }
        private string _TextBezierQudraticCurveTo() { return _TextRelative("Q") + S + SvgItem.PointToText(this.Point1) + S + SvgItem.PointToText(this.Point); }
        private string _TextSmoothQudraticCurveTo() { return _TextRelative("T") + S + SvgItem.PointToText(this.Point); }
        private string _TextEllipticArcTo()
        {
            // Arc parameters are rx, ry, rotation, large-arc flag, sweep flag, then the end point;
            // the flags are written as plain integers.
            return _TextRelative("A") + S + SvgItem.DimensionToText(this.EllipseRadiusX) + S + SvgItem.DimensionToText(this.EllipseRadiusY)
                 + S + SvgItem.DimensionToText(this.EllipseXAxisRotation) + S + SvgItem.DimensionToText(this.EllipseLargeArcFlag)
                 + S + SvgItem.DimensionToText(this.EllipseSweepFlag) + S + SvgItem.PointToText(this.Point);
        }
        private string _TextClose() { return _TextRelative("Z"); }
        /// <summary>
        /// Vrací kód příkazu malým písmenem pro relativní souřadnice, jinak velkým
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        private string _TextRelative(string code) { return (this.IsRelative ? code.ToLower() : code.ToUpper()); }
    }

    /// <summary>
    /// Množina bodů pro <see cref="SvgPath"/>
    /// </summary>
    public class SvgPathPoints : SvgItem
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="start">Start point</param>
        public SvgPathPoints(Point start)
        {
            Points = new List<Point>();
            Start = start;
        }
        /// <summary>
        /// Overide Text
        /// </summary>
        public override string Text { get { return ""; } }
        /// <summary>
        /// Start point
        /// </summary>
        public Point Start { get; set; }
        /// <summary>
        /// Points
        /// </summary>
        public List<Point> Points { get; private set; }
        /// <summary>
        /// Is closed line?
        /// </summary>
        public bool IsClosed { get; set; }
        /// <summary>
        /// Last point
        /// </summary>
        public Point Last { get { int count = Points.Count; return (count == 0 ? Start : Points[count - 1]); } }
        /// <summary>
        /// Translate myself to new instance of <see cref="SvgPathPoints"/> through <paramref name="translator"/>
        /// </summary>
        /// <param name="translator"></param>
        /// <returns></returns>
        public SvgPathPoints Translate(Func<Point, Point> translator)
        {
            // The translator is called once for every point, in order, and builds a new instance;
            // the source is not modified.
            SvgPathPoints svgPath = new SvgPathPoints(translator(Start));
            foreach (Point point in Points)
                svgPath.Points.Add(translator(point));
            svgPath.IsClosed = IsClosed;
            return svgPath;
        }
    }
}
