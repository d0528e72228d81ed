using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using Velmetia.ELROLIA.AIDCCodes.Common.VectorImage;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Matice vhodná pro snadné tisknutí kódu AIDC, nezávislé na konkrétním kódu
    /// </summary>
    /// <remarks>
    /// CodeMatrix containing '1' have printed color (black),
    /// CodeMatrix containing '0' have neutral color.
    /// </remarks>
    public class CodeMatrix : IDisposable
    {
        /// <summary>
        /// The array is allocated and filled with Empty at once, so a new matrix reads as all
        /// light.
        /// </summary>
        public CodeMatrix(int width, int height)
        {
            this._Width = width;
            this._Height = height;
            this.Clear();
        }
        /// <summary>
        /// Naplní sebe sama daty, získanými z dodaného stringu, rozděleného pomocí středníků do řádků
        /// </summary>
        /// <param name="data"></param>
        internal CodeMatrix(string data)
        {
            // Each ';'-separated part becomes a row. Shorter rows leave their trailing cells
            // Empty, and an empty string gives one row of width 0.
            var lines = data.Split(";".ToCharArray());

            var height = lines.Length;
            var width = lines.Max(l => l.Length);

            this._Width = width;
            this._Height = height;
            this.Clear();

            for(int y = 0; y < height; y++)
                this.Set(0, y, lines[y]);
        }
        private int _Width;
        private int _Height;
        private char[,] _Array;
        /// <summary>
        /// Šířka matice
        /// </summary>
        public int Width { get { return this._Width; } }
        /// <summary>
        /// Výška matice
        /// </summary>
        public int Height { get { return this._Height; } }
        /// <summary>
        /// Obsah (text), ze kterého byl kód vytvořen.
        /// </summary>
        public string Content { get; set; }
        /// <summary>
        /// Identifikátor typu (algoritmu) AIDC kódu.
        /// </summary>
        public string CodeType { get; set; }
        /// <summary>
        /// Verze kódu, identifikuje způsob tvorby kódu.
        /// </summary>
        public string CodeVersion { get; set; }
        /// <summary>
        /// Indexer
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns></returns>
        public char this[int x, int y]
        {
            get { return this._Array[x, y]; }
            set { this._Array[x, y] = value; }
        }
        internal char this[Coord coord]
        {
            get { return this._Array[coord.X, coord.Y]; }
            set { this._Array[coord.X, coord.Y] = value; }
        }
        public char this[System.Drawing.Point cell]
        {
            get { return this._Array[cell.X, cell.Y]; }
            set { this._Array[cell.X, cell.Y] = value; }
        }
        /// <summary>
        /// <see cref="System.Object.ToString()"/>
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this.Text;
        }
        /// <summary>
        /// Obsahuje string, který zobrazuje fyzický tvar matice.
        /// Oddělovač buněk je mezera, řádky jsou odděleny koncem řádku.
        /// </summary>
        public string Text
        {
            get
            {
                StringBuilder sb = new StringBuilder();
                this.ForEach((x, y) => sb.Append(this._Array[x, y].ToString()
                                                    + " "),
                             y => sb.AppendLine());
                return sb.ToString();
            }
        }
        /// <summary>
        /// Vrací true pokud daná souřadnice je uvnitř matice a obsahuje prázdný znak (<see cref="Empty"/>)
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns></returns>
        public bool IsEmptyPoint(int x, int y)
        {
            // Unlike the indexers, this throws on coordinates outside the matrix, not on an index
            // error.
            if(!this.IsValidCoordinates(x, y)) throw new ArgumentOutOfRangeException("xy", "CodeMatrix: coordinates is not valid.");
            return (this._Array[x, y] == Empty);
        }
        /// <summary>
        /// Nuluje matici, znaky v ní jsou nastaveny na prázdný
        /// </summary>
        public void Clear()
        {
            // Reallocates rather than refills, so this also applies changes to the stored size.
            this._Array = new char[this._Width, this._Height];

            this.ForEach((x, y) => this._Array[x, y] = Empty);
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body stejným postupem jako <see cref="ForEach(ScanCellsOrder, Action{int, int})"/> and <see cref="ScanCellsOrder.Rows"/> mode.
        /// </summary>
        /// <param name="actionOnPoint"></param>
        internal void ForEach(Action<int, int> actionOnPoint)
        {
            this._ForEachRows(actionOnPoint, null);
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body stejným postupem jako <see cref="ForEach(ScanCellsOrder, Action{int, int}, Action{int})"/> and <see cref="ScanCellsOrder.Rows"/> mode.
        /// </summary>
        /// <param name="actionOnPoint"></param>
        /// <param name="actionAfterRow"></param>
        internal void ForEach(Action<int, int> actionOnPoint, Action<int> actionAfterRow)
        {
            this._ForEachRows(actionOnPoint, actionAfterRow);
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body danou metodou.
        /// Pokud je <paramref name="order"/> == <see cref="ScanCellsOrder.Rows"/> pak se postupně provede akce pro všechny body v Prvním řádku, pak ve druhém atd.
        /// Stejně tak je tomu pro <paramref name="order"/> == <see cref="ScanCellsOrder.Columns"/> pak se postupně provede akce pro všechny body v Prvním sloupci, pak ve druhém atd.
        /// </summary>
        /// <param name="order"></param>
        /// <param name="actionOnPoint"></param>
        internal void ForEach(ScanCellsOrder order, Action<int, int> actionOnPoint)
        {
            this.ForEach(order, actionOnPoint, null);
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body danou metodou.
        /// Pokud je <paramref name="order"/> == <see cref="ScanCellsOrder.Rows"/> pak se postupně provede akce pro všechny body v Prvním řádku, pak ve druhém atd.
        /// Stejně tak je tomu pro <paramref name="order"/> == <see cref="ScanCellsOrder.Columns"/> pak se postupně provede akce pro všechny body v Prvním sloupci, pak ve druhém atd.
        /// </summary>
        /// <param name="order"></param>
        /// <param name="actionOnPoint"></param>
        internal void ForEach(ScanCellsOrder order, Action<int, int> actionOnPoint, Action<int> actionAfterRowColumn)
        {
            switch(order)
            {
                case ScanCellsOrder.Rows:
                    this._ForEachRows(actionOnPoint, actionAfterRowColumn);
                    break;
                case ScanCellsOrder.Columns:
                    this._ForEachColumns(actionOnPoint, actionAfterRowColumn);
                    break;
            }
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body v pořadí jako je <seealso cref="ScanCellsOrder.Rows"/>
        /// </summary>
        /// <param name="actionOnPoint"></param>
        /// <param name="actionAfterRow"></param>
        private void _ForEachRows(Action<int, int> actionOnPoint, Action<int> actionAfterRow)
        {
            var width = this._Width;
            var height = this._Height;
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                    actionOnPoint?.Invoke(x, y);
                actionAfterRow?.Invoke(y);
            }
        }
        /// <summary>
        /// Provede akci do daty daného bodu pro všechny body v pořadí jako je <seealso cref="ScanCellsOrder.Columns"/>
        /// </summary>
        /// <param name="actionOnPoint"></param>
        /// <param name="actionAfterColumns"></param>
        private void _ForEachColumns(Action<int, int> actionOnPoint, Action<int> actionAfterColumns)
        {
            var width = this._Width;
            var height = this._Height;
            for (int x = 0; x < width; x++)
            {
                for (int y = 0; y < height; y++)
                    actionOnPoint?.Invoke(x, y);
                actionAfterColumns?.Invoke(x);
            }
        }
        /// <summary>
        /// Vrací true pokud dané souřadnice jsou uvnitř matice
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns></returns>
        internal bool IsValidCoordinates(int x, int y)
        {
            return (x >= 0 && x < this._Width
                && y >= 0 && y < this._Height);
        }

        /// <summary>
        /// Vloží kód daný řetězcem do této matice, na daný souřadnice, přepíše dosavadní obsah. Body mimo <see cref="Width"/> a <see cref="Height"/> se ignorují.
        /// </summary>
        /// <param name="x">Na jaké souřadnici vložit <paramref name="line"/></param>
        /// <param name="y">Na jaké souřadnici vložit <paramref name="line"/></param>
        /// <param name="line">Text do matice.</param>
        internal void Set(int x, int y, string line)
        {
            this.MergeWith(x, y, line, CodeMatrixMergeMode.Override);
        }
        /// <summary>
        /// Vloží kód daný druhou maticí do této matice, na daný souřadnice, přepíše dosavadní obsah. Body mimo <see cref="Width"/> a <see cref="Height"/> se ignorují.
        /// </summary>
        /// <param name="x">Na jaké souřadnici vložit <paramref name="matrix" /></param>
        /// <param name="y">Na jaké souřadnici vložit <paramref name="matrix"/></param>
        /// <param name="matrix">Matice do této matice.</param>
        internal void Set(int x, int y, CodeMatrix matrix)
        {
            this.MergeWith(x, y, matrix, CodeMatrixMergeMode.Override);
        }
        /// <summary>
        /// Vloží kód daný druhou maticí do této matice, na daný souřadnice, přepíše dosavadní obsah. Body mimo <see cref="Width"/> a <see cref="Height"/> se ignorují.
        /// </summary>
        /// <param name="coord"></param>
        /// <param name="matrix">Matice do této matice.</param>
        internal void Set(Coord coord, CodeMatrix matrix)
        {
            this.MergeWith(coord.X, coord.Y, matrix, CodeMatrixMergeMode.Override);
        }
        /// <summary>
        /// Vloží kód daný druhou maticí do této matice, na daný souřadnice, přepíše dosavadní obsah. Body mimo <see cref="Width"/> a <see cref="Height"/> se ignorují.
        /// </summary>
        /// <param name="x">Na jaké souřadnici vložit <paramref name="matrix" /></param>
        /// <param name="y">Na jaké souřadnici vložit <paramref name="matrix"/></param>
        /// <param name="matrix">Matice do této matice.</param>
        internal void Set(int x, int y, CodeMatrix matrix, bool copyDescriptions)
        {
            this.MergeWith(x, y, matrix, CodeMatrixMergeMode.Override);
            if (copyDescriptions)
                this.FillDescriptionsFrom(matrix);
        }
        /// <summary>
        /// Vloží kód daný druhou maticí do této matice, na daný souřadnice, přepíše dosavadní obsah. Body mimo <see cref="Width"/> a <see cref="Height"/> se ignorují.
        /// </summary>
        /// <param name="coord"></param>
        /// <param name="matrix">Matice do této matice.</param>
        internal void Set(Coord coord, CodeMatrix matrix, bool copyDescriptions)
        {
            this.MergeWith(coord.X, coord.Y, matrix, CodeMatrixMergeMode.Override);
            if (copyDescriptions)
                this.FillDescriptionsFrom(matrix);
        }
        /// <summary>
        /// Spojí obsah zadaného řádku do dané souřadnice ve smyslu <see cref="Set(int, int, string)"/>.
        /// Hodnoty do této matice se vkládají podle metody <paramref name="mergeMode"/>
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="line"></param>
        /// <param name="mergeMode"></param>
        internal void MergeWith(int x, int y, string line, CodeMatrixMergeMode mergeMode)
        {
            // Characters past the right or bottom edge are silently dropped by _Merge.
            for (int i = 0; i < line.Length; i++)
                this._Merge(x + i, y, line[i], mergeMode);
        }
        /// <summary>
        /// Spojí obsah zadané matice do dané souřadnice ve smyslu <see cref="Set(int, int, CodeMatrix)"/>.
        /// Hodnoty do této matice se vkládají podle metody <paramref name="mergeMode"/>
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="matrix"></param>
        /// <param name="mergeMode"></param>
        internal void MergeWith(int x, int y, CodeMatrix matrix, CodeMatrixMergeMode mergeMode)
        {
            // Parts of the source that fall outside this matrix are dropped, and negative offsets
            // are allowed.
            matrix.ForEach((mx, my) => this._Merge(x + mx, y + my, matrix._Array[mx, my], mergeMode));
        }
        /// <summary>
        /// Do this matice dopíše <see cref="Content"/>, <see cref="CodeType"/> a <see cref="CodeVersion"/> z dodané matice.
        /// </summary>
        /// <param name="source"></param>
        public void FillDescriptionsFrom(CodeMatrix source)
        {
            this.Content = source.Content;
            this.CodeType = source.CodeType;
            this.CodeVersion = source.CodeVersion;
        }
        /// <summary>
        /// Umístí daný prvek do matice na dané pozici.
        /// Při <see cref="CodeMatrixMergeMode.Override"/> se hodnota přepíše vždy,
        /// při <see cref="CodeMatrixMergeMode.SetIfEmpty"/> jen tam, kde je <see cref="Empty"/>.
        /// Souřadnice mimo matici se ignorují.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="c"></param>
        /// <param name="mergeMode"></param>
        private void _Merge(int x, int y, char c, CodeMatrixMergeMode mergeMode)
        {
            if (this.IsValidCoordinates(x, y))
            {
                switch (mergeMode)
                {
                    case CodeMatrixMergeMode.Override:
                        this._Array[x, y] = c;
                        break;
                    case CodeMatrixMergeMode.SetIfEmpty:
                        if (this._Array[x, y] == Empty)
                            this._Array[x, y] = c;
                        break;
                }
            }
        }
        /// <summary>
        /// Vrací string daný oblastí v this matici. Znak <see cref="Empty"/> se použije tehdy, když souřadnice je mimo matici <see cref="Width"/> a <see cref="Height"/>.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <returns></returns>
        internal string Extract(int x, int y, int width, int height)
        {
            return this.Extract(x, y, width, height, ";");
        }
        /// <summary>
        /// Vrací string daný oblastí v this matici. Znak <see cref="Empty"/> se použije tehdy, když souřadnice je mimo matici <see cref="Width"/> a <see cref="Height"/>.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="lineSeparator"></param>
        /// <returns></returns>
        internal string Extract(int x, int y, int width, int height, string lineSeparator)
        {
            StringBuilder sb = new StringBuilder();
            // Cells outside the matrix read as Empty. The separator goes only between rows, never
            // after the last one.
            int x2 = x + width;
            int y2 = y + height;
            int yn = y2 - 1;
            for (int j = y; j < y2; j++)
            {
                for (int i = x; i < x2; i++)
                    sb.Append(this.IsValidCoordinates(i, j) ? this._Array[i, j] : Empty);
                if (lineSeparator != null && j < yn)
                    sb.Append(lineSeparator);
            }
            return sb.ToString();

        }
        void IDisposable.Dispose()
        {
            this._Array = null;
            this._CodeLabel = null;
        }
        /// <summary>
        /// Vrací transformovanou matici ze this.
        /// </summary>
        /// <param name="transformMode"></param>
        /// <returns></returns>
        /// <exception cref="ArgumentException"></exception>
        internal CodeMatrix CreateTransform(CodeMatrixTransformMode transformMode)
        {
            // SwapXY transposes the matrix, so width and height change places.
            var isXY = (transformMode == CodeMatrixTransformMode.SwapXY);
            int newWidth = isXY ? this.Height : this.Width;
            int newHeight = isXY ? this.Width : this.Height;
            var newMatrix = new CodeMatrix(newWidth, newHeight);
            switch (transformMode)
            {
                case CodeMatrixTransformMode.None:
                    this.ForEach((x, y) => this._TransformPointNone(x, y, newMatrix));
                    break;
                case CodeMatrixTransformMode.SwapXY:
                    this.ForEach((x, y) => this._TransformPointSwapXY(x, y, newMatrix));
                    break;
                default:
                    throw new ArgumentException("CodeMatrix.CreateTransform() can not transform for mode=" + transformMode.ToString(), nameof(transformMode));
            }
            return newMatrix;
        }
        private void _TransformPointNone(int x, int y, CodeMatrix matrix)
        {
            matrix[x, y] = this._Array[x, y];
        }
        private void _TransformPointSwapXY(int x, int y, CodeMatrix matrix)
        {
            matrix[y, x] = this._Array[x, y];
        }

        /// <summary>
        /// Informace pro opis (text a jeho umístění) v rámci kódu.
        /// Používá se pro generování kódu s textem, labelem.
        /// </summary>
        public CodeLabel CodeLabel { get { return this._CodeLabel; } set { this._CodeLabel = value; } }
        /// <summary>
        /// Smaže label (nastaví <see cref="CodeLabel"/> na null).
        /// </summary>
        public void CodeLabelClear()
        {
            this._CodeLabel = null;
        }
        /// <summary>
        /// Do labelu přidá další znak s daným obdelníkem.
        /// </summary>
        /// <param name="text"></param>
        /// <param name="bounds"></param>
        public void CodeLabelAdd(char text, Rectangle bounds)
        {
            if (this._CodeLabel is null)
                this._CodeLabel = new CodeLabel();
            this._CodeLabel.Add(text, bounds);
        }
        /// <summary>
        /// Do labelu dopíše všechny položky ze zdrojového.
        /// </summary>
        /// <param name="source"></param>
        public void CodeLabelAddRange(CodeLabel source)
        {
            if (this._CodeLabel is null)
                this._CodeLabel = new CodeLabel();
            this._CodeLabel.AddRange(source, 0, 0);
        }
        /// <summary>
        /// Do labelu dopíše všechny položky ze zdrojového, s posunutím.
        /// </summary>
        /// <param name="source"></param>
        /// <param name="shiftX"></param>
        /// <param name="shiftY"></param>
        public void CodeLabelAddRange(CodeLabel source, int shiftX, int shiftY)
        {
            if (this._CodeLabel is null)
                this._CodeLabel = new CodeLabel();
            this._CodeLabel.AddRange(source, shiftX, shiftY);
        }

        /// <summary>
        /// Logo vykreslené uvnitř kódu.
        /// </summary>
        public Image LogoImage { get; set; }

        /// <summary>
        /// Prostor ve kterém bude logo umístěno, v poměru k velikosti matice (0 až 1).
        /// Pokud je null, je použito <code>0.4, 0.4, 0.2, 0.2</code> (logo uprostřed, 20% šířky a výšky). <br/>
        /// </summary>
        public RectangleF? LogoBounds { get; set; }

        /// <summary>
        /// Vykreslí this matici.
        /// Uvnitř dodaného prostoru <paramref name="area"/> se vykreslí kód podle obsahu this matice.
        /// Podklad v ploše kódu vyplní barva <paramref name="colorLight"/>.
        /// Tmavé moduly se vykreslí barvou <paramref name="colorDark"/>.
        /// Pokud je zadán <paramref name="labelVisible"/> a existuje <see cref="CodeLabel" /> pak je vykreslen i požadovaný label.
        /// Barva labelu je daná parametrem <paramref name="colorLabel"/>.
        /// </summary>
        /// <param name="graphics"></param>
        /// <param name="area"></param>
        /// <param name="colorLight"></param>
        /// <param name="colorDark"></param>
        /// <param name="labelVisible"></param>
        /// <param name="colorLabel"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public bool PaintCodeTo(Graphics graphics, Rectangle area, Color colorLight, Color colorDark, Color colorLabel, bool labelVisible, CodeOrientation orientation)
        {
            var result = false;
            // The caller's transform is restored in finally, even if painting throws.
            var oldTransform = graphics.Transform;
            try
            {
                if (orientation != CodeOrientation.Regular)
                    graphics.Transform = this.CreateMatrix2DForOrientation(orientation, area);
                var rotateArea = _IsOrientation90(orientation);
                result = this.PaintCodeTo(graphics, area, colorLight, colorDark, colorLabel, labelVisible, rotateArea);
            }
            finally
            {
                graphics.Transform = oldTransform;
            }
            return result;
        }
        /// <summary>
        /// Vykreslí this matici.
        /// Uvnitř dodaného prostoru <paramref name="area"/> se vykreslí kód podle obsahu this matice.
        /// Podklad v ploše kódu vyplní barva <paramref name="colorLight"/>.
        /// Tmavé moduly se vykreslí barvou <paramref name="colorDark"/>.
        /// Pokud je zadán <paramref name="labelVisible"/> a existuje <see cref="CodeLabel" /> pak je vykreslen i požadovaný label.
        /// Barva labelu je daná parametrem <paramref name="colorLabel"/>.
        /// </summary>
        /// <param name="graphics"></param>
        /// <param name="area"></param>
        /// <param name="colorLight"></param>
        /// <param name="colorDark"></param>
        /// <param name="labelVisible"></param>
        /// <param name="colorLabel"></param>
        /// <returns></returns>
        public bool PaintCodeTo(Graphics graphics, Rectangle area, Color colorLight, Color colorDark, Color colorLabel, bool labelVisible)
        {
            return this.PaintCodeTo(graphics, area, colorLight, colorDark, colorLabel, labelVisible, false);
        }
        /// <summary>
        /// Vykreslí this matici.
        /// Uvnitř dodaného prostoru <paramref name="area"/> se vykreslí kód podle obsahu this matice.
        /// Podklad v ploše kódu vyplní barva <paramref name="colorLight"/>.
        /// Tmavé moduly se vykreslí barvou <paramref name="colorDark"/>.
        /// Pokud je zadán <paramref name="labelVisible"/> a existuje <see cref="CodeLabel" /> pak je vykreslen i požadovaný label.
        /// Barva labelu je daná parametrem <paramref name="colorLabel"/>.
        /// </summary>
        /// <param name="graphics"></param>
        /// <param name="area"></param>
        /// <param name="colorLight"></param>
        /// <param name="colorDark"></param>
        /// <param name="labelVisible"></param>
        /// <param name="colorLabel"></param>
        /// <returns></returns>
        public bool PaintCodeTo(Graphics graphics, Rectangle area, Color colorLight, Color colorDark, Color colorLabel, bool labelVisible, bool rotateArea)
        {
            // For a 90° or 270° rotation the code is laid out in a swapped width and height, and
            // the transform set by the caller turns it back into the area.
            var size = rotateArea
                ? new Size(area.Height, area.Width)
                : new Size(area.Width, area.Height);
            // Areas under 10 pixels on a side are refused, and the method returns false without
            // drawing anything.
            if (size.Width < 10 || size.Height < 10)
                return false;
            int matrixWidth = this.Width;
            int matrixHeight = this.Height;
            // Modules stay square and whole pixels. Example: a 100×60 area with a 21×21 matrix
            // gives dimX 4, dimY 2, moduleDim 2, so the code is 42×42.
            int dimX = size.Width / matrixWidth;
            int dimY = size.Height / matrixHeight;
            int moduleDim = (dimX < dimY) ? dimX : dimY;
            if (moduleDim <= 0) return false;

            var codeSize = new Size(matrixWidth * moduleDim, matrixHeight * moduleDim);

            // Centring uses the unrotated area. The rotation transform turns around the area
            // centre, so the centred code stays centred.
            int diffX = (area.Width - codeSize.Width) / 2;
            int diffY = (area.Height - codeSize.Height) / 2;
            Rectangle codeArea = new Rectangle(new Point(area.X + diffX, area.Y + diffY), codeSize);
            using (SolidBrush brush = new SolidBrush(colorLight))
            {
                // Podklad v ploše kódu:
                if (!colorLight.IsEmpty)
                {
                    graphics.FillRectangle(brush, codeArea);
                }
                // Kresli všechny body z matice:
                brush.Color = colorDark;
                int x = 0;
                int y = 0;
                // These loops step through pixels, not cells. Because codeSize is an exact
                // multiple of moduleDim, x and y always stay inside the matrix.
                for (int yb = 0; yb < codeSize.Height; yb += moduleDim)
                {
                    x = 0;
                    for (int xb = 0; xb < codeSize.Width; xb += moduleDim)
                    {
                        if (this[x, y] == '1')
                        {
                            Rectangle rectPoint = new Rectangle(codeArea.X + xb, codeArea.Y + yb, moduleDim, moduleDim);
                            graphics.FillRectangle(brush, rectPoint);
                        }

                        x++;
                    }
                    y++;
                }

                // The label is drawn over the modules and the logo over everything, so the logo is
                // always on top.
                if (labelVisible && this._CodeLabel != null)
                {
                    brush.Color = colorLabel;
                    this.PaintLabelTo(graphics, codeArea, moduleDim, brush);
                }
                if (this.LogoImage != null)
                    this.PaintLogoImageTo(graphics, codeArea);
            }
            return true;
        }
        private void PaintLabelTo(Graphics graphics, Rectangle codeArea, int moduleDim, SolidBrush brush)
        {
            var size = this._CodeLabel.MinimalSize;
            if (!size.HasValue) return;
            var saveGraphicsState = graphics.Save();
            graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
            var stringFormat = new StringFormat(StringFormatFlags.FitBlackBox | StringFormatFlags.NoWrap | StringFormatFlags.LineLimit);
            // Velikost fontu do jednoho znaku do této výšky:
            float fontDimY = (0.7f * (size.Value.Height * moduleDim));
            using (Font font = new Font(FontFamily.GenericMonospace, fontDimY, FontStyle.Bold, GraphicsUnit.Pixel))
            {
                foreach (var item in this._CodeLabel.Items)
                {
                    string itemText = item.Text.ToString();
                    RectangleF itemBound = item.GetPhysicalBound(codeArea, moduleDim);
                    SizeF textSize = graphics.MeasureString(itemText, font);
                    // Text that fits is centred by hand. Text that does not fit is clipped into
                    // the bounds by the no-wrap, line-limited format.
                    if (textSize.Width <= itemBound.Width && textSize.Height <= itemBound.Height)
                    {
                        // Znak se vejde, vycentrovat:
                        PointF textPoint = new PointF(itemBound.X + 0.5f * (itemBound.Width - textSize.Width), itemBound.Y + 0.5f * (itemBound.Height - textSize.Height));
                        graphics.DrawString(itemText, font, brush, textPoint);
                    }
                    else
                    {
                        // Znak se nevejde, vykreslit do daného prostoru:
                        graphics.DrawString(itemText, font, brush, itemBound, stringFormat);
                    }
                }
            }
            // Restores the smoothing and text-rendering settings that were changed for the label.
            graphics.Restore(saveGraphicsState);
        }
        private void PaintLogoImageTo(Graphics graphics, Rectangle codeArea)
        {
            var image = this.LogoImage;
            if (image is null) return;

            // Prostor pro logo určený v dané oblasti:
            var logoCell = LogoBounds.HasValue ? LogoBounds.Value : new RectangleF(0.40f, 0.40f, 0.20f, 0.20f);      // Required space i 20%, with start on 40% = 40% ... 60%
            // logoCell: požadovaný prostor pro Logo uvnitř this.CodeArea, v poměru celé šířky nebo výšky (0,01f = 1% šířky a 1% výšky)
            //  .X: Poměr od okraje celé matice v ose X; zadávat v rozmezí 0 až 1 (0% a 100% šířky)
            //  .Y: Poměr od okraje celé matice v ose Y; zadávat v rozmezí 0 až 1 (0% a 100% výšky)
            //  .W: Poměr šířky loga z celé matice; zadávat v rozmezí 0 až 1 (0% a 100% šířky)
            //  .H: Poměr výšky loga z celé matice; zadávat v rozmezí 0 až 1 (0% a 100% výšky)
            float matrixW = this.Width;
            float matrixH = this.Height;
            // The logo fraction is first turned into module units and then into pixels. Example:
            // the default 0.4/0.2 on a 25-module code at 4 pixels per module gives 10..15 modules,
            // which is pixels 40..60 from the code's edge.
            var logoCellModule = new RectangleF(matrixW * logoCell.X, matrixH * logoCell.Y,     // X,Y
                                                matrixW * logoCell.Width, matrixH * logoCell.Height);   // Width,Height
            // logoCellModule: požadovaný prostor pro Logo uvnitř this.CodeArea, v "modulech"
            var codeCellSize = (RectangleF)codeArea;
            float codeModuleW = codeCellSize.Width / matrixW;       // Šířka jednoho modulu v pixelech pro osu X
            float codeModuleH = codeCellSize.Height / matrixH;      // Výška jednoho modulu v pixelech pro osu Y
            var logoCellPixel = new RectangleF(codeCellSize.X + codeModuleW * logoCellModule.X,
                                               codeCellSize.Y + codeModuleH * logoCellModule.Y,
                                               codeModuleW * logoCellModule.Width,
                                               codeModuleH * logoCellModule.Height);
            // logoCellPixel: prostor fyzických pixelů pro umístění loga
            var imageSize = (SizeF)image.Size;
            float imageRatioX = logoCellPixel.Width / imageSize.Width;
            float imageRatioY = logoCellPixel.Height / imageSize.Height;
            // The smaller ratio keeps the logo's aspect inside the cell, and the logo is then
            // centred in the spare space.
            float imageRatio = (imageRatioX < imageRatioY) ? imageRatioX : imageRatioY;
            var imageSizePixel = new SizeF(imageSize.Width * imageRatio, imageSize.Height * imageRatio);
            float imageDiffX = (logoCellPixel.Width - imageSizePixel.Width) / 2;
            float imageDiffY = (logoCellPixel.Height - imageSizePixel.Height) / 2;
            var imageBoundsPixel = new RectangleF(logoCellPixel.X + imageDiffX, logoCellPixel.Y + imageDiffY, imageSizePixel.Width, imageSizePixel.Height);
            graphics.DrawImage(image, imageBoundsPixel);
        }

        /// <summary>
        /// Stream naplní binárním obrázkem dané this matice.
        /// Typ matice <paramref name="imageType"/> určuje i coder, který uloží stream.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="properties"></param>
        /// <param name="imageType"></param>
        /// <exception cref="InvalidOperationException"></exception>
        ///<remarks>Pokyny pro ukládání GIFu: https://en.wikipedia.org/wiki/GIF#Example_.GIF_file</remarks>
        internal void SaveImageToStream(System.IO.Stream stream, CodeProperties properties, ImageType imageType)
        {
            // Gif is checked before the general bitmap test because Gif also counts as a bitmap
            // and needs the indexed path. An unknown type writes nothing.
            if (IsImageTypeIndexedBitmap(imageType))
                this._SaveImageAsIndexedBitmapToStream(stream, properties, imageType);
            else if (IsImageTypeBitmap(imageType))
                this._SaveImageAsFullBitmapToStream(stream, properties, imageType);
            else if (IsImageTypeSvgVector(imageType))
                this._SaveImageAsSvgVectorToStream(stream, properties, imageType);
            else if (IsImageTypeWmfMetafile(imageType))
                this._SaveImageAsWmfMetafileToStream(stream, properties, imageType);
        }
        /// <summary>
        /// Podporované formáty obrázku.
        /// </summary>
        internal static string[] AvailableImageFormats { get { return new string[] { "gif", "bmp", "png", "jpg", "tif", "svg", "wmf" }; } }
        private void _SaveImageAsFullBitmapToStream(System.IO.Stream stream, CodeProperties properties, ImageType imageType)
        {
            using (var bitmap = this.ToBitmap(properties))
            {
                var format = CodeMatrix.GetImageFormatFromType(imageType);
                bitmap.Save(stream, format);
            }
        }
        private void _SaveImageAsIndexedBitmapToStream(System.IO.Stream stream, CodeProperties properties, ImageType imageType)
        {
            using (var bitmap = this.ToBitmap(properties))
            {
                using (var data = this._CreateIndexedBitmap(bitmap, properties, imageType))
                {
                    // The memory stream is left at its end after Save, so it must be rewound
                    // before it is read.
                    data.Seek(0L, System.IO.SeekOrigin.Begin);
                    // The GDI+ GIF from _CreateIndexedBitmap is re-read and rewritten by the GIF
                    // coder, which lowers the version and picks the lightest palette entry as the
                    // background.
                    var gifCoder = Velmetia.ELROLIA.AIDCCodes.GifCoder.Gif.Create(data);

                    gifCoder.ReduceVersion();

                    gifCoder.SetBackgroundColorToLightest();

                    gifCoder.Write(stream);
                }
            }
        }
        private System.IO.Stream _CreateIndexedBitmap(Bitmap bitmap, CodeProperties properties, ImageType imageType)
        {
            var mode = CodeMatrix.GetImageFormatFromType(ImageType.Gif);
            var bitmapSize = new Rectangle(new Point(0, 0), bitmap.Size);
            try
            {
                // The fast path converts to an 8-bit palette by Clone. If that fails, a per-pixel
                // copy is tried before an error is raised.
                using (var newBitmap = bitmap.Clone(bitmapSize, System.Drawing.Imaging.PixelFormat.Format8bppIndexed))
                {
                    newBitmap.MakeTransparent(Color.FromArgb(252, 253, 254));
                    var saveStream = new System.IO.MemoryStream();
                    newBitmap.Save(saveStream, mode);
                    return saveStream;
                }
            }
            catch (Exception exc)
            {
                // The first error is kept only as a message. The error from the fallback is what
                // gets thrown, with the bitmap details attached.
                properties.ResultMessage = "Exception " + exc.Message + "; create GIF with two for cycles.";
                try
                {
                    var bitmapSize2 = bitmap.Size;
                    using (var newBitmap = new Bitmap(bitmapSize2.Width, bitmapSize2.Height, System.Drawing.Imaging.PixelFormat.Format8bppIndexed))
                    {
                        newBitmap.MakeTransparent(Color.FromArgb(252, 253, 254));
                        for (int y = 0; y < bitmapSize2.Height; y++)
                        {
                            for (int x = 0; x < bitmapSize2.Width; x++)
                                newBitmap.SetPixel(x, y, bitmap.GetPixel(x, y));
                        }
                        var saveStream = new System.IO.MemoryStream();
                        newBitmap.Save(saveStream, mode);
                        return saveStream;
                    }
                }
                catch (Exception exc2)
                {
                    properties.Exception = exc2;
                    var message = "Convert bitmap of Size:" + bitmap.Size.ToString() + " from RawFormat:" + bitmap.RawFormat.ToString() + "; PixelFormat:" + bitmap.PixelFormat.ToString() + " to area:" + bitmapSize.ToString() + " to PixelFormat:Format8bppIndexed, Error!";
                    throw new Exception(message, exc2);   // a pak to zachytím jako chybu a chci ji mít opatřenou zdejším textem
                }
            }
        }
        /// <summary>
        /// Uloží obrázek jako Svg do daného streamu
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="properties"></param>
        /// <param name="imageType"></param>
        private void _SaveImageAsSvgVectorToStream(System.IO.Stream stream, CodeProperties properties, ImageType imageType)
        {
            var svgImage = this.ToVectorSvg(properties);
            var bytes = System.Text.Encoding.UTF8.GetBytes(svgImage.Text);
            stream.Write(bytes, 0, bytes.Length);
        }
        /// <summary>
        /// Uloží obrázek jako Wmf (metafile, vektorový) do daného streamu
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="properties"></param>
        /// <param name="imageType"></param>
        private void _SaveImageAsWmfMetafileToStream(System.IO.Stream stream, CodeProperties properties, ImageType imageType)
        {
            // This SVG result is not used; only the metafile bytes are written.
            var svgImage = this.ToVectorSvg(properties);

            var bytes = this.ToWmfMetafileContent(properties);
            stream.Write(bytes, 0, bytes.Length);
        }
        /// <summary>
        /// Vrací očekávanou velikost bitmapy s využitím parametrů z dodaného objektu.
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        public Size GetBitmapSize(CodeProperties properties)
        {
            return this.GetBitmapSize(properties.ModuleSize, properties.ImageWidth, properties.ImageHeight, properties.Orientation);
        }
        /// <summary>
        /// Vrací očekávanou velikost bitmapy pro danou velikost modulu <paramref name="moduleSize"/> a orientaci z dodaného objektu.
        /// </summary>
        public Size GetBitmapSize(CodeProperties properties, int? moduleSize)
        {
            return this.GetBitmapSize(moduleSize, default(int?), default(int?), properties.Orientation);
        }
        /// <summary>
        /// Vrací očekávanou velikost bitmapy.
        /// Přednost mají explicitní rozměry <paramref name="width"/> a <paramref name="height"/>, poté velikost modulu <paramref name="moduleSize"/>, jinak je modul 4 pixely.
        /// </summary>
        public Size GetBitmapSize(int? moduleSize, int? width, int? height, CodeOrientation orientation)
        {
            int sizeAlpha = 0;
            int sizeBeta = 0;
            // Explicit image size is used only when both width and height are positive. Otherwise
            // the module size is used, and 4 pixels per module is the fallback. Example: 21×21
            // with module 5 gives 105×105.
            if (width.HasValue && width.Value > 0 && height.HasValue && height.Value > 0)
            {
                sizeAlpha = width.Value;
                sizeBeta = height.Value;
            }
            else if (moduleSize.HasValue && moduleSize.Value > 0)
            {
                sizeAlpha = this.Width * moduleSize.Value;
                sizeBeta = this.Height * moduleSize.Value;
            }
            else
            {
                sizeAlpha = this.Width * 4;
                sizeBeta = this.Height * 4;
            }
            // For a quarter-turn orientation the pixel size is swapped to match the rotated
            // output.
            if (_IsOrientation90(orientation))
                return new Size(sizeBeta, sizeAlpha);
            else
                return new Size(sizeAlpha, sizeBeta);
        }
        /// <summary>
        /// Vrací bitmapu s velikostí <paramref name="size"/> a danými barvami a orientací.
        /// </summary>
        /// <param name="size"></param>
        /// <param name="resolutionDPI"></param>
        /// <param name="grayColor"></param>
        /// <param name="whiteColor"></param>
        /// <param name="blackColor"></param>
        /// <param name="labelColor"></param>
        /// <param name="labelVisible"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public Bitmap ToBitmap(Size size, float resolutionDPI, Color grayColor, Color whiteColor, Color blackColor, Color labelColor, bool labelVisible, CodeOrientation orientation)
        {
            var properties = new CodeProperties() { ImageWidth = size.Width, ImageHeight = size.Height, GrayColor = grayColor, WhiteColor = whiteColor, BlackColor = blackColor, LabelColor = labelColor, LabelVisible = labelVisible, Orientation = orientation };
            return this._ToBitmap(properties);
        }
        /// <summary>
        /// Vrací bitmapu pro hodnoty <paramref name="properties"/>
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        public Bitmap ToBitmap(CodeProperties properties)
        {
            return this._ToBitmap(properties);
        }
        private Bitmap _ToBitmap(CodeProperties properties)
        {
            var size = this.GetBitmapSize(properties);
            Rectangle area = new Rectangle(0, 0, size.Width, size.Height);
            // A missing label setting means the label is shown.
            bool labelVisible = properties.LabelVisible ?? true;
            Bitmap bitmap = new Bitmap(size.Width, size.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
            bitmap.SetResolution(properties.Resolution, properties.Resolution);
            using (var graphics = Graphics.FromImage(bitmap))
            {
                // Clear fills the whole bitmap with the gray (margin) colour before the transform
                // is set, so the margin is not rotated.
                graphics.Clear(properties.GrayColor);
                graphics.Transform = this.CreateMatrix2DForOrientation(properties.Orientation, area);
                this.PaintCodeTo(graphics, area, properties.WhiteColor, properties.BlackColor, properties.LabelColor, labelVisible, _IsOrientation90(properties.Orientation));
            }
            return bitmap;
        }
        /// <summary>
        /// Vrací true pokud daná orientace <paramref name="orientation"/> vyžaduje vykreslit kód do prostoru <see cref="Rectangle"/> s prohozenou hodnotou šířky a výšky.
        /// </summary>
        /// <param name="orientation"></param>
        /// <returns></returns>
        private bool _IsOrientation90(CodeOrientation orientation)
        { return ((orientation & CodeOrientation.Rotate1) != 0); }
        /// <summary>
        /// Vrací Matrix pro daný směr mapování kódu
        /// </summary>
        /// <param name="orientation"></param>
        /// <param name="area"></param>
        /// <returns></returns>
        private System.Drawing.Drawing2D.Matrix CreateMatrix2DForOrientation(CodeOrientation orientation, RectangleF area)
        {
            // The identity matrix is returned for Regular. A Graphics takes a copy when its
            // Transform is set.
            System.Drawing.Drawing2D.Matrix matrix = new System.Drawing.Drawing2D.Matrix();
            if (orientation == CodeOrientation.Regular) return matrix;

            var areaCenter = new PointF(area.X + area.Width / 2f, area.Y + area.Height / 2f);
            // The Rotate3 mask keeps only the rotation bits, so any mirror flags set alongside do
            // not break the switch.
            var rotation = orientation & CodeOrientation.Rotate3;
            switch (rotation)
            {
                case CodeOrientation.Rotate1:
                    matrix.RotateAt(90, areaCenter);
                    break;
                case CodeOrientation.Rotate2:
                    matrix.RotateAt(180, areaCenter);
                    break;
                case CodeOrientation.Rotate3:
                    matrix.RotateAt(270, areaCenter);
                    break;
            }
            bool mirrorX = ((orientation & CodeOrientation.MirrorX) != 0);
            bool mirrorY = ((orientation & CodeOrientation.MirrorY) != 0);
            if (mirrorX || mirrorY)
            {
                // The mirror is appended after the rotation. The translate shifts the flipped
                // picture back into the area; it uses only the area size, so it assumes the area
                // starts at 0,0, as every caller here passes.
                matrix.Scale(mirrorX ? -1f : 1f, mirrorY ? -1f : 1f, System.Drawing.Drawing2D.MatrixOrder.Append);
                matrix.Translate(mirrorX ? area.Width : 0f, mirrorY ? area.Height : 0f, System.Drawing.Drawing2D.MatrixOrder.Append);
            }
            return matrix;
        }

        /// <summary>
        /// Vrací Svg soubor
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        public SvgImage ToVectorSvg(CodeProperties properties)
        {
            var size = this.GetBitmapSize(properties);
            // SVG coordinates are doubled compared with the bitmap size, which gives more room for
            // whole-unit module sizes.
            size = new Size(size.Width * 2, size.Height * 2);
            Rectangle area = new Rectangle(0, 0, size.Width, size.Height);
            bool labelVisible = properties.LabelVisible ?? true;

            var svgImage = new SvgImage() { Size = size };
            svgImage.AddRectangle(area, properties.GrayColor);

            var graphics = svgImage.CreateGroup();
            // The code is turned by the same matrix as in the bitmap, so the label turns with it.
            if (properties.Orientation != CodeOrientation.Regular)
                graphics.Transform = "matrix(" + String.Join(" ", this.CreateMatrix2DForOrientation(properties.Orientation, area).Elements.Select(e => Math.Round(e).ToString(System.Globalization.CultureInfo.InvariantCulture))) + ")";
            this._DrawCodeToSvg(graphics, area, properties.WhiteColor, properties.BlackColor, properties.LabelColor, labelVisible, _IsOrientation90(properties.Orientation));

            return svgImage;
        }


        /// <summary>
        /// Uvnitř dodaného prostoru <paramref name="area"/> se vykreslí kód podle obsahu this matice.
        /// Podklad v ploše kódu vyplní barva <paramref name="colorLight"/>.
        /// Tmavé moduly se vykreslí barvou <paramref name="colorDark"/>.
        /// Pokud je zadán <paramref name="labelVisible"/> a existuje <see cref="CodeLabel" /> pak je vykreslen i požadovaný label.
        /// Barva labelu je daná parametrem <paramref name="colorLabel"/>.
        /// </summary>
        /// <param name="graphics"></param>
        /// <param name="area"></param>
        /// <param name="colorLight"></param>
        /// <param name="colorDark"></param>
        /// <param name="colorLabel"></param>
        /// <param name="labelVisible"></param>
        /// <param name="rotateArea"></param>
        /// <returns></returns>
        private bool _DrawCodeToSvg(SvgGroup graphics, Rectangle area, Color colorLight, Color colorDark, Color colorLabel, bool labelVisible, bool rotateArea)
        {
            var size = rotateArea
                ? new Size(area.Height, area.Width)
                : new Size(area.Width, area.Height);
            if (size.Width < 10 || size.Height < 10)
                return false;
            var matrixWidth = this.Width;
            var matrixHeight = this.Height;
            int dimX = size.Width / matrixWidth;
            int dimY = size.Height / matrixHeight;
            int moduleDim = (dimX < dimY) ? dimX : dimY;
            if (moduleDim <= 0) return false;

            var codeSize = new Size(matrixWidth * moduleDim, matrixHeight * moduleDim);

            int diffX = (area.Width - codeSize.Width) / 2;
            int diffY = (area.Height - codeSize.Height) / 2;
            Rectangle codeArea = new Rectangle(new Point(area.X + diffX, area.Y + diffY), codeSize);

            // Podklad v ploše kódu:
            if (!colorLight.IsEmpty)
            {
                graphics.AddRectangle(codeArea, colorLight);
            }
            this._DrawCodeToSvgPoly(graphics, codeArea, moduleDim, colorDark, colorLight);

            if (labelVisible && this._CodeLabel != null)
            {
                var grp = graphics.CreateGroup();
                grp.Font = new SvgFont() { FillColor = colorLabel, LineColor = colorLabel, LineWidth = 0 };
                this._DrawLabelTo(grp, codeArea, moduleDim);
            }
            return true;
        }
        /// <summary>
        /// Nakreslí text z this.Label do dané grafiky
        /// </summary>
        /// <param name="graphics"></param>
        /// <param name="codeArea"></param>
        /// <param name="moduleDim"></param>
        private void _DrawLabelTo(SvgGroup graphics, Rectangle codeArea, int moduleDim)
        {
            var size = this._CodeLabel.MinimalSize;
            if (!size.HasValue) return;

            // Velikost fontu do jednoho znaku do této výšky:
            float fontDimY = 0.7f * (size.Value.Height * moduleDim);


            graphics.Font.FontFamily = "Monospace";
            graphics.Font.FontWeight = "bold";
            graphics.Font.FontSize = (int)fontDimY;

            foreach (var item in this._CodeLabel.Items)
            {
                string itemText = item.Text.ToString();
                RectangleF itemBound = item.GetPhysicalBound(codeArea, moduleDim);

                // The text is placed by its baseline: x goes to the item centre minus about half a
                // monospace glyph width (0.35 of the font height), and y is the item top plus one
                // font height.
                int x = (int)(itemBound.X + (0.5f * itemBound.Width) - (0.35f * fontDimY));
                int y = (int)(itemBound.Y + fontDimY);
                graphics.AddText(new Point(x, y), itemText);
            }
        }
        private void _DrawCodeToSvgRect(SvgGroup graphics, Rectangle codeArea, int moduleDim, Color colorDark, Color colorLight)
        {
            var compactX = this._DrawCodeToSvgRectCompactX(codeArea, moduleDim);
            var compactY = this._DrawCodeToSvgRectCompactY(codeArea, moduleDim);
            // Rows and columns are compacted separately and the one giving fewer rectangles is
            // used. Example: a tall 1×5 bar stays 1 rectangle either way, but a column scan merges
            // it on the first pass.
            var compact = (compactX.Count <= compactY.Count) ? compactX : compactY;

            var grp = graphics.CreateGroup();
            grp.Font = new SvgFont() { FillColor = colorDark, LineColor = null, LineWidth = 0 };
            foreach (var rect in compact)
                grp.AddRectangle(rect.Rectangle);
        }

        private CompactArea _DrawCodeToSvgRectCompactX(Rectangle codeArea, int moduleDim)
        {
            var compact = new CompactArea();


            Size codeSize = codeArea.Size;
            int x = 0;
            int y = 0;
            for (int yb = 0; yb < codeSize.Height; yb += moduleDim)
            {
                x = 0;
                for (int xb = 0; xb < codeSize.Width; xb += moduleDim)
                {
                    if (this[x, y] == '1')
                    {
                        var rectPoint = new CompactPoint(codeArea.X + xb, codeArea.Y + yb, moduleDim, moduleDim);
                        compact.Add(rectPoint);
                    }

                    x++;
                }
                y++;
            }
            return compact;
        }
        private CompactArea _DrawCodeToSvgRectCompactY(Rectangle codeArea, int moduleDim)
        {
            var compact = new CompactArea();

            Size codeSize = codeArea.Size;
            int x = 0;
            int y = 0;
            for (int xb = 0; xb < codeSize.Width; xb += moduleDim)
            {
                y = 0;
                for (int yb = 0; yb < codeSize.Height; yb += moduleDim)
                {
                    if (this[x, y] == '1')
                    {
                        var rectPoint = new CompactPoint(codeArea.X + xb, codeArea.Y + yb, moduleDim, moduleDim);
                        compact.Add(rectPoint);
                    }

                    y++;
                }
                x++;
            }
            return compact;
        }
        protected class CompactArea : IEnumerable<CompactPoint>
        {
            public CompactArea()
            {
                this.Points = new List<CompactPoint>();
            }
            public int Count { get { return this.Points.Count; } }
            protected List<CompactPoint> Points { get; set; }
            protected int LastIndex { get { return this.Points.Count - 1; } }
            public void Clear()
            {
                this.Points.Clear();
            }
            /// <summary>
            /// Adds a rectangle, then repeatedly merges the newest survivor into any earlier
            /// rectangle that shares a full edge with it. A merged rectangle can enable a further
            /// merge, so the loop runs until a pass finds nothing.
            /// </summary>
            public void Add(CompactPoint point)
            {
                this.Points.Add(point);
                
                bool lp;
                do
                {
                    lp = false;
                    var x = this.LastIndex;
                    var item = this.Points[x];
                    for (int di = this.LastIndex; di >= 0; di--)
                    {
                        // Guards the candidate from merging with itself.
                        if (di == x) continue;
                        var test = this.Points[di];
                        if (CompactPoint.CompactWith(test, item))
                        {
                            // Body 'test' a 'item' jsou sloučeny, aktuální bod je smazán, dále se pracuje s bodem 'test':
                            this.Points.RemoveAt(x);
                            x = di;
                            item = test;
                            lp = true;
                        }
                    }
                }
                while (lp);
            }
            IEnumerator<CompactPoint> IEnumerable<CompactPoint>.GetEnumerator()
            {
                return this.Points.GetEnumerator();
            }
            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return this.Points.GetEnumerator();
            }
        }
        protected class CompactPoint
        {
            public CompactPoint(int x, int y, int width, int height)
            {
                this.L = x;
                this.T = y;
                this.R = x + width;
                this.B = y + height;
            }

            /// <summary>
            /// Vrací true pokud prvek <paramref name="b"/> sousedí s prvkem <paramref name="a"/> ve stejném řádku nebo sloupci se shodným rozměrem,
            /// pak je prvek <paramref name="a"/> rozšířen o prostor <paramref name="b"/> a prvek <paramref name="b"/> lze smazat.
            /// </summary>
            /// <param name="a"></param>
            /// <param name="b"></param>
            /// <returns></returns>
            public static bool CompactWith(CompactPoint a, CompactPoint b)
            {
                // Merging needs the same left and right edges (vertical adjacency) or the same top
                // and bottom edges (horizontal adjacency). Only 'a' is grown; the caller removes
                // 'b'.
                if (a.L == b.L && a.R == b.R)
                {
                    if (a.T == b.B && a.B > b.B)
                    {
                        a.T = b.T;
                        return true;
                    }
                    if (a.B == b.T && a.T < b.T)
                    {
                        a.B = b.B;
                        return true;
                    }
                }
                if (a.T == b.T && a.B == b.B)
                {
                    if (a.L == b.R && a.R > b.R)
                    {
                        a.L = b.L;
                        return true;
                    }
                    if (a.R == b.L && a.L < b.L)
                    {
                        a.R = b.R;
                        return true;
                    }
                }
                return false;
            }
            public System.Drawing.Rectangle Rectangle { get { return new System.Drawing.Rectangle(L, T, this.Width, this.Height); } }
            public override string ToString()
            {
                return "L=" + this.L.ToString() + "; T=" + this.T.ToString() + "; W=" + this.Width.ToString() + "; H=" + this.Height.ToString();
            }
            public int L { get; set; }
            public int T { get; set; }
            public int R { get; set; }
            public int B { get; set; }
            public int Width { get { return (this.R - this.L); } }
            public int Height { get { return (this.B - this.T); } }
        }
        /// <summary>
        /// Draws dark modules as outlines of connected regions instead of one rectangle per module.
        /// Works on a clone of the array because region tracing blanks every cell it visits, and
        /// the matrix itself must stay intact for later painting.
        /// </summary>
        private void _DrawCodeToSvgPoly(SvgGroup graphics, Rectangle codeArea, int moduleDim, Color colorDark, Color colorLight)
        {
            // Najít obrysy všech souvislých oblastí:
            var poly = new List<PointLine>();
            // The clone is indexed [x, y] like the original, so GetLength(0) is the width and
            // GetLength(1) is the height.
            var workData = (char[,])this._Array.Clone();        // char arr length: X,Y = 0,0 až Length-1
            int sizeX = workData.GetLength(0);
            int sizeY = workData.GetLength(1);
            for (int y = 0; y < sizeY; y++)
            {
                for (int x = 0; x < sizeX; x++)
                    this._DrawCodeToSvgPolyPoint(workData, x, y, poly);
            }


            var grp = graphics.CreateGroup();

            grp.Font = new SvgFont() { FillColor = colorDark, LineColor = colorDark, LineWidth = 0 };

            // With a debugger attached, each outline gets its colours shifted by region size (see
            // _ModifySvgItemColors), so separate regions can be told apart in the output. Without
            // a debugger the normal colours are used.
            bool debugOutLines = System.Diagnostics.Debugger.IsAttached;
            int tx = codeArea.X;
            int ty = codeArea.Y;
            int tw = moduleDim;
            foreach (var pointLine in poly)
                grp.Add(pointLine.CreateSvgItem(null, colorLight, debugOutLines, (p => new Point(tx + (tw * p.X), ty + (tw * p.Y)))));
        }
        /// <summary>
        /// Pro daný bod s hodnotou '1' najde obrysy jeho souvislé oblasti, zjednoduší je, označí vnitřní linie a přidá je do <paramref name="resultLines"/>.
        /// Body zpracované oblasti jsou v <paramref name="data"/> vymazány.
        /// </summary>
        /// <param name="data"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="resultLines"></param>
        private void _DrawCodeToSvgPolyPoint(char[,] data, int x, int y, List<PointLine> resultLines)
        {
            // Only an unvisited dark cell starts a new region. The trace clears every cell of that
            // region in data, so each region is traced exactly once.
            if (data[x, y] != '1') return;
            var lines = this._DrawCodeToSvgPolySearchEdges(data, x, y);
            this._DrawCodeToSvgPolyLineSimplify(lines);
            this._DrawCodeToSvgPolyMarkInnerLines(lines);
            resultLines.AddRange(lines);
        }
        /// <summary>
        /// Breadth-first flood fill over 4-connected '1' cells. Every side of a cell that faces the
        /// border or a non-dark cell adds a one-module segment. Segments that share an endpoint are
        /// joined as they are found, so the result is one closed loop for the outer edge plus one
        /// for each hole.
        /// </summary>
        private List<PointLine> _DrawCodeToSvgPolySearchEdges(char[,] data, int x, int y)
        {
            var line = new List<PointLine>();
            var isDone = new Dictionary<Point, object>();
            var isAhead = new Queue<Point>();
            isAhead.Enqueue(new Point(x, y));
            while (isAhead.Count > 0)
            {
                var point = isAhead.Dequeue();
                // A cell can be queued more than once before it is processed, and this check drops
                // the repeats.
                if (isDone.ContainsKey(point))
                    continue;
                int px = point.X;
                int py = point.Y;
                // The four checks run in the order top, left, right, bottom. Each one also queues
                // a dark, unvisited neighbour for the fill.
                if (this._DrawCodeToSvgPolyIsEdge(data, px + 0, py - 1, isDone, isAhead))
                    // hledáme okraj top (kolem bodu px,py)
                    line.Add(new PointLine(px, py, px + 1, py));
                if (this._DrawCodeToSvgPolyIsEdge(data, px - 1, py + 0, isDone, isAhead))
                    // hledáme okraj left (kolem bodu px,py)
                    line.Add(new PointLine(px, py, px, py + 1));
                if (this._DrawCodeToSvgPolyIsEdge(data, px + 1, py + 0, isDone, isAhead))
                    // hledáme okraj right (kolem bodu px,py)
                    line.Add(new PointLine(px + 1, py, px + 1, py + 1));
                if (this._DrawCodeToSvgPolyIsEdge(data, px + 0, py + 1, isDone, isAhead))
                    // hledáme okraj bottom (kolem bodu px,py)
                    line.Add(new PointLine(px, py + 1, px + 1, py + 1));

                // Opakovaně: spojí všechny linie, které mají společný koncový bod:
                while (line.Count > 1)
                {
                    // This pass repeats until it stops merging anything. Comparing counts catches
                    // the pass that merges nothing, which would otherwise loop forever while the
                    // region still holds two or more separate loops.
                    var lastLine = line.Count;
                    for (int base0 = (line.Count - 1); base0 > 0; base0--)
                    {
                        var item = line[base0];
                        for (int test = base0 - 1; test >= 0; test--)
                        {
                            if (item.TryConnectToLine(line[test]))
                            {
                                line.RemoveAt(base0);
                                break;
                            }
                        }
                    }
                    if (line.Count == lastLine)
                    {
                        // Za poslední cyklus se nespojila žádná linie, další spojování nemá smysl
                        break;
                    }
                }

                // Na závěr smažu odkaz:
                data[px, py] = Empty;
                isDone.Add(point, null);
            }

            foreach (var ln in line)
                ln.CellCount = isDone.Count;

            return line;
        }
        private bool _DrawCodeToSvgPolyIsEdge(char[,] data, int x, int y, Dictionary<Point, object> isDone, Queue<Point> isAhead)
        {
            // Positions outside the matrix count as edges, so dark modules on the border still get
            // closed outlines.
            if (x < 0 || x >= this.Width || y < 0 || y >= this.Height)
                return true;
            var bod = new Point(x, y);
            // A visited neighbour was dark, so this side is interior, not an edge. Its data cell
            // is already blank, which is why this check must come before the '1' test.
            if (isDone.ContainsKey(bod)) return false;
            if (data[x, y] != '1')
                return true;
            if (!isDone.ContainsKey(bod))
                isAhead.Enqueue(bod);
            return false;
        }
        /// <summary>
        /// Opakovaně spojuje linie <paramref name="lines"/>, které mají společný koncový bod.
        /// </summary>
        /// <param name="lines"></param>
        private void _DrawCodeToSvgPolyJoinLines(List<PointLine> lines)
        {
            if (lines.Count < 2) return;

            while (lines.Count >= 2)
            {
                var lastLine = lines.Count;
                for (int bi = lines.Count - 1; bi > 0; bi--)
                {
                    var item = lines[bi];
                    for (int ti = 0; ti < bi; ti++)
                    {
                        if (item.TryConnectToLine(lines[ti]))
                        {
                            lines.RemoveAt(bi);
                            break;
                        }
                    }
                }
                if (lines.Count < 2) return;
            }
        }
        /// <summary>
        /// Pro dané linie se provede jejich zjednodušení tak, že prostřední body ležící na přímce v ose X nebo Y jsou odstraněny. 
        /// </summary>
        /// <param name="lines"></param>
        private void _DrawCodeToSvgPolyLineSimplify(List<PointLine> lines)
        {
            foreach (var line in lines)
                line.Simplify();
        }
        /// <summary>
        /// Pro dané linie <paramref name="lines"/> jedné oblasti se určí, která je vnější; ostatní jsou označeny jako vnitřní.
        /// </summary>
        /// <param name="lines"></param>
        private void _DrawCodeToSvgPolyMarkInnerLines(List<PointLine> lines)
        {
            // Of the loops of one region, the one whose bounding box strictly encloses the current
            // candidate becomes the outer loop. All the others are marked inner and are later
            // filled with the light colour to cut out the holes.
            int count = lines.Count;
            if (count < 2) return;
            var dims = new List<Rectangle>();
            foreach (var l in lines)
                dims.Add(l.Dimension.Value);
            int outerIndx = -1;
            Rectangle outerRect = Rectangle.Empty;
            for (int i = 0; i < dims.Count; i++)
            {
                // The first loop seeds the candidate. A later one replaces it only if it strictly
                // encloses it.
                if (outerIndx < 0 || this._DrawCodeToSvgPolyIsOuterDim(dims[i], outerRect))
                {
                    outerIndx = i;
                    outerRect = dims[i];
                }
            }
            for (int li = 0; li < lines.Count; li++)
                lines[li].IsInner = !(li == outerIndx);
        }
        private bool _DrawCodeToSvgPolyIsOuterDim(Rectangle test, Rectangle curr)
        {

            // Strict containment on all four sides. A hole's bounding box always lies strictly
            // inside the outer boundary of its region, because cells surround it.
            return (test.X < curr.X && test.Y < curr.Y && test.Right > curr.Right && test.Bottom > curr.Bottom);
        }
        /// <summary>
        /// Ze dvou linií označí jako vnitřní tu, která leží uvnitř druhé.
        /// </summary>
        /// <param name="line0"></param>
        /// <param name="line1"></param>
        private void _DrawCodeToSvgPolyDetectInnerLine(PointLine line0, PointLine line1)
        {
            var dim0 = line0.Dimension.Value;
            var dim1 = line1.Dimension.Value;
            // Throws when neither box strictly contains the other.
            if (dim0.X < dim1.X && dim0.Y < dim1.Y && dim0.Right > dim1.Right && dim0.Bottom > dim1.Bottom)
                line1.IsInner = true;
            else if (dim0.X > dim1.X && dim0.Y > dim1.Y && dim0.Right < dim1.Right && dim0.Bottom < dim1.Bottom)
                line0.IsInner = true;
            else
                throw new InvalidOperationException("CodeMatrix._DrawCodeToSvgPolyPoint() draw two lines, but not outer and inner one !");
        }
        /// <summary>
        /// Vrací obsah obrázku kódu jako vektorový metafile (formát EMF).
        /// </summary>
        /// <returns></returns>
        public byte[] ToWmfMetafileContent(CodeProperties properties)
        {
            byte[] wmfFile = null;
            using (Metafile wmf = this._ToWmfMetafileImage(properties))
            {
                wmfFile = GetWmfMetafileContent(wmf, WmfMode.Emf);
            }
            return wmfFile;
        }
        public Metafile ToWmfMetafileImage(CodeProperties properties)
        {
            return this._ToWmfMetafileImage(properties);
        }
        private Metafile _ToWmfMetafileImage(CodeProperties properties)
        {
            Metafile wmf = null;

            // The metafile is built at one pixel per module, or at the explicit image size when
            // one is set; as a vector format it scales on playback.
            var size = this.GetBitmapSize(properties, 1);
            Rectangle area = new Rectangle(0, 0, size.Width, size.Height);
            bool labelVisible = properties.LabelVisible ?? true;

            // EmfPlusDual obsahuje záznamy EMF i EMF+, aby byl metafile čitelný i klienty bez podpory EMF+.
            var emf = System.Drawing.Imaging.EmfType.EmfPlusDual;
            // The bitmap exists only to provide a reference device context for the metafile, and
            // the metafile takes its resolution from that context.
            using (Bitmap bitmap = new Bitmap(size.Width, size.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb))
            {
                using (Graphics graphics = Graphics.FromImage(bitmap))
                {
                    IntPtr hdc = IntPtr.Zero;
                    try
                    {
                        hdc = graphics.GetHdc();
                        wmf = new Metafile(hdc, emf);
                        using (Graphics graphics2 = Graphics.FromImage(wmf))
                        {
                            graphics2.Clear(properties.GrayColor);
                            graphics2.Transform = this.CreateMatrix2DForOrientation(properties.Orientation, area);
                            this.PaintCodeTo(graphics2, area, properties.WhiteColor, properties.BlackColor, properties.LabelColor, labelVisible, _IsOrientation90(properties.Orientation));
                        }
                    }
                    finally
                    {
                        // The HDC is released after the metafile has been recorded through
                        // graphics2. GDI+ refuses to use this Graphics while its HDC is held.
                        if (hdc != IntPtr.Zero) graphics.ReleaseHdc(hdc);
                    }
                }
            }
            return wmf;
        }
        /// <summary>
        /// Vrací obsah dodaného metafile v požadovaném formátu <paramref name="wmfMode"/>
        /// </summary>
        /// <param name="wmf"></param>
        /// <param name="wmfMode"></param>
        /// <returns></returns>
        protected static byte[] GetWmfMetafileContent(Metafile wmf, WmfMode wmfMode)
        {
            byte[] wmfFile = null;
            IntPtr hEmf = IntPtr.Zero;
            IntPtr hWmf = IntPtr.Zero;
            try
            {
                // GetHenhmetafile invalidates the Metafile object for further drawing, which is
                // why callers dispose it right after.
                hEmf = wmf.GetHenhmetafile();
                if (wmfMode == WmfMode.Emf)
                {
                    // A first call with no buffer returns the size needed, and a second call fills
                    // the buffer.
                    uint emfSize = GetEnhMetaFileBits(hEmf, 0, null);
                    wmfFile = new byte[emfSize];
                    GetEnhMetaFileBits(hEmf, emfSize, wmfFile);
                }
                else if (wmfMode == WmfMode.Wmf)
                {
                    // The mapping mode 7 equals MM_ISOTROPIC.
                    uint wmfSize = GdipEmfToWmfBits(hEmf, 0U, null, 7, EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault);
                    wmfFile = new byte[wmfSize];
                    GdipEmfToWmfBits(hEmf, wmfSize, wmfFile, 7, EmfToWmfBitsFlags.EmfToWmfBitsFlagsDefault);
                    // The WMF handle made from the bits is deleted in finally and not returned;
                    // only the byte array is the result.
                    hWmf = SetMetaFileBitsEx(wmfSize, wmfFile);
                }
                else if (wmfMode == WmfMode.Wpf)
                {
                    uint wmfSize = GdipEmfToWmfBits(hEmf, 0U, null, 7, EmfToWmfBitsFlags.EmfToWmfBitsFlagsIncludePlaceable);
                    wmfFile = new byte[wmfSize];
                    GdipEmfToWmfBits(hEmf, wmfSize, wmfFile, 7, EmfToWmfBitsFlags.EmfToWmfBitsFlagsIncludePlaceable);
                }
            }
            finally
            {
                if (hWmf != IntPtr.Zero) DeleteMetaFile(hWmf);
                if (hEmf != IntPtr.Zero) DeleteEnhMetaFile(hEmf);
            }
            return wmfFile;
        }

        private const int MM_ISOTROPIC = 7;
        private const int MM_ANISOTROPIC = 8;

        [DllImport("gdi32", EntryPoint = "GetEnhMetaFileBits")]
        private static extern uint GetEnhMetaFileBits(IntPtr hemf, uint cbBuffer, byte[] lpbBuffer);
        [DllImport("gdiplus.dll", EntryPoint = "GdipEmfToWmfBits")]
        private static extern uint GdipEmfToWmfBits(IntPtr _hEmf, uint _bufferSize, byte[] _buffer, int _mappingMode, EmfToWmfBitsFlags _flags);
        [DllImport("gdi32.dll", EntryPoint = "SetMetaFileBitsEx")]
        private static extern IntPtr SetMetaFileBitsEx(uint _bufferSize, byte[] _buffer);
        [DllImport("gdi32.dll", EntryPoint = "CopyMetaFile")]
        private static extern IntPtr CopyMetaFile(IntPtr hWmf, string filename);
        [DllImport("gdi32.dll", EntryPoint = "DeleteMetaFile")]
        private static extern bool DeleteMetaFile(IntPtr hWmf);
        [DllImport("gdi32.dll", EntryPoint = "DeleteEnhMetaFile")]
        private static extern bool DeleteEnhMetaFile(IntPtr hEmf);


        

        /// <summary>
        /// Vrací formát obrázku pro dodaný název typu souboru (nebo přímo pro platný název typu obrázku).
        /// Viz <see cref="ImageType"/>
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public static System.Drawing.Imaging.ImageFormat GetImageFormatFromName(string name)
        {
            ImageType imageType = GetImageTypeFromName(name);
            return GetImageFormatFromType(imageType);
        }
        /// <summary>
        /// Vrací formát obrázku pro dodaný typ
        /// </summary>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static System.Drawing.Imaging.ImageFormat GetImageFormatFromType(ImageType imageType)
        {
            switch (imageType)
            {
                case ImageType.Bmp: return System.Drawing.Imaging.ImageFormat.Bmp;
                case ImageType.Gif: return System.Drawing.Imaging.ImageFormat.Gif;
                case ImageType.Jpeg: return System.Drawing.Imaging.ImageFormat.Jpeg;
                case ImageType.Png: return System.Drawing.Imaging.ImageFormat.Png;
                case ImageType.Tiff: return System.Drawing.Imaging.ImageFormat.Tiff;
                // There is no GDI+ encoder for SVG, so the Wmf format is returned for it.
                case ImageType.Svg: return System.Drawing.Imaging.ImageFormat.Wmf;
                case ImageType.Wmf: return System.Drawing.Imaging.ImageFormat.Wmf;
            }
            return System.Drawing.Imaging.ImageFormat.Gif;
        }
        /// <summary>
        /// Vrací <see cref="ImageType"/> pro daný název (může to být jen jméno typu obrázku nebo název souboru, z něj se vezme přípona)
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public static ImageType GetImageTypeFromName(string name)
        {
            if (string.IsNullOrEmpty(name)) return ImageType.Gif;
            // Only the file name is kept. A bare name without a dot is treated as the extension
            // itself, so "png" and "x.png" both give Png. Unknown or empty names fall back to Gif.
            name = System.IO.Path.GetFileName(name);
            string ext;
            if (name.Contains('.'))
                ext = System.IO.Path.GetExtension(name);
            else
                ext = "." + name;
            ext = ext.ToLower();
            switch (ext)
            {
                case ".bmp": return ImageType.Bmp;
                case ".gif": return ImageType.Gif;
                case ".jpg": return ImageType.Jpeg;
                case ".jpeg": return ImageType.Jpeg;
                case ".png": return ImageType.Png;
                case ".tif": return ImageType.Tiff;
                case ".tiff": return ImageType.Tiff;
                case ".svg": return ImageType.Svg;
                case ".wmf": return ImageType.Wmf;
                case ".emf": return ImageType.Wmf;
            }
            return ImageType.Gif;
        }
        /// <summary>
        /// Vrátí true pokud daný typ generuje rastrový obrázek
        /// </summary>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static bool IsImageTypeBitmap(ImageType imageType)
        {
            return (imageType == ImageType.Bmp
                || imageType == ImageType.Gif
                 || imageType == ImageType.Jpeg
                  || imageType == ImageType.Png
                   || imageType == ImageType.Tiff);
        }
        /// <summary>
        /// Vrátí true pokud daný typ je <see cref="ImageType.Gif"/>.
        /// </summary>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static bool IsImageTypeIndexedBitmap(ImageType imageType)
        {
            return (imageType == ImageType.Gif);
        }
        public static bool IsImageTypeIndexedColor(ImageType imageType)
        {
            return (imageType == ImageType.Gif);
        }
        public static bool IsImageTypeSvgVector(ImageType imageType)
        {
            return (imageType == ImageType.Svg);
        }
        public static bool IsImageTypeWmfMetafile(ImageType imageType)
        {
            return (imageType == ImageType.Wmf);
        }

        /// <summary>
        /// Prázdný prvek pro <see cref="Set(int, int, string)"/>, <see cref="Extract(int, int, int, int, string)"/>.
        /// </summary>
        public const char Empty = ' ';
        private CodeLabel _CodeLabel;




        /// <summary>
        /// Třída pro uchování linií tvarujících jednu "Path" pro SVG vykreslení
        /// </summary>
        protected class PointLine
        {
            public PointLine()
            {
                this.Line = new List<Point>();
            }
            public PointLine(PointLine source)
                : this()
            {
                this.Line.AddRange(source.Line);
                this.IsInner = source.IsInner;
            }
            public PointLine(int x1, int y1, int x2, int y2)
                : this()
            {
                this.Add(x1, y1);
                this.Add(x2, y2);
            }
            public override string ToString()
            {
                return this.Text;
            }
            public string Text
            {
                get
                {
                    string t = "";
                    foreach (var item in this.Line)
                        t += "; " + item.X.ToString() + ":" + item.Y.ToString();
                    return ((t.Length == 0) ? "empty" : t.Substring(2));
                }
            }
            /// <summary>
            /// Linie
            /// </summary>
            public List<Point> Line { get; private set; }
            /// <summary>
            /// Tato linie je vnitřní linií = je uvnitř jiné linie.
            /// </summary>
            public bool IsInner { get; set; }
            /// <summary>
            /// Počet buněk oblasti, kterou tato linie ohraničuje.
            /// </summary>
           public int CellCount { get; set; }
            /// <summary>
            /// Obrací pořadí prvků do nově vytvořeného pole
            /// </summary>
            public List<Point> ReverseLine
            {
                get
                {
                    var line = new List<Point>(this.Line);
                    line.Reverse();
                    return line;
                }
            }
            /// <summary>
            /// Linie je prázdná?
            /// </summary>
            public bool IsEmpty { get { return (this.Line.Count == 0); } }
            /// <summary>
            /// Linie obsahuje právě jeden bod
            /// </summary>
            public bool IsUnary { get { return (this.Line.Count == 1); } }
            /// <summary>
            /// Linie je uzavřená?
            /// </summary>
            public bool IsClosed { get { return (this.Line.Count >= 3 && this.Last == this.First); } }
            /// <summary>
            /// Počet bodů tvořících this linii
            /// </summary>
            public int Count { get { return (this.Line.Count); } }
            /// <summary>
            /// První bod této linie
            /// </summary>
            public Point? First { get { return (this.IsEmpty ? (Point?)null : this.Line[0]); } }
            /// <summary>
            /// Poslední bod této linie
            /// </summary>
            public Point? Last { get { return (this.IsEmpty ? (Point?)null : this.Line[this.Line.Count - 1]); } }
            /// <summary>
            /// Přidá další dodaný bod
            /// </summary>
            /// <param name="x"></param>
            /// <param name="y"></param>
            public void Add(int x, int y)
            {
                this.Line.Add(new Point(x, y));
            }
            /// <summary>
            /// Přidá další dodaný bod
            /// </summary>
            /// <param name="point"></param>
            public void Add(Point point)
            {
                this.Line.Add(point);
            }
            /// <summary>
            /// Přidá další dodané body
            /// </summary>
            /// <param name="points"></param>
            public void Add(IEnumerable<Point> points)
            {
                this.Line.AddRange(points);
            }
            /// <summary>
            /// Vymaže body této linie
            /// </summary>
            public void Clear()
            {
                this.Line.Clear();
            }
            /// <summary>
            /// Obrací pořadí bodů této linie
            /// </summary>
            public void Reverse()
            {
                this.Line.Reverse();
            }

            /// <summary>
            /// Vrací novou kopii this
            /// </summary>
            public PointLine Clone { get { return new PointLine(this); } }
            public Rectangle? Dimension
            {
                get
                {
                    if (this.IsEmpty) return null;
                    int left = this.First.Value.X;
                    int right = left;
                    int top = this.First.Value.Y;
                    int bottom = top;
                    foreach (var point in Line)
                    {
                        if (point.X < left) left = point.X;
                        if (point.X > right) right = point.X;
                        if (point.Y < top) top = point.Y;
                        if (point.Y > bottom) bottom = point.Y;
                    }
                    return new Rectangle(left, top, right - left, bottom - top);
                }
            }
            public bool IsRectangle
            {
                get
                {
                    // Uzavřený obdélník má po zjednodušení 5 bodů (první bod = poslední bod)
                    if (this.Count < 5) return false;
                    var clone = this.Clone;
                    clone.Simplify();
                    if (clone.Count != 5) return false;
                    var rect = clone.Dimension.Value;
                    return (clone.ContainPoint(new Point(rect.X, rect.Y)) 
                        && clone.ContainPoint(new Point(rect.Right, rect.Y)) 
                        && clone.ContainPoint(new Point(rect.Right, rect.Bottom)) 
                        && clone.ContainPoint(new Point(rect.X, rect.Bottom)));
                }
            }
            /// <summary>
            /// Vrací true pokud this linie obsahuje bod <paramref name="point"/> v jakékoli pozici.
            /// </summary>
            /// <param name="point"></param>
            /// <returns></returns>
            public bool ContainPoint(Point point)
            {
                return this.Line.Any(p => p == point);
            }
            /// <summary>
            /// Zkusí spojit tuto linii s první vhodnou z dodaných linií, viz <see cref="TryConnectToLine(PointLine)"/>.
            /// </summary>
            /// <param name="lines"></param>
            /// <returns></returns>
            internal bool TryConnectToLine(IEnumerable<PointLine> lines)
            {
                // Returns true for an empty line, matching the single-line overload.
                if (this.IsEmpty) return true;
                foreach (var line in lines)
                {
                    if (this.TryConnectToLine(line)) return true;
                }
                return false;
            }
            /// <summary>
            /// Pokud this linie sdílí koncový bod s linií <paramref name="line"/>, pak body this linie přesune do <paramref name="line"/>, this linii vyprázdní
            /// a vrací <b>true</b>.
            /// </summary>
            /// <param name="line"></param>
            /// <returns></returns>
            internal bool TryConnectToLine(PointLine line)
            {
                // An empty line counts as already connected, so callers can drop it.
                if (this.IsEmpty) return true;
                bool result = true;
                int count = this.Count;
                if (line.IsEmpty)
                {
                    // Cílová linie je prázdná, převezme všechny body z this:
                    line.Line.AddRange(this.Line);
                }
                else
                {
                    if (this.IsUnary)
                    {
                        // A single point connects only if it equals an end of the target. No
                        // points are added, since the shared end is already there.
                        if (this.First != line.First && this.First != line.Last) result = false;
                    }
                    else if (line.Last == this.First)
                    {
                        // The shared endpoint is skipped so it is not duplicated. Example: target
                        // A-B plus this B-C gives A-B-C.
                        line.Line.AddRange(this.Line.GetRange(1, count - 1));
                    }
                    else if (line.Last == this.Last)
                    {
                        line.Line.AddRange(this.ReverseLine.GetRange(1, count - 1));
                    }
                    else if (line.First == this.Last)
                    {
                        // Prepends all points except this line's last point, which equals the
                        // target's first point.
                        line.Line.InsertRange(0, Line.GetRange(0, count - 1));
                    }
                    else if (line.First == this.First)
                    {
                        line.Line.InsertRange(0, this.ReverseLine.GetRange(0, count - 1));
                    }
                    else
                    {
                        // Linie nemají společný koncový bod
                        result = false;
                    }
                }
                // On success this line is emptied, so its points now live only in the target and
                // the caller removes it from the list.
                if (result) this.Clear();
                return result;
            }
            /// <summary>
            /// Zjednodušení linie v aktuální <see cref="Line"/>:
            /// <br/>
            /// Prostřední bod ležící na přímce mezi předchozím a následujícím bodem (shodné X nebo shodné Y) se smaže.
            /// <br/>
            /// U uzavřené linie se stejně posoudí i bod uzavření.
            /// </summary>
            internal void Simplify()
            {
                int lst; // last
                // Walks from the end backwards, so RemoveAt does not shift the indexes still to be
                // checked. The first and last points are never removed here.
                for (int bs = this.Count - 2; bs > 0; bs--)
                {
                    if (this._SimplifyCanRemove(this.Line[bs], this.Line[bs - 1], this.Line[bs + 1]))
                        this.Line.RemoveAt(bs);
                }
                lst = this.Count;
                // On a closed loop the start point may itself be a collinear middle point. The
                // duplicate closing point is then dropped, and the new last point becomes point 0,
                // so the loop stays closed with first equal to last.
                if (lst >= 4 && this.First.Value == this.Last.Value && this._SimplifyCanRemove(this.First.Value, this.Line[1], this.Line[lst - 2]))
                {
                    // Poslední bod je stejný jako první a leží na přímce mezi body [1] a [lst-2]
                    // => poslední bod lze smazat, a nahradit [0];
                    this.Line.RemoveAt(lst - 1);
                    this.Line[0] = this.Last.Value;
                }
            }
            /// <summary>
            /// Vrací true pokud <paramref name="test"/> lze zrušit v prostoru daném body <paramref name="before"/> a <paramref name="after"/>
            /// </summary>
            /// <param name="test"></param>
            /// <param name="before"></param>
            /// <param name="after"></param>
            /// <returns></returns>
            private bool _SimplifyCanRemove(Point test, Point before, Point after)
            {
                int left = (before.X < after.X) ? before.X : after.X;
                int right = (before.X > after.X) ? before.X : after.X;
                int top = (before.Y < after.Y) ? before.Y : after.Y;
                int bottom = (before.Y > after.Y) ? before.Y : after.Y;

                // const X, proměnlivé Y, musí být uprostřed:
                if (left == right && top < bottom && test.X == left && test.Y >= top && test.Y <= bottom) return true;
                // const Y, proměnlivé X, musí být uprostřed:
                if (top == bottom && left < right && test.Y == top && test.X >= left && test.X <= right) return true;

                return false;
            }
            public Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.ISvgItem CreateSvgItem(Color? colorDark, Color? colorLight, Func<Point, Point> pointTranslator)
            { return CreateSvgItem(colorDark, colorLight, false, pointTranslator); }
            public Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.ISvgItem CreateSvgItem(Color? colorDark, Color? colorLight, bool isModifiedColor, Func<Point, Point> pointTranslator)
            {
                if (isModifiedColor) this._ModifySvgItemColors(ref colorDark, ref colorLight);
                if (this.IsRectangle)
                    return this.CreateSvgItemRectangle(colorDark, colorLight, pointTranslator);
                return this.CreateSvgItemPath(colorDark, colorLight, pointTranslator);
            }
            public Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.ISvgItem CreateSvgItemRectangle(Color? colorDark, Color? colorLight, Func<Point, Point> pointTranslator)
            {
                if (this.Count < 2) return null;
                var rect = new Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.SvgRect();
                var dim = this.Dimension.Value;
                var pointLeftTop = _TranslatePoint(dim.Location, pointTranslator);
                var pointRightBottom = _TranslatePoint(new Point(dim.Right, dim.Bottom), pointTranslator);
                rect.Dimension = Rectangle.FromLTRB(pointLeftTop.X, pointLeftTop.Y, pointRightBottom.X, pointRightBottom.Y);

                // Inner outlines are holes and take the light colour, so they paint over the dark
                // region beneath them.
                rect.FillColor = (!this.IsInner) ? colorDark : colorLight;
                return rect;
            }
            public Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.ISvgItem CreateSvgItemPath(Color? colorDark, Color? colorLight, Func<Point, Point> pointTranslator)
            {
                var path = new Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.SvgPath();
                var points = this.CreateSvgPathPoints(pointTranslator);
                path.AddPoints(points);
                path.FillColor = (!this.IsInner) ? colorDark : colorLight;
                return path;
            }
            public Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.SvgPathPoints CreateSvgPathPoints(Func<Point, Point> translator)
            {
                if (this.IsEmpty) return null;

                var pp = new Velmetia.ELROLIA.AIDCCodes.Common.VectorImage.SvgPathPoints(_TranslatePoint(this.Line[0], translator));
                for (int i = 1; i < this.Count; i++)
                    pp.Points.Add(_TranslatePoint(this.Line[i], translator));
                // Every path is closed, since traced outlines are loops.
                pp.IsClosed = true;
                return pp;
            }
            private static Point _TranslatePoint(Point point, Func<Point, Point> translator)
            {
                if (translator == null) return point;
                return translator(point);
            }
            private void _ModifySvgItemColors(ref Color? colorDark, ref Color? colorLight)
            {
                var cellCount = this.CellCount;
                // Sorts regions into colour groups of four cells each. Example: 9 cells gives
                // group 2 (green/pink); 0–3 cells keep the given colours.
                int cellMm = (int)(cellCount / 4);
                switch (cellMm)
                {
                    case 0:
                        break;
                    case 1:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.DarkBlue, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightYellow, 0.15f);
                        break;
                    case 2:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.DarkGreen, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightPink, 0.15f);
                        break;
                    case 3:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.Violet, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightGoldenrodYellow, 0.15f);
                        break;
                    case 4:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.DarkMagenta, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightCyan, 0.15f);
                        break;
                    case 5:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.DarkCyan, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightSalmon, 0.15f);
                        break;
                    case 6:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.DarkOrange, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.LightSeaGreen, 0.15f);
                        break;
                    case 7:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.Blue, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.Yellow, 0.15f);
                        break;
                    default:
                        colorDark = _ModifySvgItemColorOne(colorDark, Color.Black, Color.BlueViolet, 0.35f);
                        colorLight = _ModifySvgItemColorOne(colorLight, Color.White, Color.MintCream, 0.15f);
                        break;
                }
            }
            private Color? _ModifySvgItemColorOne(Color? color, Color colorDefault, Color target, float ratio)
            {
                var colorSource = (color.HasValue ? color.Value : colorDefault);
                var colorResult = DrawingExtensions.Morph(colorSource, target, ratio);
                return colorResult;
            }
        }
        /// <summary>
        /// Metody pro scanování
        /// </summary>
        internal enum ScanCellsOrder
        {
            /// <summary>
            /// Postupně všechny body v řádku 0, pak v řádku 1 atd.
            /// </summary>
            Rows,
            /// <summary>
            /// Postupně všechny body ve sloupci 0, pak ve sloupci 1 atd.
            /// </summary>
            Columns
        }
        protected enum WmfMode
        {
            Emf,
            Wmf,
            Wpf
        }
        [Flags]
        private enum EmfToWmfBitsFlags
        {
            EmfToWmfBitsFlagsDefault = 0,
            EmfToWmfBitsFlagsEmbedEmf = 1,
            EmfToWmfBitsFlagsIncludePlaceable = 2,
            EmfToWmfBitsFlagsNoXORClip = 4
        }
    }

}
