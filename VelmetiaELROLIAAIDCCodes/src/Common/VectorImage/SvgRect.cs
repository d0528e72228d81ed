using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Obdélník = rectangle
    /// </summary>
    public class SvgRect : SvgShape
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgRect()
        { }
        /// <summary>
        /// Umístění objektu v prostoru x,y (Location = levý horní roh) a jeho rozměr jako width, height
        /// </summary>
        public Rectangle Dimension { get; set; }
        /// <summary>
        /// Text obdélníku
        /// </summary>
        public override string Text
        {
            get
            {
                // The geometry attributes come first, and the fill and stroke attributes from the
                // base class follow.
                return "<rect" + SvgItem.RectangleToXml(this.Dimension) + base.Text + " />";
            }
        }
    }
}
