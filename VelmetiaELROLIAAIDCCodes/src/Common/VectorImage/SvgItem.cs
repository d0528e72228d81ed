using System;
using System.Collections.Generic;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Prvek, společný předek pro všechny SVG prvky
    /// </summary>
    public abstract class SvgItem : ISvgItem
    {
        /// <summary>
        /// Jeden oddělovač
        /// </summary>
        protected const string S = " ";
        /// <summary>
        /// Jeden Enter (řádkovač)
        /// </summary>
        protected const string EOL = "\r\n";

        /// <summary>
        /// Vrací text prvku
        /// </summary>
        public override string ToString() { return this.Text; }
        /// <summary>
        /// K tomuto prvku vložit komentář, nebude se vypisovat.
        /// </summary>
        public string Comment { get; set; }
        /// <summary>
        /// Text tohoto prvku
        /// </summary>
        public abstract string Text { get; }
        /// <summary>
        /// Konvertuje a vrací dodaný text, předvolbou HTML znaky jsou převedeny do patřičných textových entit (z poolu <see cref="Entities"/>
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        protected static string StringToText(string text)
        {
            if (text == null)
                return "";
            string s = "";
            Dictionary<char, string> entities = SvgItem.Entities;
            foreach (char c in text)
            {
                // Only the ampersand, the double quote and the angle brackets are replaced.
                if (entities.TryGetValue(c, out string entity))
                    s += entity;
                else
                    s += c.ToString();
            }
            return s;
        }
        /// <summary>
        /// Převeď rozměr na text,
        /// </summary>
        /// <param name="dimension"></param>
        /// <returns></returns>
        protected static string DimensionToText(int dimension)
        {
            return dimension.ToString();
        }
        /// <summary>
        /// Převeď rozměr na text,
        /// </summary>
        /// <param name="dimension"></param>
        /// <returns></returns>
        protected static string DimensionToText(float dimension)
        {
            // The float is formatted with the current culture, and a decimal comma is changed to a
            // point; any grouping separators are not handled.
            string s = dimension.ToString();
            return s.Replace(",", ".");         // V češtině je desetinným oddělovačem čárka, ale syntaxe XML zná jen desetinnou tečku
        }
        /// <summary>
        /// Převeď bod na text,
        /// </summary>
        /// <param name="point"></param>
        /// <returns></returns>
        protected static string PointToText(Point point)
        {
            return point.X.ToString() + S + point.Y.ToString();
        }
        /// <summary>
        /// Převeď bod na text s daným oddělovačem souřadnic,
        /// </summary>
        /// <param name="point"></param>
        /// <param name="separator"></param>
        /// <returns></returns>
        protected static string PointToText(Point point, string separator)
        {
            return point.X.ToString() + separator + point.Y.ToString();
        }
        /// <summary>
        /// Převeď barvu na text,
        /// </summary>
        /// <param name="color"></param>
        /// <returns></returns>
        protected static string ColorToText(Color color)
        {
            // Known colours are written by name, and every other colour as #rrggbb; the alpha
            // channel is never written.
            if (color.IsKnownColor)
                return color.ToKnownColor().ToString().ToLower();
            else if (color.IsNamedColor)
                return color.ToString().ToLower();
            else
                return "#" + (color.R.ToString("X2") + color.G.ToString("X2") + color.B.ToString("X2")).ToLower();
        }
        /// <summary>
        /// Převede textovou hodnotu do atributu pro svg
        /// </summary>
        /// <param name="name"></param>
        /// <param name="text"></param>
        /// <returns></returns>
        protected static string StringToXml(string name, string text)
        {
            // A null value leaves the attribute out completely, while an empty string writes
            // name="".
            if (text == null)
                return "";
            return S + name + "=\"" + StringToText(text) + "\"";
        }
        /// <summary>
        /// Převede velikost do atributu pro svg
        /// </summary>
        /// <param name="size"></param>
        /// <returns></returns>
        protected static string SizeToXml(Size? size)
        {
            if (!size.HasValue)
                return "";
            return S + "width=\"" + size.Value.Width.ToString() + "\" height=\"" + size.Value.Height.ToString() + "\"";
        }
        /// <summary>
        /// Převede pozici do atributu pro svg
        /// </summary>
        /// <param name="point"></param>
        /// <returns></returns>
        protected static string PointToXml(Point? point)
        {
            if (!point.HasValue)
                return "";
            return S + "x=\"" + point.Value.X.ToString() + "\" y=\"" + point.Value.Y.ToString()  + "\"";
        }
        /// <summary>
        /// Převede rectangle do atributu pro svg
        /// </summary>
        /// <param name="rectangle"></param>
        /// <returns></returns>
        protected static string RectangleToXml(Rectangle? rectangle)
        {
            if (!rectangle.HasValue)
                return "";
            return S + "x=\"" + rectangle.Value.X.ToString() + "\" y=\"" + rectangle.Value.Y.ToString() + "\" width=\"" + rectangle.Value.Width.ToString() + "\" height=\"" + rectangle.Value.Height.ToString() + "\"";
        }
        /// <summary>
        /// Převede číselnou hodnotu do atributu pro svg
        /// </summary>
        /// <param name="name"></param>
        /// <param name="dimension"></param>
        /// <returns></returns>
        protected static string DimensionToXml(string name, int? dimension)
        {
            if (!dimension.HasValue)
                return "";
            return S + name + "=\"" + dimension.Value.ToString() + "\"";
        }
        /// <summary>
        /// Převede číselnou hodnotu do atributu pro svg
        /// </summary>
        /// <param name="name"></param>
        /// <param name="dimension"></param>
        /// <returns></returns>
        protected static string DimensionToXml(string name, float? dimension)
        {
            if (!dimension.HasValue)
                return "";
            string text = dimension.Value.ToString();
            text = text.Replace(",", ".");      // V češtině je desetinným oddělovačem čárka, ale syntaxe XML zná jen desetinnou tečku
            return S + name + "=\"" + text + "\"";
        }
        /// <summary>
        /// Převede barvu do atributu pro svg
        /// </summary>
        /// <param name="name"></param>
        /// <param name="color"></param>
        /// <returns></returns>
        protected static string ColorToXml(string name, Color? color)
        {
            if (!color.HasValue)
                return "";
            return S + name + "=\"" + ColorToText(color.Value) + "\"";
        }
        /// <summary>
        /// Dictionary textových entit
        /// </summary>
        protected static Dictionary<char, string> Entities
        {
            get
            {
                // The table is built on first use and not under a lock, so two threads starting at
                // once may each build one.
                if (_Entities == null)
                {
                    _Entities = new Dictionary<char, string>();
                    _Entities.Add('&', "&amp;");
                    _Entities.Add('\"', "&quot;");
                    _Entities.Add('<', "&lt;");
                    _Entities.Add('>', "&gt;");
                }
                return _Entities;
            }
        }
        /// <summary>
        /// Dictionary textových entit
        /// </summary>
        private static Dictionary<char, string> _Entities;
    }
}
