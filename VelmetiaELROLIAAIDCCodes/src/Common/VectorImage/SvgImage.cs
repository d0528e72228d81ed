using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// SVG vector image hodnota
    /// </summary>
    public class SvgImage : SvgContainer
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgImage()
        { }
        /// <summary>
        /// Nativní rozměr obrázku (width, height)
        /// </summary>
        public Size Size { get; set; }

        /// <summary>
        /// Header headru = hlavičky souboru (hlavička úplně první)
        /// </summary>
        protected override string HeaderText
        {
            get
            {
                // The XML and DOCTYPE prolog is written before the opening svg tag, which is left
                // unclosed so that PropertiesText can append its attributes to it.
                return @"<?xml version=""1.0"" standalone=""no""?>" + EOL + @"<!DOCTYPE svg PUBLIC ""-//W3C//DTD SVG 1.1//EN"" " + EOL
                     + @"""http://www.w3.org/Graphics/SVG/1.1/DTD/svg11.dtd"">" + EOL + "<svg";
            }
        }
        /// <summary>
        /// Text body headru (s property = atributy + s koncovým tagem)
        /// </summary>
        protected override string PropertiesText
        {
            get
            {
                // The viewBox matches width and height, so one SVG unit is one pixel of Size.
                return SvgItem.SizeToXml(this.Size) + " viewBox=\"0 0 " + Size.Width.ToString() + " " + Size.Height.ToString() + "\"" + EOL
                     + "     xmlns=\"http://www.w3.org/2000/svg\" version=\"1.1\">" + EOL;
            }
        }
        /// <summary>
        /// Footer footru = patičky souboru
        /// </summary>
        protected override string FooterText
        {
            get
            {
                // A root image has no Parent, so its closing tag has no indent.
                return ParentIndent + "</svg>" + EOL;
            }
        }

    }
}
