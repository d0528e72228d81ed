namespace Velmetia.ELROLIA.AIDCCodes.CodeSettings
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Nastaven치 pro <see cref="QrCodeEncoder"/>
    /// </summary>
    public class QrCodeSetting : CodeSetting, ICodeWithLogo
    {
        #region private member constructors
        /// <summary>
        /// Prim치rn칤 konstruktor
        /// </summary>
        public QrCodeSetting()
            : base()
        { }
        /// <summary>
        /// Konstruktor ze String
        /// </summary>
        /// <param name="text"></param>
        public QrCodeSetting(string text)
            : base(text)
        { }
        #endregion private member constructors

        #region public member propperties
        /// <summary>
        /// Error level.
        /// </summary>
        public ErrorCorrectionLevel? ErrorLevel { get; set; }
        /// <summary>
        /// Vkl치dan칳 soubor loga
        /// </summary>
        internal string LogoFile { get; set; }
        #endregion public member propperties

        #region interface ICodeWithLogo Members

        /// <summary>
        /// The interface member is implemented explicitly, so it maps to the internal LogoFile and
        /// is reachable only through ICodeWithLogo.
        /// </summary>
        string ICodeWithLogo.LogoImageFile { get { return LogoFile; } set { this.LogoFile = value; } }
        #endregion interface ICodeWithLogo Members

        #region interface ICodeSetting Members
        /// <summary>
        /// Vynucen칤 konverze a o콏ez치n칤 hodnot do rozmez칤 zdej코칤ch limit콢
        /// </summary>
        public override void AcceptValues()
        { }

        /// <summary>
        /// Aktu치ln칤 error level
        /// </summary>
        internal ErrorCorrectionLevel CurrentErrorLevel { get { return (this.ErrorLevel.HasValue ? this.ErrorLevel.Value : DefaultErrorLevel); } }


        /// <summary>
        /// Zadan칳 soubor logo existuje?
        /// </summary>
        internal bool HasLogoFile { get { string f = this.LogoFile; return (!String.IsNullOrEmpty(f) && System.IO.File.Exists(f)); } }
        #endregion

        #region private member query methods
        /// <summary>
        /// V rozmez칤 Min - Max uprav칤 current value a vrac칤 jeho novou hodnotu
        /// </summary>
        /// <param name="value"></param>
        /// <param name="min"></param>
        /// <param name="max"></param>
        /// <returns></returns>
        private static int? _AcceptValue(int? value, int min, int max)
        {
            // Same clamping as in the other setting classes; nothing in this class calls it,
            // because AcceptValues is empty here.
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
        #endregion private member query methods

        #region Proje
        /// <summary>
        /// P콏ed칠finov치n칤 seznam pro parsov치n칤 hodnot CodeSetting
        /// </summary>
        /// <param name="list"></param>
        protected override void LoadSetting(System.Collections.Generic.List<System.Collections.Generic.KeyValuePair<string, string>> list)
        {
            // This override does not call base.LoadSetting, so only the ErrorLevel and LogoFile
            // keys are read for this setting.
            if (CodeSettingTryGet(list, NAME_ERROR_LEVEL, out string errorLevel)) this.ErrorLevel = Parse(errorLevel);
            // The path is stored as given and is not checked here; HasLogoFile checks later
            // whether the file exists.
            if (CodeSettingTryGet(list, NAME_LOGO_FILE, out string logoFile)) this.LogoFile = logoFile;
        }

        /// <summary>
        /// Parsuje text a vrací enum nebo <paramref name="defaultValue"/>.
        /// </summary>
        /// <param name="text"></param>
        /// <param name="defaultValue"></param>
        /// <returns></returns>
        internal static ErrorCorrectionLevel Parse(string text, ErrorCorrectionLevel defaultValue = ErrorCorrectionLevel.Medium)
        {
            // Null or empty text returns defaultValue. Other text is trimmed and lowercased, so "
            // High " and "H" both map to High.
            if (String.IsNullOrEmpty(text)) return defaultValue;
            string s = text.Trim().ToLower();
            switch (s)
            {
                // Any text not listed in these cases falls through to defaultValue, so
                // unrecognised input never throws.
                case "1": case "l": case "low": case "min": case "minimum": case "minimal": return ErrorCorrectionLevel.Low;
                case "2": case "m": case "med": case "medium": case "optimum": case "optimal": return ErrorCorrectionLevel.Medium;
                case "3": case "q": case "qua": case "quar": case "quart": case "quartile": case "quartille": return ErrorCorrectionLevel.Quartile;
                case "4": case "h": case "hi": case "hig": case "high": case "max": case "maximum": case "maximal": return ErrorCorrectionLevel.High;
            }
            return defaultValue;
        }
        /// <summary>
        /// Výchozí text nastavení
        /// </summary>
        internal static string DefaultCodeSetting { get { return NAME_ERROR_LEVEL + "=Medium"; } }
        /// <summary>
        /// Defaultní error level
        /// </summary>

        internal const ErrorCorrectionLevel DefaultErrorLevel = ErrorCorrectionLevel.Medium;
        /// <summary>
        /// Obsahuje n치zev prvku pro error Level.
        /// </summary>
        internal const string NAME_ERROR_LEVEL = "ErrorLevel";
        /// <summary>
        /// Obsahuje n치zev prvku pro LOGO file
        /// </summary>
        internal const string NAME_LOGO_FILE = "LogoFile";
        #endregion Proje
    }
}
