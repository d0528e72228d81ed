using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Instancovaný <see cref="BarEncoderCommon{SettingType, TextAlignType}"/> pro typy kódu Pharmacode.
    /// </summary>
    internal class BarEncoderPharmacode : BarEncoderCommonS, Common.IEncoderEngine
    {
        /// <summary>
        /// Typy kódu, které implementuje tato instance
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Pharmacode" }; } }
        /// <summary>
        /// Metoda která vrací instanci obsahující kompletní sadu kódů s jejich náhradami pro daný typ kodování.
        /// Použije se pro naplnění property <see cref="BarEncoderCommon{SettingType, TextAlignType}.CodeTable"/>
        /// </summary>
        /// <returns></returns>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Pharmacode builds bars straight from the binary value, so no lookup table is needed.
            var codeTable = new Dictionary<string, string>();
            return codeTable;
        }
        /// <summary>
        /// Metoda, která zkontroluje vstup metody <see cref="Encode(string, CodeType, object, bool?)"/> a pokud detekuje chybu, vyhodí odpovídající <see cref="InvalidProgramException"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        protected override void CheckContent(string content, CodeType codeType, object codeSetting)
        {
            if (string.IsNullOrEmpty(content))
                throw new InvalidProgramException("Pharmacode can not encode empty string.");
            // Because only digits are allowed, a sign or whitespace can never reach int.TryParse.
            if (!ContainOnly(content, "0123456789"))
                throw new InvalidProgramException("Pharmacode can not encode string \"" + content + "\", contain invalid character (only numeric are supported).");
            int l = content.Length;
            // The length limit comes before parsing, so an overlong digit string is reported as
            // too long rather than overflowing int.
            if (l > 6)
                throw new InvalidProgramException("Pharmacode can not encode string \"" + content + "\", length exceeds 6 characters.");
            int value;
            if(!int.TryParse(content, out value))
                throw new InvalidProgramException("Pharmacode can not encode string \"" + content + "\", not a number.");
            // The range keeps value + 1 between 4 and 131071. That means Encode always finds a
            // leading 1 bit at bit 2 or above and produces at least two bars.
            if (value < 3 || value > 131070)
                throw new InvalidProgramException("Pharmacode can not encode string \"" + content + "\", value is out of range (3 to 131070).");
        }
        /// <summary>
        /// Provede kódování daného <paramref name="content"/> a předá data do bufferu.
        /// </summary>
        /// <param name="content">Kódovaný obsah.</param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Nastavení kódu</param>
        /// <param name="drawLabel">Pro pohodlnost je zde stejný parametr jako v metodě <see cref="BarEncoderCommon{SettingType, TextAlignType}.Encode(string, bool?)"/>, ale plně korektní je <see cref="BarEncoderCommon{SettingType, TextAlignType}.DrawLabel"/></param>
        protected override void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            int value;
            // The value is parsed again here because CheckContent only validates the content and
            // does not pass the number on.
            if (!int.TryParse(content, out value))
                throw new InvalidProgramException("Pharmacode can not encode string \"" + content + "\", not a number.");
            // Each bit of value + 1 below its highest set bit becomes one bar: 1 gives a wide bar,
            // 0 gives a narrow bar. For example, 3 gives 4 = 100b, which is two narrow bars
            // "1001". 131070 gives 131071, which is sixteen wide bars.
            var mask = value + 1;
            // The scan starts at bit 17, one above the highest bit 131071 can set, so no set bit
            // is skipped.
            int bit = 0x20000;
            bool startBit = false;
            bool prefix = false;
            while(bit > 0)
            {
                bool on = ((mask & bit) != 0);
                // Leading zeros and the first 1 bit emit nothing; that 1 bit only marks where the
                // bars begin.
                if(!startBit)
                {
                    if (on)
                        startBit = true;
                }
                else
                {
                    // A "00" gap goes before every bar except the first, so the pattern neither
                    // starts nor ends with a gap.
                    AddDataToBuffer((prefix ? "00" : "") + (on ? "111" : "1"));
                    prefix = true;
                }
                bit >>= 1;
            }
            // The label is the whole number as one text run, not one label per bar.
            if (DrawLabel)
                AddTextToLabel(content, 20, 5, 6);
            int textMarginBottom = DrawLabel ? 6 : 4;
            CreateMatrixFromBuffer(content, codeType, 20, 4, 4, 4, textMarginBottom);
        }
    }
}
