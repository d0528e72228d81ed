namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Skupina kreslících prvků = grupa
    /// </summary>
    public class SvgGroup : SvgContainer
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="parent">Nadřízený prvek</param>
        public SvgGroup(SvgContainer parent) : base(parent)
        {
        }
        /// <summary>
        /// Jméno (identifikace), ponechat null pokud se nebude nikde používat
        /// </summary>
        public string Id { get; set; }
        /// <summary>
        /// Font = písmo
        /// </summary>
        public SvgFont Font { get; set; }
        /// <summary>
        /// Transformace grupy (atribut transform), ponechat null pokud se nepoužije
        /// </summary>
        public string Transform { get; set; }
        /// <summary>
        /// Header headru = hlavičky grupy (hlavička úplně první)
        /// </summary>
        protected override string HeaderText
        {
            get
            {
                return "<g";
            }
        }
        /// <summary>
        /// Text body headru (s property = atributy + s koncovým tagem)
        /// </summary>
        protected override string PropertiesText
        {
            get
            {
                // The id and transform attributes are left out when they are null, and the font attributes are placed
                // on the group element itself.
                return SvgItem.StringToXml("id", this.Id) + SvgItem.StringToXml("transform", this.Transform) + (Font == null ? "" : this.Font.Text) + ">" + EOL;
            }
        }
        /// <summary>
        /// Header footru = patičky grupy (patička úplně poslední)
        /// </summary>
        protected override string FooterText
        {
            get
            {
                // Unlike SvgImage, no line break is added here, because the parent's ItemsText
                // puts EOL after every child.
                return ParentIndent + "</g>";
            }
        }
    }
}
