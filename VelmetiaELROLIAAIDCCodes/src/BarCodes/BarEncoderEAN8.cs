using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "EAN8", generující binární kód pro barcode typu EAN8.
    /// <para/>
    /// Podporuje:
    /// číslice:
    /// =7 => automaticky dopočítávalí check digit,
    /// =8 => ponechá je nedotčena,
    /// Supplementary code: 2-5 číslic, odděleno znakem '+' a od původního datového prostoru.
    /// English only.
    /// </summary>
    internal class BarEncoderEAN8 : EanBase, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "EAN8" }; } }

        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Unlike EAN13, no pattern table is prepared, because every digit uses a fixed set.
            return GetEanCodeTable(true, false, true, true, true);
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
            // Accepts 7 or 8 data digits plus an optional '+' supplement.
            this.CheckContent(content, "EAN8", new int[] { 7, 8 });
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
            // With 7 digits the check digit is computed and appended. With 8 digits the last digit
            // is kept as given.
            if (length == 7)
            {
                newContent += this.GetCheckDigitEan(newContent, 7); // Pokud mám 7 znaků, na konec jednu přidám, tím bude mít dalších 8
            }
            length = newContent.Length;
            if(length != 8)
            {
                throw new InvalidProgramException("EAN8 can not encode string \"" + newContent + "\", length must be 8 characters.");
            }

            //// DATA:
            this.AddCodeToBuffer("["); // left space
            // The left four digits always use set "a".
            for (int i = 0; i < 4; i++)
            {
                char c = newContent[i];
                this.AddCodeToBuffer(c + "a");
                // label:
                if (this.DrawLabel)
                {
                    this.AddCharToLabel(c, 26, 8);
                }
            }
            this.AddCodeToBuffer("|"); // middle space
            // The right four digits always use set "c", after the middle separator.
            for (int i = 4; i < 8; i++)
            {
                char c = newContent[i];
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

            // Height 26 with a label leaves room for the digits at y 26.
            int dataHeight = DrawLabel ? 26 : 30;
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, 4,
                                   (x, y, c) => this.CodeCharConvertor(x, y, dataHeight, c));
        }
    }
}
