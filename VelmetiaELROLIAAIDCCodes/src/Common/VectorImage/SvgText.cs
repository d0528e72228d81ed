using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Text
    /// </summary>
    public class SvgText : SvgFont
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgText()
        { }
        /// <summary>
        /// Umístění objektu v prostoru x,y (Location = levý dolní roh, za normálních okolností půjde pod přímkou).
        /// </summary>
        public Point Location { get; set; }
        /// <summary>
        /// Text, jeho znaky musí být konvertovány (textové entity), viz <see cref="SvgItem.StringToText(string)"/>
        /// </summary>
        public string Label { get; set; }
        /// <summary>
        /// Text tohoto prvku
        /// </summary>
        public override string Text
        {
            get
            {
                // Only the label is escaped here; a null label gives an empty text element.
                return "<text" + SvgItem.PointToXml(this.Location) + base.Text + ">" + SvgItem.StringToText(this.Label) + "</text>";
            }
        }
    }
}
