using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "Standard2of5", generující binární kód pro barcode typu Standard2of5.
    /// <para/>
    /// Podporuje:
    /// číslice, 
    /// English only.
    /// </summary>
    internal class BarEncoderStandard2of5 : BarEncoderCommonS, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Standard2of5", "Industrial2of5" }; } }


        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Every digit is 14 modules and carries its own spacing, so no gap is added between
            // characters.
            Dictionary<string, string> ct = new Dictionary<string, string>();
            ct.Add("0", "10101110111010");
            ct.Add("1", "11101010101110");
            ct.Add("2", "10111010101110");
            ct.Add("3", "11101110101010");
            ct.Add("4", "10101110101110");
            ct.Add("5", "11101011101010");
            ct.Add("6", "10111011101010");
            ct.Add("7", "10101011101110");
            ct.Add("8", "11101010111010");
            ct.Add("9", "10111010111010");
            // "[" and "]" are the start and stop symbols, pushed around the data in Encode.
            ct.Add("[", "22022010");
            ct.Add("]", "2202022");
            return ct;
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
            // Empty input would produce only the start and stop symbols, so it is rejected.
            if (string.IsNullOrEmpty(content)) { throw new InvalidProgramException("Standard2of5 can not encode empty string."); }

            // Only digits are accepted, matching the table keys.
            if (!BarEncoderCommon<string, string>.ContainOnly(content, "0123456789"))
            {
                throw new InvalidProgramException("Standard2of5 can not encode string \"" + content + "\", contain invalid character (only numeric are supported).");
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
            // No check digit is added; the digits are encoded exactly as given.
            string code = content;
            AddCodeToBuffer("[");
            foreach (char c in code) {
                AddCodeToBuffer(c.ToString());
                if (DrawLabel) {
                    // Each digit gets its own label cell at y 26 with height 6.
                    AddCharToLabel(c, 26, 6);
                }
            }
            AddCodeToBuffer("]");

            // Height 26 with a label leaves room below the bars.
            int dataHeight = DrawLabel ? 26 : 30;
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, 4, (x, y, c) => CodeCharConvertor(x, y, dataHeight, c));
        }
    }
}
