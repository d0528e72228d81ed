using System.Collections.Generic;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Child code label
    /// </summary>
    public class CodeLabel
    {
        /// <summary>
        /// Collection of letters
        /// </summary>
        private List<CodeLabelItem> _ItemList;
        /// <summary>
        /// Main constructor
        /// </summary>
        public CodeLabel()
        {
            this._ItemList = new List<CodeLabelItem>();
        }
        /// <summary>
        /// Method for debug trace
        /// </summary>
        /// <returns></returns>
        public override string ToString() { return this.Text; }
        /// <summary>
        /// Collection of letters
        /// </summary>
        public IEnumerable<CodeLabelItem> Items { get { return this._ItemList; } }
        /// <summary>
        /// Is true if <see cref="_ItemList"/> contains no letter
        /// </summary>
        public bool IsEmpty { get { return this._ItemList != null && this._ItemList.Count == 0; } }
        /// <summary>
        /// Clear all letters
        /// </summary>
        public void Clear()
        {
            this._ItemList.Clear();
        }
        /// <summary>
        /// Add letter
        /// </summary>
        /// <param name="text"></param>
        /// <param name="bounds"></param>
        public void Add(char text, Rectangle bounds)
        {
            this._ItemList.Add(new CodeLabelItem(text, bounds));
        }
        /// <summary>
        /// Add all labels from <paramref name="source"/> with shift
        /// </summary>
        /// <param name="source"></param>
        /// <param name="shiftX"></param>
        /// <param name="shiftY"></param>
        internal void AddRange(CodeLabel source, int shiftX, int shiftY)
        {
            // Each copied letter keeps its size and has its position moved by the shift, so (2,3)
            // with shift (10,0) becomes (12,3); the source label is left unchanged.
            foreach (var item in source.Items)
                this._ItemList.Add(new CodeLabelItem(item.Text, new Rectangle(item.Bounds.X + shiftX, item.Bounds.Y + shiftY, item.Bounds.Width, item.Bounds.Height)));
        }
        /// <summary>
        /// Entire text
        /// </summary>
        public string Text
        {
            get 
            {
                // The letters are joined in the order they were added, and a label with no letters
                // gives an empty string.
                string text = "";
                foreach (var item in this._ItemList)
                    text += item.Text.ToString();
                return text;
            }
        }
        /// <summary>
        /// Minimal size of one letter
        /// </summary>
        public Size? MinimalSize
        {
            get
            {
                // Width and height are each the smallest found over all letters, so they may come
                // from two different letters.
                int? width = null;
                int? height = null;
                foreach (var item in this._ItemList)
                {
                    if (!width.HasValue || (width.HasValue && item.Bounds.Width < width.Value))
                        width = item.Bounds.Width;
                    if (!height.HasValue || (height.HasValue && item.Bounds.Height < height.Value))
                        height = item.Bounds.Height;
                }
                // With no letters the loop never sets either value, so the result is null rather
                // than a zero size.
                Size? result = null;
                if (width.HasValue && height.HasValue)
                    result = new Size(width.Value, height.Value);
                return result;
            }
        }

        #region Class CodeLabelItem

        /// <summary>
        /// Individual item
        /// </summary>
        public class CodeLabelItem
        {
            /// <summary>
            /// Main constructor
            /// </summary>
            /// <param name="text"></param>
            /// <param name="bounds"></param>
            public CodeLabelItem(char text, Rectangle bounds)
            {
                this.Text = text;
                this.Bounds = bounds;
            }
            /// <summary>
            /// Method for debug log
            /// </summary>
            /// <returns></returns>
            public override string ToString() { return this.Text.ToString(); }
            /// <summary>
            /// Letter
            /// </summary>
            public char Text { get; private set; }
            /// <summary>
            /// Display Area for text
            /// </summary>
            public Rectangle Bounds { get; private set; }
            /// <summary>
            /// Returns physical position of individual letters
            /// </summary>
            /// <param name="codeArea"></param>
            /// <param name="moduleDim"></param>
            /// <returns></returns>
            internal RectangleF GetPhysicalBound(Rectangle codeArea, int moduleDim)
            {
                var bounds = this.Bounds;

                // Bounds are kept in module units and scaled here; for example, X=2 with moduleDim
                // 4 and codeArea.X 10 gives 18.
                int ax = codeArea.X + (bounds.X * moduleDim);
                int ay = codeArea.Y + (bounds.Y * moduleDim);
                int aw = bounds.Width * moduleDim;
                int ah = bounds.Height * moduleDim;
                return new RectangleF((float)ax, (float)ay, (float)aw, (float)ah);
            }
        }

        #endregion Class CodeLabelItem
    }
}
