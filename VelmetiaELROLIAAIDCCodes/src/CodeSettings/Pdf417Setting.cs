namespace Velmetia.ELROLIA.AIDCCodes.CodeSettings
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Nastavení pro PDF 417
    /// </summary>
    public class Pdf417Setting : CodeSetting
    {
        #region private member constructors
        /// <summary>
        /// Prim치rn칤 konstruktor
        /// </summary>
        public Pdf417Setting()
            : base()
        { }
        /// <summary>
        /// Konstruktor ze String
        /// </summary>
        /// <param name="text"></param>
        public Pdf417Setting(string text)
            : base(text)
        { }
        #endregion privat member constructors
        #region public member propperties
        /// <summary>
        /// Error level.
        /// </summary>
        public int? ErrorLevel { get; set; }
        /// <summary>
        /// Pevně zadaný počet řádků.
        /// </summary>
        public int? FixedHeight { get; set; }
        /// <summary>
        /// Pevně zadaný počet sloupců.
        /// </summary>
        public int? FixedWidth { get; set; }
        /// <summary>
        /// Poměr stran.
        /// </summary>
        public decimal? AspectRatio { get; set; }
        /// <summary>
        /// Row relative height
        /// </summary>
        public int? RowRelativeHeight { get; set; }
        /// <summary>
        /// Zkrácená varianta (truncated)
        /// </summary>
        public bool? Truncated { get; set; }
        /// <summary>
        /// Použít přímo zadaná RAW codewords
        /// </summary>
        public bool UseRawCodewords { get; set; }
        /// <summary>
        /// Výplňový codeword
        /// </summary>
        public int? FillingCodeWord { get; set; }
        #endregion public member propperties
        #region internal member extended propperties
        /// <summary>
        /// Je zad치노 pevn칳 obd칠ln칤k
        /// </summary>
        internal bool IsFixedRectangle { get { return (this.FixedHeight.HasValue && this.FixedWidth.HasValue); } }
        /// <summary>
        /// Je zadána jen pevná výška
        /// </summary>
        internal bool IsFixedHeight { get { return (this.FixedHeight.HasValue && !this.FixedWidth.HasValue); } }
        /// <summary>
        /// Je zadána jen pevná šířka
        /// </summary>
        internal bool IsFixedWidth { get { return (!this.FixedHeight.HasValue && this.FixedWidth.HasValue); } }
        /// <summary>
        /// Je zad치n aspect ratio (a nen칤 zadan치 ani fixed height ani width.
        /// </summary>
        internal bool HasAspectRatio { get { return (!this.FixedHeight.HasValue && !this.FixedWidth.HasValue && this.AspectRatio.HasValue); } }
        /// <summary>
        /// Current aspect ratio
        /// </summary>
        internal decimal CurrentAspectRatio { get { return (this.AspectRatio.HasValue ? this.AspectRatio.Value : DefaultAspectRatio); } }
        /// <summary>
        /// Current RowRelativeHeight
        /// </summary>
        internal int CurrentRowRelativeHeight { get { return (this.RowRelativeHeight.HasValue ? this.RowRelativeHeight.Value : DefaultRowRelativeHeight); } }
        #endregion internal member extended propperties
        #region interface ICodeSetting Members
        /// <summary>
        /// Vynucen칤 konverze a o콏ez치n칤 values
        /// </summary>
        public override void AcceptValues()
        {
            // Clamps each optional value into its allowed range; a null stays null, so the
            // Current* properties can still fall back to their defaults later. For example,
            // ErrorLevel 12 becomes 8 and FixedHeight 1 becomes 3.
            this.ErrorLevel = _AcceptValue(this.ErrorLevel, 0, 8);
            // Rows are kept between 3 and 90, and columns (next line) between 1 and 30, so a fixed
            // rectangle set from text can never go outside these bounds.
            this.FixedHeight = _AcceptValue(this.FixedHeight, 3, 90);
            this.FixedWidth = _AcceptValue(this.FixedWidth, 1, 30);
            // AspectRatio is clamped to 0.01 through 100, so any ratio that reaches the encoder is
            // positive and never zero.
            this.AspectRatio = _AcceptValue(this.AspectRatio, 0.01m, 100m);
            this.RowRelativeHeight = _AcceptValue(this.RowRelativeHeight, 3, 50);
            // FillingCodeWord is clamped to 0 through 929 inclusive; a value of 1000 becomes 929.
            this.FillingCodeWord = _AcceptValue(this.FillingCodeWord, 0, 929);
        }
        /// <summary>
        /// V rozmez칤 Min - Max uprav칤 current value a vrac칤 jeho novou hodnotu
        /// </summary>
        /// <param name="value"></param>
        /// <param name="min"></param>
        /// <param name="max"></param>
        /// <returns></returns>
        private static int? _AcceptValue(int? value, int min, int max)
        {
            // Returns min when value is below min and max when it is above; it does not check that
            // min is not greater than max.
            if (value.HasValue)
            {
                if (value.Value < min) return min;
                if (value.Value > max) return max;
            }
            return value;
        }
        /// <summary>
        /// V rozmez칤 Min - Max uprav칤 current value a vrac칤 jeho novou hodnotu
        /// </summary>
        /// <param name="value"></param>
        /// <param name="min"></param>
        /// <param name="max"></param>
        /// <returns></returns>
        private static decimal? _AcceptValue(decimal? value, decimal min, decimal max)
        {
            if (value.HasValue)
            {
                if (value.Value < min) return min;
                if (value.Value > max) return max;
            }
            return value;
        }
        #endregion interface ICodeSetting Members


        #region ProStatic

        /// <summary>
        /// Default nastaven칤 pro Pdf417.
        /// </summary>
        public static Pdf417Setting Default { get { return new Pdf417Setting(); } }

        #endregion ProStatic
        #region Proje
        /// <summary>
        /// P콏ed칠finov치n칤 seznam pro parsov치n칤 hodnot CodeSetting
        /// </summary>
        /// <param name="list"></param>
        protected override void LoadSetting(System.Collections.Generic.List<System.Collections.Generic.KeyValuePair<string, string>> list)
        {
            // The base settings are loaded first, so any key read here afterwards sets the value
            // for this class.
            base.LoadSetting(list);

            // A key is applied only when it is found and converts to the target type; otherwise
            // the current value stays, which is usually null.
            if (CodeSettingTryGet(list, NAME_ERROR_LEVEL, out int errorLevel)) this.ErrorLevel = (int?)errorLevel;
            if (CodeSettingTryGet(list, NAME_FIXED_HEIGHT, out int fixedHeight)) this.FixedHeight = fixedHeight;
            if (CodeSettingTryGet(list, NAME_FIXED_WIDTH, out int fixedWidth)) this.FixedWidth = fixedWidth;
            if (CodeSettingTryGet(list, NAME_ASPECT_RATIO, out decimal aspectRatio)) this.AspectRatio = aspectRatio;
            if (CodeSettingTryGet(list, NAME_ROW_RELATIVE_HEIGHT, out int rowRelativeHeight)) this.RowRelativeHeight = rowRelativeHeight;
            if (CodeSettingTryGet(list, NAME_TRUNCATED, out bool truncated)) this.Truncated = truncated;
            // UseRawCodewords is a plain bool, so when the key is absent it keeps its current
            // value (false for a new instance) rather than becoming null.
            if (CodeSettingTryGet(list, NAME_USE_RAW_CODEWORDS, out bool useRawCodewords)) this.UseRawCodewords = useRawCodewords;
            if (CodeSettingTryGet(list, NAME_FILLING_CODEWORD, out int fillingCodeWord)) this.FillingCodeWord = fillingCodeWord;
        }
        /// <summary>
        /// Výchozí text nastavení, obsahuje názvy prvků
        /// </summary>
        internal static string DefaultCodeSetting { get { string o = "= ;"; return NAME_ERROR_LEVEL + o + NAME_FIXED_HEIGHT + o + NAME_FIXED_WIDTH + o + NAME_ASPECT_RATIO + o + NAME_ROW_RELATIVE_HEIGHT + o + NAME_TRUNCATED + o + CodeSetting.DefaultCodeSetting; } }
        #endregion Proje
        #region props
        /// <summary>
        /// Defaultní hodnota <see cref="RowRelativeHeight"/>.
        /// Pokud je explicitn칤 hodnota <c>null</c>, pak se aplikuje tato defaultn칤.
        /// </summary>
        internal const int DefaultRowRelativeHeight = 4;
        /// <summary>
        /// Obsahuje n치zev prvku pro error Level.
        /// </summary>
        internal const string NAME_ERROR_LEVEL = "ErrorLevel";
        /// <summary>
        /// Obsahuje n치zev prvku pro fixed height.
        /// </summary>
        internal const string NAME_FIXED_HEIGHT = "FixedHeight";
        /// <summary>
        /// Obsahuje n치zev prvku pro fixed width.
        /// </summary>
        internal const string NAME_FIXED_WIDTH = "FixedWidth";
        /// <summary>
        /// Obsahuje n치zev prvku pro aspect ratio.
        /// </summary>
        internal const string NAME_ASPECT_RATIO = "AspectRatio";
        /// <summary>
        /// Obsahuje n치zev prvku pro RRH.
        /// </summary>
        internal const string NAME_ROW_RELATIVE_HEIGHT = "RowRelativeHeight";
        /// <summary>
        /// Obsahuje n치zev prvku pro truncated.
        /// </summary>
        internal const string NAME_TRUNCATED = "Truncated";
        /// <summary>
        /// Obsahuje n치zev prvku pro UseRawCodewords.
        /// </summary>
        internal const string NAME_USE_RAW_CODEWORDS = "UseRawCodewords";
        /// <summary>
        /// Obsahuje n치zev prvku pro FillingCodeWord.
        /// </summary>
        internal const string NAME_FILLING_CODEWORD = "FillingCodeWord";
        /// <summary>
        /// Defaultn칤 hodnota <see cref="AspectRatio"/>.
        /// Pokud je explicitní hodnota <c>null</c>, pak se aplikuje tato defaultní.
        /// </summary>
        internal const decimal DefaultAspectRatio = 0.33333333333m;
        #endregion
    }
}
