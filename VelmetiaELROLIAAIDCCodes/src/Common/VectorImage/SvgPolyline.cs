using System.Collections.Generic;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Lomená čára = přímky, píše se pouze jako body: &lt;polyline points="Point[0] Point[1] ... Point[Count-1]" /&gt;
    /// </summary>
    public class SvgPolyline : SvgShape
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgPolyline()
        {
            this.PointList = new List<Point>();
        }
        /// <summary>
        /// Souřadnice jednotlivých bodů lomené čáry
        /// </summary>
        public List<Point> PointList { get; private set; }

        /// <summary>
        /// Clear List points
        /// </summary>
        public void Clear()
        {
            this.PointList.Clear();
        }
        /// <summary>
        /// Add one point
        /// </summary>
        /// <param name="point"></param>
        public void AddPoint(Point point)
        {
            this.PointList.Add(point);
        }
        /// <summary>
        /// Add many points
        /// </summary>
        /// <param name="points">Kolekce bodů</param>
        public void AddPoints(IEnumerable<Point> points)
        {
            foreach (Point point in points)
                this.PointList.Add(point);
        }
        /// <summary>
        /// Zápis celého elementu = objektu = polyline; namísto "PointList" se použije <see cref="_PointsText"/>
        /// </summary>
        public override string Text { get { return "<polyline" + base.Text + " points=\"" + _PointsText + "\" />"; } }
        /// <summary>
        /// Points in Text
        /// </summary>
        private string _PointsText
        {
            get
            {
                string points = "";
                foreach (Point point in PointList)
                {
                    string line = SvgItem.PointToText(point, ",");
                    // Points are written as "x,y" pairs separated by a space, for example "1,2
                    // 3,4"; an empty list gives points="".
                    points += (points.Length > 0 ? S : "") + line;
                }
                return points.Trim();
            }
        }
    }
}
