using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "ITF14", generující binární kód pro barcode typu 2 z 5: Interleaved2of5.
    /// <para/>
    /// Podporuje:
    /// číslice, v délce 13 cifer:
    /// =13 => Check Digit se dopočte na konec automaticky
    /// =14 => beze změny
    /// English only.
    /// </summary>
    internal class BarEncoderITF14 : InterleavedBase, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "ITF14" }; } }

        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Same table as Interleaved2of5: digit rows plus start/stop.
            return GetInterleavedCodeTable(true, true);
        }

        /// <summary>
        /// Metoda kontroluje zadaný kód/obsah určený pro kódování.
        /// Pokud obsah nelze zakódovat z důvodu problémů s jeho obsahem nebo jeho délkou, může nastavit chybu.
        /// </summary>
        /// <param name="content">Zadaný kód/obsah, určený pro dodaný objekt. Není null.</param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        protected override void CheckContent(string content, CodeType codeType, Object codeSetting)
        {
            // Empty input is rejected.
            if (string.IsNullOrEmpty(content)) { throw new InvalidProgramException("ITF14 can not encode empty string."); }

            // Only digits are accepted.
            if (!BarEncoderCommon<string, string>.ContainOnly(content, "0123456789"))
            {
                throw new InvalidProgramException("ITF14 can not encode string \"" + content + "\", contain invalid character (only numeric are supported).");
            }

            // After this check the length is 13 or 14, so Encode always ends with 14 digits.
            if (content.Length != 13 && content.Length != 14)
            {
                throw new InvalidProgramException("ITF14 can not encode string \"" + content + "\", length (" + content.Length + ") must be 13 or 14 character.");
            }
        }

        /// <summary>
        /// Metoda kontroluje zadaný text (ten ještě nesmí být nijak modifikován) a vyřeší obsah <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.CodeEncoderCommon{KodObsahu,ObsahKoduMatice}.CodeMatrix"/>
        /// na základě dodaného textu a datového typu čárového kódu.
        /// </summary>
        /// <param name="content">Zadaný obsah (bez prefixu typu), not null and checked by <see cref="CheckContent"/></param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        /// <param name="drawLabel">Řídící boolean, pokud je true, bude vykreslovat text spolu s kódem. Může být null.</param>
        protected override void Encode(string content, CodeType codeType, Object codeSetting, bool? drawLabel)
        {
            string newContent = content;
            // A 13-digit input gets its check digit appended. A 14-digit input is kept as given.
            if (newContent.Length == 13) newContent += this.GetCheckDigitItf14(newContent);


            this.AddCodeToBuffer("[");
            // 14 digits give seven pairs, so newContent[i + 1] stays in range.
            for (int i = 0; i < newContent.Length; i += 2) {
                char c0 = newContent[i];
                char c1 = newContent[i + 1];

                string code = this.EncodeInterleaved(c0, c1);
                this.AddDataToBuffer(code);

                // label:
                if (this.DrawLabel)
                {
                    this.AddCharsToLabel(c0, c1, 26, 6);
                }
            }
            this.AddCodeToBuffer("]");

            int dataHeight = DrawLabel ? 26 : 30;
            // The unmodified content is passed, as in the other encoders.
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, 4,
                                   (x, y, c) => this.CodeCharConvertor(x, y, dataHeight, c));
        }

        /// <summary>
        /// Metoda vrací check digit pro ITF14
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        private string GetCheckDigitItf14(string code)
        {
            // Weights 3 and 1 alternate from the leftmost digit. With 13 digits this puts weight 3
            // on the odd positions.
            return this.GetCheckDigitOddEven(code, 3, 1, BarEncoderCommonS.PositionOrder.FromLeft);
        }
    }
}
