namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Font. Parent pro <see cref="SvgText"/> a <see cref="SvgGroup"/>
    /// </summary>
    public class SvgFont : SvgShape
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgFont()
        {
            this.FontFamily = null;
            this.FontSize = null;
            this.FontStyle = null;
            this.FontWeight = null;
        }
        /// <summary>
        /// Font family - např. "Verdana"
        /// </summary>
        public string FontFamily { get; set; }
        /// <summary>
        /// Font size
        /// </summary>
        public int? FontSize { get; set; }
        /// <summary>
        /// Font style - např. "italic"
        /// </summary>
        public string FontStyle { get; set; }
        /// <summary>
        /// Font weight
        /// </summary>
        public string FontWeight { get; set; }
        /// <summary>
        /// Máme neco jako informace o dalších prvcích?
        /// </summary>
        public bool HasInfo { get { return this.FontFamily != null || this.FontSize.HasValue || this.FontStyle != null; } }
        /// <summary>
        /// Informace o fontu pro dedikované prvky = texty
        /// </summary>
        public override string Text
        {
            get
            {
                // Null properties write nothing, and the fill and stroke attributes from SvgShape
                // come after the font attributes.
                return SvgItem.StringToXml("font-family", this.FontFamily) + SvgItem.DimensionToXml("font-size", this.FontSize) + SvgItem.StringToXml("font-style", this.FontStyle) + SvgItem.StringToXml("font-weight", this.FontWeight) + base.Text;
            }
        }
    }
}
