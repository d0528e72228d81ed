using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "UPC_E", generující binární kód pro barcode UPC_E.
    /// <para/>
    /// Podporuje:
    /// číslice:
    /// =6  => přijímá data hned za left space, pokud NumberSystem nezadáme, vezme '0' pokud je data sudé, '1' když jsou data lichá,
    /// Prefix-NumberSystem: 0 nebo 1,
    /// =8  => první znak musí být NumberSystem, zbývajících 7 znaků má v sobě 6 číslic a check digit taktéž,
    /// =12 => první znak je NumberSystem, následujících 11 je UPC_A:
    ///        Rozpad dat z UPC_A na Prefix-NumberSystem + Data(6) + rest-(check-digit/supplemental(don't(system reads code upca as long as 11 digit))))
    /// Supplementary code: 2-5 číslic, odděleno znakem '+' a od původního datového prostoru.
    /// English only.
    /// </summary>
    internal class BarEncoderUpcE : EanBase, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "UPC_E" }; } }

        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Prepares the EAN-13 table and both UPC-E tables, because the table is chosen per
            // content in Encode.
            this.PreparePatternTables(new string[] { PATT_EAN13, PATT_UPCE0, PATT_UPCE1 });

            // The fifth flag is false, which leaves out the middle separator.
            Dictionary<string, string> ct = GetEanCodeTable(true, true, true, true, false); // žádný middle space
            
            // speciální pro UPC-E:
            ct.Add("[", "202");
            // Dictionary.Add throws on a duplicate key, so the base table built with these flags
            // must not already hold "[" or "]".
            ct.Add("]", "020202");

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
            // Accepts 6, 8 or 12 data digits.
            this.CheckContent(content, "UPC-E", new int[] { 6, 8, 12 });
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
            string newContent;
            string supplementCode;
            this.SplitContent(content, out newContent, out supplementCode); // Vstupní code na data + supplementary code
            int length = newContent.Length;

            // The number-system character comes from index 0 of the input, and the character that
            // selects the pattern comes from index length - 1.
            char loChar = content[0];
            char hiChar = content[length - 1];

            // A 12-digit UPC-A input is shortened to six UPC-E digits before encoding.
            if (length == 12)
            {
                // udělá to z UPC_A kódu provede zkrácení na UPC-E:
                newContent = this.ConvertUpcAtoUpcE(content);
            }

            this.AddCodeToBuffer("["); // left space

            // pokud je na začátku jednička, použije druhý converzní pattern:
            string pattern = this.GetPattern(loChar == '0' ? PATT_UPCE0 : PATT_UPCE1, hiChar);
            int pLen = pattern.Length;

            if (length == 8)
            {
                // number system and check digit are not encoded as data bars
                newContent = newContent.Substring(1, 6);
            }
            length = newContent.Length;
            for (int i = 0; i < length; i++)
            {
                char c = newContent[i];
                // The index wraps with i % pLen, so data longer than the pattern reuses it from
                // the start.
                char ch = pattern[i % pLen];

                this.AddCodeToBuffer(c + ch.ToString()); // první ze dvojice = ze vstupu, druhý = z patternu
                // label:
                if (this.DrawLabel)
                {
                    this.AddCharToLabel(c, 26, 8);
                }
            }
            this.AddCodeToBuffer("]"); // right space

            // dále přidáme supplement code (2-5 znaků) + label:
            this.EncodeSupplement(supplementCode, codeType);

            int dataHeight = DrawLabel ? 26 : 30;
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, 4,
                                   (x, y, c) => this.CodeCharConvertor(x, y, dataHeight, c));
        }

        /// <summary>
        /// metoda Udělá to z UPC_A Content kódu provede zkrácení na UPC-E
        /// </summary>
        private string ConvertUpcAtoUpcE(string content)
        {
            char loChar = content[0];
            string code = "";
            // c5 holds digits 1–5 and c5x holds digits 6–10; the digit at index 11 is not read.
            string c5 = content.Substring(1, 5);
            string c5x = content.Substring(6, 5);

            // Only number systems 0 and 1 can be shortened; anything else throws.
            if (loChar != '0' && loChar != '1')
            {
                throw new InvalidProgramException("UPC-E can not encode string \"" + content + "\", code with length = 12 (UPC-A) must be in number system 0 or 1. Unable to convert.");
            }
            // Safe to parse because CheckContent allows digits only, so h ranges 0..99999.
            int h = int.Parse(c5x); // last must be convert from char to int

            // Example: "0 12000 00345" gives "12" + "345" + "0" = "123450".
            if ((c5.EndsWith("000") || c5.EndsWith("100") || c5.EndsWith("200")) && h <= 999)
            {
                code += c5.Substring(0, 2);
                code += c5x.Substring(2, 3);
                code += c5[2].ToString();
            }
            else if (c5.EndsWith("00") && h <= 99)
            {
                // Example: "0 12300 00045" gives "123" + "45" + "3" = "123453".
                code += c5.Substring(0, 3);
                code += c5x.Substring(3, 2);
                code += "3";
            }
            else if (c5.EndsWith("0") && h <= 9)
            {
                // Example: "0 12340 00005" gives "1234" + "5" + "4" = "123454".
                code += c5.Substring(0, 4);
                code += c5x[4].ToString();
                code += "4";
            }
            else if (!(c5.EndsWith("0")) && h <= 9 && h >= 5)
            {
                // The last digit is the product digit itself, 5–9, which keeps it apart from the
                // 0–4 markers of the cases above.
                code += c5;
                code += c5x[4].ToString();
            }
            else
            {
                // Any other UPC-A cannot be shortened, and the call throws.
                throw new InvalidProgramException("UPC-E can not encode string \"" + content + "\", code with length = 12 (UPC-A) is not valid for convert to UPC-E. Unable to convert.");
            }
            return code;
        }
    }
}
