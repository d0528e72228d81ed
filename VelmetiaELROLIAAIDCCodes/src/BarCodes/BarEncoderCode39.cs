using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "3of9", generující binární kód pro barcode typu Code 39 - 3 of 9.
    /// <para/>
    /// Podporuje:
    /// uppercase, číslice, speciální znaky "-. $/+%" a "space". 
    /// English only.
    /// </summary>
    internal class BarEncoderCode39 : BarEncoderCommonS, IEncoderEngine
    {
        /// <summary>
        /// Znak pro margin a na konci řetězce dat
        /// </summary>
        protected const string CODE_MARGIN = "×";

        /// <summary>
        /// Znaky, jejichž použití ve vstupním textu nelze zadat (pokud je zadán,
        /// dochází k chybě v procesu XSL transformace).
        /// </summary>
        protected const string DISABLED_CHARS = "×";

        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Code39" }; } }

        /// <summary>
        /// Tato metoda může naplnit řady v Dictionary <see cref="CodeTable"/> pokud v ní nejsou zadané hodnoty.
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Every symbol is 12 modules wide. "×" is kept only as the start/stop symbol.
            Dictionary<string, string> ct = new Dictionary<string, string>();
            ct.Add("0", "101001101101"); // new 3v9
            ct.Add("1", "110100101011");
            ct.Add("2", "101100101011");
            ct.Add("3", "110110010101");
            ct.Add("4", "101001101011");
            ct.Add("5", "110100110101");
            ct.Add("6", "101100110101");
            ct.Add("7", "101001011011");
            ct.Add("8", "110100101101");
            ct.Add("9", "101100101101");
            ct.Add("A", "110101001011");
            ct.Add("B", "101101001011");
            ct.Add("C", "110110100101");
            ct.Add("D", "101011001011");
            ct.Add("E", "110101100101");
            ct.Add("F", "101101100101");
            ct.Add("G", "101010011011");
            ct.Add("H", "110101001101");
            ct.Add("I", "101101001101");
            ct.Add("J", "101011001101");
            ct.Add("K", "110101010011");
            ct.Add("L", "101101010011");
            ct.Add("M", "110110101001");
            ct.Add("N", "101011010011");
            ct.Add("O", "110101101001");
            ct.Add("P", "101101101001");
            ct.Add("Q", "101010110011");
            ct.Add("R", "110101011001");
            ct.Add("S", "101101011001");
            ct.Add("T", "101011011001");
            ct.Add("U", "110010101011");
            ct.Add("V", "100110101011");
            ct.Add("W", "110011010101");
            ct.Add("X", "100101101011");
            ct.Add("Y", "110010110101");
            ct.Add("Z", "100110110101");
            ct.Add("-", "100101011011");
            ct.Add(".", "110010101101");
            ct.Add(" ", "100110101101");
            ct.Add("$", "100100100101");
            ct.Add("/", "100100101001");
            ct.Add("+", "100101001001");
            ct.Add("%", "101001001001");
            // The start/stop row. DISABLED_CHARS keeps this character out of the data.
            ct.Add("×", "100101101101");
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
            if (string.IsNullOrEmpty(content)) { throw new InvalidProgramException("Code39 can not encode empty string."); }
            // Checked before the table test, because "×" is in the table and would otherwise pass.
            if (BarEncoderCommon<string, string>.ContainAnyOf(content, DISABLED_CHARS))
            {
                throw new InvalidProgramException("Code39 can not encode string \"" + content + "\", characters '" + DISABLED_CHARS + "' is not allowed.");
            }
            // Lowercase letters are not keys in the table, so they are rejected here.
            if (!this.ContainOnlyCodeTable(content))
            {
                throw new InvalidProgramException("Code39 can not encode string \"" + content + "\", contain invalid character (only subset of 39 characters are supported).");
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
            string code = content;
            // The margin is added on both sides after validation, so it can occur only as start
            // and stop.
            code = BarEncoderCode39.CODE_MARGIN + code + BarEncoderCode39.CODE_MARGIN;
            int length = code.Length;
            for (int i = 0; i < length; i++)
            {
                char c = code[i];
                this.AddCodeToBuffer(c.ToString());
                bool start = i == 0;
                bool stop = i == (length - 1);
                // The start and stop symbols are not labelled.
                if (DrawLabel && !start && !stop)
                {
                    this.AddCharToLabel(c, 30, 6);
                }

                // A single "0" gap separates characters, and none follows the stop symbol.
                if (!stop)
                {
                    this.AddDataToBuffer("0");
                }
            }

            // Height 6 when a label is drawn, 4 without it, matching the label placed at y 30 with
            // height 6.
            int dataHeight = DrawLabel ? 6 : 4;
            CreateMatrixFromBuffer( content, codeType, 30, 4, 4, 4, dataHeight);
        }
    }
}
