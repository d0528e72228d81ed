using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes
{
    /// <summary>
    /// <see cref="CodeControl"/> is .NET control which renders bar-code to WinForm Graphics.
    /// </summary>
    public class CodeControl : Control
    {
        #region Constructor and data

        /// <summary>
        /// Constructor
        /// </summary>
        public CodeControl()
        {
            // Double buffering lets the Clear in _Paint and the drawing of the code reach the
            // screen as one frame, so the control does not flicker between the background and the
            // code on each repaint.
            this.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);

            // _Init runs before the handlers are attached, so no Paint or SizeChanged can see
            // fields that are not yet set.
            this._Init();

            this.Paint += _Paint;
            this.SizeChanged += _SizeChanged;
        }
        /// <summary>
        /// Provádí inicializaci proměnných
        /// </summary>
        private void _Init()
        {
            // EAN13 is the starting code type, so a newly placed control encodes with EAN13 until
            // CodeType is set. _LabelColor, _Orientation and the logo fields are not set here and
            // keep their default values.
            this._CodeType = CodeType.EAN13;

            this._CodeSetting = null;

            this._WhiteColor = Color.White;
            this._BlackColor = Color.Black;

            this._LabelVisible = true;

            // One stopwatch serves both encode and paint timing. Each measurement restarts it and
            // _GetCurrentTime stops it, so the two measurements must never overlap.
            this._Time = new System.Diagnostics.Stopwatch();
            // The frequency is stored as decimal so that _GetCurrentTime divides in decimal and
            // keeps fractions of a second that integer division would drop.
            this._TimeFreq = System.Diagnostics.Stopwatch.Frequency;
        }
        private void _SizeChanged(object sender, System.EventArgs e)
        {
            // The code is scaled to ClientRectangle when it is painted, so a size change needs a
            // full repaint. Invalidating only the newly exposed area would leave the old scale
            // visible.
            this.Refresh();
        }
        /// <summary>
        /// Metoda je volána kdykoliv dojde ke změně hodnot <see cref="LastEncodeTime"/> a/nebo <see cref="LastPaintTime"/>. 
        /// Generuje event <see cref="TimeChanged"/>.
        /// </summary>
        protected virtual void OnTimeChanged()
        {
            // The event is raised on every paint, even when no new encoding ran. Handlers must not
            // assume that LastEncodeTime changed.
            if (this.TimeChanged != null) this.TimeChanged(this, EventArgs.Empty);
        }

        private System.Diagnostics.Stopwatch _Time;
        private decimal _TimeFreq;
        #endregion
        #region Public properties

        /// <summary>
        /// Text of code
        /// </summary>
        [DescriptionAttribute("Content of code"), CategoryAttribute("AIDC code")]
        public override string Text 
        {
            get { return base.Text; }
            set
            {
                // The encode runs before base.Text is stored, with force = false, so setting the
                // same text again reuses the cached matrix. The Paint that follows then finds the
                // matrix content equal to Text and does not encode a second time.
                this._PrepareMatrix(value, false);
                base.Text = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// Code type
        /// </summary>
        [DescriptionAttribute("Code type"), CategoryAttribute("AIDC code")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CodeType CodeType
        {
            get { return this._CodeType; }
            set
            {
                this._CodeType = value;
                // A new code type changes the whole matrix, so the encode is forced even when the
                // text is unchanged.
                this._PrepareMatrix();
                this.Refresh();
            }
        }
        /// <summary>
        /// Code setting for selected <see cref="CodeType"/>.
        /// </summary>
        [DescriptionAttribute("Code setting"), CategoryAttribute("AIDC code")]
        public object CodeSetting
        {
            get { return this._CodeSetting; }
            set {
                // The setting object is passed as-is to the encoder on every forced encode. The
                // control does not check it against the current CodeType.
                this._CodeSetting = value;
                this._PrepareMatrix();
                this.Refresh();
            }
        }
        /// <summary>
        ///  Color for White points. If not set it is White.
        /// </summary>
        [DescriptionAttribute("Color for White points"), CategoryAttribute("AIDC code")]
        public Color WhiteColor
        {
            get { return this._WhiteColor; }
            set
            {
                // Colours only affect painting, so this setter repaints without re-encoding. The
                // same holds for BlackColor, LabelColor and Orientation.
                this._WhiteColor = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// Color for Black points. If not set it is Black.
        /// </summary>
        [DescriptionAttribute("Color for Black points"), CategoryAttribute("AIDC code")]
        public Color BlackColor
        {
            get { return this._BlackColor; }
            set
            {
                this._BlackColor = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// Color for one symbol of label. If not set it is same as <see cref="BlackColor"/>.
        /// </summary>
        [DescriptionAttribute("Color for Label"), CategoryAttribute("AIDC code")]
        public Color LabelColor
        {
            get { return this._LabelColor; }
            set
            {
                this._LabelColor = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// Show label in code, if possible. Default is true.
        /// </summary>
        [DescriptionAttribute("Show text label in code"), CategoryAttribute("AIDC code")]
        public bool LabelVisible
        {
            get { return this._LabelVisible; }
            set {
                this._LabelVisible = value;
                // LabelVisible is an input to CodeEncoder.Encode, so the matrix must be rebuilt,
                // unlike the colour and orientation setters, which only repaint.
                this._PrepareMatrix();
                this.Refresh();
            }
        }
        /// <summary>
        /// Orientation of code (which dot is left top), default = <see cref="CodeOrientation.Regular"/>.
        /// </summary>
        [DescriptionAttribute("Orientation of code in control"), CategoryAttribute("AIDC code")]
        public CodeOrientation Orientation
        {
            get { return this._Orientation; }
            set
            {
                // Orientation is applied by PaintCodeTo at draw time, so the encoded matrix stays
                // valid and is not rebuilt.
                this._Orientation = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// File name of Logo image
        /// </summary>
        [DescriptionAttribute("Filename of Logo image"), CategoryAttribute("AIDC code")]
        public string LogoImageFile
        {
            get { return this._LogoImageFile; }
            set
            {
                this._LogoImageFile = value;
                // The logo file name is an encode input, so a change forces a new matrix. The file
                // is read by the encoder, not here.
                this._PrepareMatrix();
                this.Refresh();
            }
        }
        /// <summary>
        /// Relative size of logo image in range 0.02m ÷ 0.80m. Null = 0.20m.
        /// </summary>
        [DescriptionAttribute("Relative size of logo in ratio (in range 0.02m ÷ 0.80m). Null is default = 0.20m."), CategoryAttribute("AIDC code")]
        public decimal? LogoImageSize
        {
            get { return this._LogoImageSize; }
            set
            {
                this._LogoImageSize = value;
                // The size is passed through without a range check. Keeping it inside 0.02 to
                // 0.80, with null meaning the default, is left to the encoder.
                this._PrepareMatrix();
                this.Refresh();
            }
        }
        private CodeType _CodeType;
        private object _CodeSetting;
        private Color _WhiteColor;
        private Color _BlackColor;
        private Color _LabelColor;
        private bool _LabelVisible;
        private CodeOrientation _Orientation;
        private string _LogoImageFile;
        private decimal? _LogoImageSize;
        /// <summary>
        /// Time required for last encoding to matrix, in seconds (0.987m sec is displayed as 0,000987, in seconds!)
        /// </summary>
        [DescriptionAttribute("Last encode time (in seconds)"), CategoryAttribute("AIDC code")]
        public decimal LastEncodeTime { get { return this._LastEncodeTime; } }
        /// <summary>
        /// Time required for last painting matrix to <see cref="Graphics"/>, in seconds (0.987m sec is displayed as 0,000987, in seconds!)
        /// </summary>
        [DescriptionAttribute("Last paint time (in seconds)"), CategoryAttribute("AIDC code"), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public decimal LastPaintTime { get { return this._LastPaintTime; } }
        /// <summary>
        /// Event is called every time when property <see cref="LastEncodeTime"/> or <see cref="LastPaintTime"/> is changed (<see cref="M:Object.ToString()"/> now can show new value).
        /// </summary>
        [DescriptionAttribute("Occurs whenever values LastEncodeTime or LastPaintTime changed"), CategoryAttribute("AIDC code"), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public event EventHandler TimeChanged;
        private decimal _LastEncodeTime;
        private decimal _LastPaintTime;

        /// <summary>
        /// Code matrix, encoded for current parameters of this instance. 
        /// This is prepared when it is needed, this property offers same value (null or matrix).
        /// This property can be null, if there is no matrix (eg. for CodeType = <see cref="CodeType.None"/>).
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CodeMatrix Matrix 
        {
            // This may be null after a failed encode or for CodeType.None. It can also belong to
            // an earlier Text until the next paint or setter encodes again.
            get { return this._Matrix; }
        }
        /// <summary>
        /// Metoda vrací true pokud pro daný typ kódu je k dispozici zakódovávací algoritmus
        /// </summary>
        /// <param name="codeType"></param>
        /// <returns></returns>
        public static bool CanProcessCodeType(CodeType codeType)
        {
            return CodeEncoder.CanEncode(codeType);
        }
        /// <summary>
        /// Tato metoda zjistí, zda je pro daný typ kódu k dispozici zakódovávací algoritmus.
        /// Pokud ano, pak metoda naplní do parametrů <paramref name="encoderInfo"/> a <paramref name="encoderDefaultSetting"/> informace, které algoritmus kódování deklaroval.
        /// Tyto informace jsou zhruba stejné jako kdyby se načetl atribut <see cref="CodeInfoAttribute"/> implementovaný v příslušné třídě.
        /// </summary>
        /// <param name="codeType">Požadovaný typ kódu</param>
        /// <param name="encoderInfo">Informace o metodě kódování</param>
        /// <param name="encoderDefaultSetting">Definice nastavení dodaná spolu s kódovacím algoritmem</param>
        /// <returns></returns>
        public static bool CanProcessCodeType(CodeType codeType, out string encoderInfo, out string encoderDefaultSetting)
        {
            return CodeEncoder.CanEncode(codeType, out encoderInfo, out encoderDefaultSetting);
        }
        /// <summary>
        /// Zpracuje úpravy <see cref="Text"/>, <see cref="CodeType"/> a <see cref="CodeSetting"/>, a vytvoří soubor <see cref="CodeMatrix"/>.
        /// </summary>
        private void _PrepareMatrix()
        {
            // Every setter that changes an encode input uses this forced overload, so the
            // content-equality cache cannot hide a change of type, setting, label or logo.
            this._PrepareMatrix(this.Text, true);
        }
        /// <summary>
        /// Zpracuje úpravy <see cref="Text"/>, <see cref="CodeType"/> a <see cref="CodeSetting"/>, a vytvoří soubor <see cref="CodeMatrix"/>.
        /// </summary>
        private void _PrepareMatrix(string text, bool force)
        {
            // Null text is encoded as an empty string. That also lets the cache comparison below
            // match a Matrix.Content of "".
            if (text == null) text = "";
            // The cache is used only when a matrix exists, its content equals the text, and the
            // caller did not force an encode. After a failed encode _Matrix is null, so every
            // later paint tries the encode again and re-measures its time.
            if (this._Matrix != null && this._Matrix.Content != null && text == this._Matrix.Content && !force) return;

            // Clearing the old matrix and error before encoding means a failed encode never leaves
            // the previous code on screen, and a success never leaves an old error message.
            this._Matrix = null;
            this._Error = null;
            this._LastEncodeTime = 0m;
            // For CodeType.None nothing is encoded. _Matrix and _Error both stay null, and _Paint
            // shows only the background colour.
            if (this._CodeType != CodeType.None)
            {
                this._Time.Restart();
                try
                {
                    this._Matrix = CodeEncoder.Encode(text, this._CodeType, this._CodeSetting, this._LabelVisible, this.LogoImageFile, this.LogoImageSize);
                }
                catch(Exception exc)
                {
                    // Only the message is kept. The paint path shows it in place of the code, and
                    // no exception leaves the setter or the Paint handler.
                    this._Error = exc.Message;
                }
                // The time is taken after the try/catch, so a failed encode still reports how long
                // it ran before it threw.
                this._LastEncodeTime = this._GetCurrentTime();
            }
        }
        private string _Error;
        private CodeMatrix _Matrix;
        #endregion
        #region Paint code to control's surface

        /// <summary>
        /// Paint code to client surface of this control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _Paint(object sender, PaintEventArgs e)
        {
            // The background is cleared before anything else. When there is neither a matrix nor
            // an error, this cleared surface is all that is shown.
            e.Graphics.Clear(this.BackColor);
            // Encoding is lazy here. Text, if unchanged since the last encode, hits the cache, so
            // repeated paints cost only drawing.
            this._PrepareMatrix(this.Text, false);

            // The restart comes after _PrepareMatrix, so LastPaintTime counts only drawing and
            // never includes encode time.
            this._Time.Restart();

            // The matrix takes priority over the error text. The two cannot both be set, because
            // _PrepareMatrix clears the error before it stores a new matrix.
            if (this._Matrix != null)
                this._Matrix.PaintCodeTo(e.Graphics, this.ClientRectangle, this._WhiteColor, this._BlackColor, this._LabelColor, this._LabelVisible, this._Orientation);
            else if (this._Error != null)
                _PaintTextTo(e.Graphics, this.ClientRectangle, this._Error);

            // This is measured even when nothing was drawn, for example with CodeType.None, so
            // LastPaintTime then shows only the cost of the checks.
            this._LastPaintTime = this._GetCurrentTime();

            this.OnTimeChanged();
        }

        /// <summary>
        /// The text is centred in the client area and is never larger than it. Example: a 200x100
        /// client area with text measuring 150x20 gives the box (25, 40, 150, 20).
        /// </summary>
        private void _PaintTextTo(Graphics graphics, Rectangle rectangle, string text)
        {
            using (SolidBrush brush = new SolidBrush(this.ForeColor))
            {
                StringFormat format = new StringFormat(StringFormatFlags.FitBlackBox);
                SizeF size = this.ClientSize;
                // The measure is limited to the client size, so long error messages wrap inside
                // the control and do not run past its edge.
                SizeF m = graphics.MeasureString(text, this.Font, size, format);
                // When the text is at least as wide or tall as the client area, the offset becomes
                // 0 and the box is clipped to the client size, so it never starts at a negative
                // position.
                float x = (m.Width < size.Width ? (size.Width - m.Width) / 2f : 0f);
                float y = (m.Height < size.Height ? (size.Height - m.Height) / 2f : 0f);
                float w = (m.Width < size.Width ? m.Width : size.Width);
                float h = (m.Height < size.Height ? m.Height : size.Height);
                RectangleF tr = new RectangleF(x, y, w, h);
                graphics.DrawString(text, this.Font, brush, tr, format);
            }
        }
        #endregion
        #region Helper methods
        /// <summary>
        /// Stop a načte aktuální hodnotu, přičemž převede do sekund
        /// </summary>
        /// <returns></returns>
        private decimal _GetCurrentTime()
        {
            // The stopwatch is stopped before it is read, so the value is final and a later
            // Restart starts again from zero.
            this._Time.Stop();
            var ticks = this._Time.ElapsedTicks;
            // Ticks are divided by Stopwatch.Frequency to get seconds. Example: with a frequency
            // of 10,000,000, a reading of 9,870 ticks gives 0.000987 s.
            return ((decimal)ticks) / this._TimeFreq;
        }
        #endregion
    }
}
