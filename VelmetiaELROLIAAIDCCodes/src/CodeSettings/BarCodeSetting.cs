using System.Collections.Generic;
using System.Drawing.Drawing2D;

namespace Velmetia.ELROLIA.AIDCCodes.CodeSettings
{
    /// <summary>
    /// Nastavení pro barcode.
    /// <para/>
    /// Struktura instance <see cref="BarCodeSetting"/> obsahuje atributy <see cref="AddCheckDigit"/>, <see cref="ControlEnabled"/>
    /// </summary>
    public class BarCodeSetting : CodeSetting
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public BarCodeSetting()
        { }
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="text"></param>
        public BarCodeSetting(string text) 
            : base(text)
        { }
        /// <summary>
        /// Add check sum to bar code.
        /// </summary>
        public bool? AddCheckDigit { get; set; }
        /// <summary>
        /// Enable BarCode encoding control - on=yes: test encoding proces before, off=no: encode preset value without any check.
        /// </summary>
        public bool? ControlEnabled { get; set; }

        /// <summary>
        /// Current value of <see cref="AddCheckDigit"/>, or its default
        /// </summary>
        public bool CurrentAddCheckDigit { get { return (this.AddCheckDigit.HasValue ? this.AddCheckDigit.Value : DefaultAddCheckDigit); } }
        /// <summary>
        /// Current value of <see cref="ControlEnabled"/>, or its default
        /// </summary>
        public bool CurrentControlEnabled { get { return (this.ControlEnabled.HasValue ? this.ControlEnabled.Value : DefaultControlEnabled); } }

        /// <summary>
        /// Nová instance s výchozím nastavením
        /// </summary>

        public static BarCodeSetting Default { get { return new BarCodeSetting(); } }
        /// <summary>
        /// Načte dodaný prvky typu <paramref name="list"/> do props tohoto controlu
        /// </summary>
        /// <param name="list"></param>
        protected override void LoadSetting(List<KeyValuePair<string, string>> list)
        {
            // Base settings are loaded first, and then only the keys that are present override the
            // nullable flags; a missing key leaves the value null, so the default applies.
            base.LoadSetting(list);

            bool value;
            // The same local variable is reused, and it is assigned only when the lookup succeeds.
            if (CodeSettingTryGet(list, NAME_ADD_CHECKDIGIT, out value)) this.AddCheckDigit = value;
            if (CodeSettingTryGet(list, NAME_CONTROL_ENABLED, out value)) this.ControlEnabled = value;
        }

        /// <summary>
        /// Default setting for add check sum to bar code.
        /// </summary>
        internal const bool DefaultAddCheckDigit = true;
        /// <summary>
        /// Default setting for enable BarCode encoding control - on=yes: test encoding proces before, off=no: encode preset value without any check.
        /// </summary>
        internal const bool DefaultControlEnabled = false;
        /// <summary>
        /// Jméno pro <see cref="AddCheckDigit"/> v dat. prvku typu <see cref="BarCodeSetting"/>
        /// </summary>
        internal const string NAME_ADD_CHECKDIGIT = "AddCheckDigit";
        /// <summary>
        /// Jméno pro <see cref="ControlEnabled"/> v dat. prvku typu <see cref="BarCodeSetting"/>
        /// </summary>
        internal const string NAME_CONTROL_ENABLED = "ControlEnabled";

        /// <summary>
        /// Default nastavení pro prvek typu <see cref="BarCodeSetting"/>
        /// </summary>
        internal static string DefaultCodeSetting { get { return CodeSetting.DefaultCodeSetting; } }
        /// <summary>
        /// Default nastavení pro prvek typu <see cref="BarCodeSetting"/> s udaným Check znakem
        /// </summary>
        internal static string DefaultCodeSettingWithCheckDigit { get { return NAME_ADD_CHECKDIGIT + "=yes; " + CodeSetting.DefaultCodeSetting; } }
        /// <summary>
        /// Default nastavení pro prvek typu <see cref="BarCodeSetting"/>
        /// </summary>
        internal static string DefaultCodeSettingWithControlEnabled { get { return NAME_CONTROL_ENABLED + "=no; " + CodeSetting.DefaultCodeSetting; } }
    }
}
