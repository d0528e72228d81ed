using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes {
    /// <summary>
    /// Třída instanciovaná factory pro typ "Codabar", generující binární kód pro barcode typu 2 of 5 Codabar.
    /// <para/>
    /// Podporuje:
    /// Start/Stop kódy "A", "B", "C" a "D",
    /// Oddělovače "-" (pomlčka), "$" (dolar), ":" (dvojitá tečka), "/" (lomítko), "." (tečka), "+" (plus),
    /// Pouze uppercase, english only.
    /// </summary>
    internal class BarEncoderCodabar : BarEncoderCommonS, IEncoderEngine {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes {
            // Only the "Codabar" type is served by this encoder.
            get { return new CodeType[] { "Codabar" }; }
        }

        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable() {
            // The lowercase start/stop letters reuse the uppercase patterns, so either case
            // produces identical bars.
            Dictionary<string, string> ct = new Dictionary<string, string>();
            ct.Add("0", "101010011");
            ct.Add("1", "101011001");
            ct.Add("2", "101001011");
            ct.Add("3", "110010101");
            ct.Add("4", "101101001");
            ct.Add("5", "110101001");
            ct.Add("6", "100101011");
            ct.Add("7", "100101101");
            ct.Add("8", "100110101");
            ct.Add("9", "110100101");
            ct.Add("-", "101001101");
            ct.Add("$", "101100101");
            ct.Add(":", "1101011011");
            ct.Add("/", "1101101011");
            ct.Add(".", "1101101101");
            ct.Add("+", "1011011011");
            ct.Add("A", "1011001001");
            ct.Add("B", "1001001011");
            ct.Add("C", "1010010011");
            ct.Add("D", "1010011001");
            ct.Add("a", "1011001001");
            ct.Add("b", "1001001011");
            ct.Add("c", "1010010011");
            ct.Add("d", "1010011001");
            return ct;
        }

        /// <summary>
        /// Metoda kontroluje zadaný kód/obsah určený pro kódování.
        /// Pokud obsah nelze zakódovat z důvodu problémů s jeho obsahem nebo jeho délkou, může nastavit chybu.
        /// </summary>
        /// <param name="content">Zadaný kód/obsah, určený pro dodaný objekt. Není null.</param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        protected override void CheckContent(string content, CodeType codeType, Object codeSetting) {
            // The empty check comes first so that the content[0] and content[len - 1] accesses
            // below are always in range.
            if (string.IsNullOrEmpty(content)) {
                throw new InvalidProgramException("Codabar can not encode empty string.");
            }
            int len = content.Length;
            // The first and last characters are the start and stop symbols, so two is the minimum
            // length even with no data.
            if (len < 2) {
                throw new InvalidProgramException("Codabar can not encode string \"" + content + "\" of length smaller than 2.");
            }
            // Only A–D (either case) may open the symbol. The same letters are in CodeTable, so
            // the full-table check below would not reject them in the middle.
            if (!BarEncoderCommon<string, string>.ContainOnly(content[0], "abcdABCD")) {
                throw new InvalidProgramException("Codabar can not encode string \"" + content + "\", contain invalid START character.");
            }
            if (!BarEncoderCommon<string, string>.ContainOnly(content[len - 1], "abcdABCD")) {
                throw new InvalidProgramException("Codabar can not encode string \"" + content + "\", contain invalid STOP character.");
            }
            // Runs after the start/stop checks so that the error message names the more specific
            // fault first.
            if (!this.ContainOnlyCodeTable(content)) {
                throw new InvalidProgramException("Codabar can not encode string \"" + content + "\", contain not supported characters.");
            }
        }

        /// <summary>
        /// Metoda kontroluje zadaný text (ten ještě nesmí být nijak modifikován) a vyřeší obsah <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.CodeEncoderCommon{KodObsahu,ObsahKoduMatice}.CodeMatrix"/>
        /// na základě dodaného textu a datového typu čárového kódu.
        /// </summary>
        /// <param name="content">Zadaný obsah (bez prefixu typu), not null and checked by <see cref="CheckContent"/></param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        protected override void Encode(string content, CodeType codeType, Object codeSetting, bool? drawLabel) {
            // The start/stop characters are part of content, so they are encoded and labelled like
            // data.
            int length = content.Length;
            for(int i = 0; i < length; i++) {
                char c = content[i];
                AddCodeToBuffer(c.ToString());
                if (DrawLabel) {
                    AddCharToLabel(c, 0x1e, 6);
                }
                // Inserts a single "0" gap after every character except the last, so the symbol
                // ends on its stop pattern with no trailing space.
                if (i < (length - 1)) {
                    AddDataToBuffer("0");
                }
            }
            // Height 6 when a label is drawn, 4 without it, matching the label placed at y 30 with
            // height 6.
            int dataHeight = DrawLabel ? 6 : 4;
            CreateMatrixFromBuffer(content, codeType, 0x1e, 4, 4, 4, dataHeight);
        }
    }
}
