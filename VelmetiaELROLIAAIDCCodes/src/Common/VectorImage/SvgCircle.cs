using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Kruh
    /// </summary>
    public class SvgCircle : SvgShape
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgCircle()
        { }
        /// <summary>
        /// Střed kruhu (jeho X = cx + jeho Y = cy)
        /// </summary>
        public Point Center { get; set; }
        /// <summary>
        /// Poloměr kruhu
        /// </summary>
        public int Radius { get; set; }
        /// <summary>
        /// Text kruhu
        /// </summary>
        public override string Text
        {
            get
            {
                // The circle is written with whole-number coordinates and radius only.
                return "<circle" + SvgItem.DimensionToXml("cx", this.Center.X) + SvgItem.DimensionToXml("cy", this.Center.Y) + SvgItem.DimensionToXml("r", this.Radius) + base.Text + " />";
            }
        }
    }
}
