using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Shape element = tvar obecně (například kruh nebo písmeno)
    /// </summary>
    public class SvgShape : SvgItem
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgShape()
        {
            this.FillColor = null;
            this.LineColor = null;
            this.LineWidth = null;
        }
        /// <summary>
        /// Barva výplně
        /// </summary>
        public Color? FillColor { get; set; }
        /// <summary>
        /// Barva linky
        /// </summary>
        public Color? LineColor { get; set; }
        /// <summary>
        /// Šířka linky
        /// </summary>
        public int? LineWidth { get; set; }
        /// <summary>
        /// Máme něco jako informace o barvách?
        /// </summary>
        public bool HasInfo { get { return (this.FillColor != null || this.LineColor != null || this.LineWidth != null); } }
        /// <summary>
        /// Text definující nastavení barvy výplně = fill, barvy linky/okraje = stroke a šířky ohraničení = stroke-width
        /// </summary>
        public override string Text
        {
            get
            {
                // Each attribute is written only when its value is set, so a shape with nothing
                // set writes no attributes.
                return SvgItem.ColorToXml("fill", this.FillColor) + SvgItem.ColorToXml("stroke", this.LineColor) + SvgItem.DimensionToXml("stroke-width", this.LineWidth);
            }
        }
    }
}
