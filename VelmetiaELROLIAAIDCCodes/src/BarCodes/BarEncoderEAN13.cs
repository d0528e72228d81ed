using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "EAN13", generující binární kód pro barcode typu EAN13.
    /// <para/>
    /// Podporuje:
    /// číslice:
    /// =12 => automaticky dopočítávalí check digit,
    /// =13 => ponechá je nedotčena,
    /// Supplementary code: 2-5 číslic, odděleno znakem '+' a od původního datového prostoru.
    /// English only.
    /// </summary>
    internal class BarEncoderEAN13 : EanBase, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { PATT_EAN13 }; } }


        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // The EAN-13 pattern table must be prepared before GetPattern is called in Encode.
            this.PreparePatternTables(new string[] { PATT_EAN13 });
            return GetEanCodeTable(true, true, true, true, true);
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
            // Accepts 12 or 13 data digits; a supplement is separated by '+'.
            this.CheckContent(content, BarEncoderEAN13.PATT_EAN13, new int[] { 12, 13 });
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

            int count = newContent.Length;
            // With 12 digits the check digit is computed and appended. With 13 digits the last
            // digit is kept as given.
            if (count == 12)
            {
                newContent += this.GetCheckDigitEan(newContent, 12); // Pokud mám 12 znaků, na konec jednu přidám, tím bude mít dalších 13
            }
            count = newContent.Length;
            // Any length other than 13 after that step is rejected.
            if (count != 13)
            {
                throw new InvalidProgramException("EAN13 can not encode string \"" + newContent + "\", length must be 13 characters.");
            }

            // The first digit gets no bars of its own. It selects the pattern of sets for digits
            // 2–7 and is printed left of the symbol at x -7.
            char iFrist = newContent[0];

            // label:
            if (this.DrawLabel)
            {
                this.AddCharToLabel(iFrist, -7, 7, 26, 8);
            }

            this.AddCodeToBuffer("["); // left space

            // The pattern holds one set letter for each of the six left-half digits, read as
            // pattern[i - 1].
            string pattern = this.GetPattern(PATT_EAN13, iFrist);
            for (int i = 1; i < 7; i++)
            {
                char c = newContent[i];
                string par = pattern[i - 1].ToString();

                // The buffer key is the digit followed by its set letter, so the table must
                // contain every digit/letter pair the pattern can produce.
                this.AddCodeToBuffer(c + par); // první ze dvojice = ze vstupu, druhý = z patternu
                // label:
                if (this.DrawLabel)
                {
                    this.AddCharToLabel(c, 26, 8);
                }
            }
            // The middle separator sits between digit 7 and digit 8.
            this.AddCodeToBuffer("|"); // middle space
            for (int i = 7; i < 13; i++)
            {
                char c = newContent[i];
                // The right half always uses set "c", whatever the first digit is.
                this.AddCodeToBuffer(c + "c");
                // label:
                if (this.DrawLabel)
                {
                    this.AddCharToLabel(c, 26, 8);
                }
            }
            this.AddCodeToBuffer("]"); // right space


            // dále přidáme supplement code (2-5 znaků) + label:
            this.EncodeSupplement(supplementCode, codeType);

            // With a label the bars stop at height 26, leaving room for the digits at y 26 with
            // height 8.
            int dataHeight = DrawLabel ? 26 : 30;
            // Two of the margins are 7 here against 4 in EAN8 and UPC-A; the leading digit is
            // drawn at x -7, outside the bars.
            CreateMatrixFromBuffer(content, codeType, 30, 7, 4, 7, 4,
                                   (x, y, c) => this.CodeCharConvertor(x, y, dataHeight, c));
        }
    }
}
