using System.Collections.Generic;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
    /// <summary>
    /// Obrazové prvky, které obsahují další prvky.
    /// </summary>
    public abstract class SvgContainer : SvgItem
    {
        /// <summary>
        /// Jeden krok zanoření
        /// </summary>
        protected const string ItemIndentOne = "  ";
        /// <summary>
        /// Konstruktor
        /// </summary>
        public SvgContainer()
        {
            this.ItemList = new List<ISvgItem>();
            this.Parent = null;
        }
        /// <summary>
        /// Konstruktor vyžaduje dodání nadřízeného prvku
        /// </summary>
        /// <param name="parent"></param>
        public SvgContainer(SvgContainer parent)
        {
            this.ItemList = new List<ISvgItem>();
            // The parent is used only to compute indentation; this constructor does not add the
            // new instance to the parent's ItemList.
            this.Parent = parent;
        }
        /// <summary>
        /// Pole přímo podřízených prvků = vnořených
        /// </summary>
        public List<ISvgItem> ItemList { get; set; }
        /// <summary>
        /// Odkaz na nadřízený prvek, může se použít ke zjištění zanoření
        /// </summary>
        protected SvgContainer Parent { get; set; }
        /// <summary>
        /// Vytvoří Grupu se předanou nadřízeností this instancí a vrací vytvořenou instanci grupy
        /// </summary>
        /// <returns></returns>
        public SvgGroup CreateGroup()
        {
            // The group is created with this instance as its parent and added at once, so its
            // indentation follows how deeply it is nested.
            SvgGroup group = new SvgGroup(this);
            this.ItemList.Add(group);
            return group;
        }
        /// <summary>
        /// Clear List
        /// </summary>
        public void Clear()
        {
            ItemList.Clear();
        }
        /// <summary>
        /// Add item
        /// </summary>
        /// <param name="item"></param>
        public void Add(ISvgItem item)
        {
            this.ItemList.Add(item);
        }
        /// <summary>
        /// Add Rectangle
        /// </summary>
        /// <param name="dimension"></param>
        public void AddRectangle(Rectangle dimension)
        {
            ItemList.Add(new SvgRect() { Dimension = dimension });
        }

        /// <summary>
        /// Add Rectangle
        /// </summary>
        /// <param name="dimension"></param>
        /// <param name="backColor"></param>
        public void AddRectangle(Rectangle dimension, Color backColor)
        {
            ItemList.Add(new SvgRect() { Dimension = dimension, FillColor = backColor });
        }
        /// <summary>
        /// Add text
        /// </summary>
        /// <param name="location"></param>
        /// <param name="label"></param>
        public void AddText(Point location, string label)
        {
            ItemList.Add(new SvgText() { Location = location, Label = label });
        }
        /// <summary>
        /// Add text
        /// </summary>
        /// <param name="location"></param>
        /// <param name="label"></param>
        /// <param name="fontFamily"></param>
        /// <param name="fontSize"></param>
        public void AddText(Point location, string label, string fontFamily, int fontSize)
        {
            ItemList.Add(new SvgText() { Location = location, Label = label, FontFamily = fontFamily, FontSize = fontSize });
        }
        /// <summary>
        /// Add text
        /// </summary>
        /// <param name="location"></param>
        /// <param name="label"></param>
        /// <param name="fontFamily"></param>
        /// <param name="fontSize"></param>
        /// <param name="fontStyle"></param>
        /// <param name="fontWeight"></param>
        public void AddText(Point location, string label, string fontFamily, int fontSize, string fontStyle, string fontWeight)
        {
            ItemList.Add(new SvgText()
            {
                Location = location,
                Label = label,
                FontFamily = fontFamily,
                FontSize = fontSize,
                FontStyle = fontStyle,
                FontWeight = fontWeight
            });
        }
        /// <summary>
        /// Add text
        /// </summary>
        /// <param name="location"></param>
        /// <param name="label"></param>
        /// <param name="fontFamily"></param>
        /// <param name="fontSize"></param>
        /// <param name="color"></param>
        public void AddText(Point location, string label, string fontFamily, int fontSize, Color color)
        {
            ItemList.Add(new SvgText() { Location = location, Label = label, FontFamily = fontFamily, FontSize = fontSize, FillColor = color });
        }
        /// <summary>
        /// Add text
        /// </summary>
        /// <param name="location"></param>
        /// <param name="label"></param>
        /// <param name="fontFamily"></param>
        /// <param name="fontSize"></param>
        /// <param name="fontStyle"></param>
        /// <param name="fontWeight"></param>
        /// <param name="color"></param>
        public void AddText(Point location, string label, string fontFamily, int fontSize, string fontStyle, string fontWeight, Color color)
        {
            ItemList.Add(new SvgText()
            {
                Location = location,
                Label = label,
                FontFamily = fontFamily,
                FontSize = fontSize,
                FontStyle = fontStyle,
                FontWeight = fontWeight,
                FillColor = color
            });
        }

        /// <summary>
        /// Text elementu
        /// </summary>
        public override string Text
        {
            get
            {
                // The header leaves its tag open, the properties close it with ">", and only then
                // are the children written, so the order matters.
                return this.HeaderText + this.PropertiesText + this.ItemsText + this.FooterText;
            }
        }
        protected string ItemsText
        {
            get
            {
                string text = "";
                string iIndent = this.ItemIndent;
                foreach (ISvgItem item in this.ItemList)
                    text += iIndent + item.Text + EOL;
                return text;
            }
        }
        /// <summary>
        /// Header pro <see cref="ItemsText"/>: zanoření k <see cref="Parent"/>
        /// </summary>
        protected string ParentIndent { get { return (this.Parent == null ? "" : this.Parent.ItemIndent); } }
        /// <summary>
        /// Vlastní header pro <see cref="ItemsText"/>: zanoření k <see cref="ParentIndent"/> + jeden krok
        /// </summary>
        protected string ItemIndent { get { return this.ParentIndent + ItemIndentOne; } }
        /// <summary>
        /// Implementace hlavičky, v konkrétních typech <see cref="SvgContainer"/> jednotlivé texty = elementy= objekty
        /// </summary>
        protected abstract string HeaderText { get; }
        /// <summary>
        /// Implementace textu body, v konkrétních typech <see cref="SvgContainer"/> jednotlivé texty = elementy= objekty s atributy a s koncovým tagem
        /// </summary>
        protected abstract string PropertiesText { get; }
        /// <summary>
        /// Implementace patičky, v konkrétních typech <see cref="SvgContainer"/> jednotlivé texty = elementy= objekty
        /// </summary>
        protected abstract string FooterText { get; }
    }
}
