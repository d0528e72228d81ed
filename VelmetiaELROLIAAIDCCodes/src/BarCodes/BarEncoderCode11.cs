using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "Code11", generující binární kód pro barcode typu Code11.
    /// <para/>
    /// Podporuje:
    /// číslice, s volitelným znakem '-' (pomlčka) jako oddělovačem.
    /// English only.
    /// <para/>
    /// Pro definici doporučené informační šířky (některé tiskárny musí měnit šířku z důvodu svého rozlišení)
    /// je určen regulární výraz pro text v <see cref="CodeSetting"/><para/>
    /// Pro "Code11"<para/>
    /// {WidthX:1.4}
    /// </summary>
    internal class BarEncoderCode11 : BarEncoderCommonS, IEncoderEngine
    {
        /// <summary>
        /// Oddělovač startu a stopu ve vlastním kódu na druhé straně než je pomlčka
        /// </summary>
        protected const string CODE_MARGIN = "$";

        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Code11" }; } }

        /// <summary>
        /// Defaultní nastavení pro Code11. Obsahuje v sobě zda se přidá check digit nebo ne.
        /// </summary>
        protected override string DefaultCodeSetting { get { return BarCodeSetting.DefaultCodeSettingWithCheckDigit; } }

        /// <summary>
        /// Tato metoda může naplnit řady v Dictionary <see cref="Common.CodeEncoderBase{KodObsahu,ObsahKoduMatice}.CodeTable"/> pokud v ní nejsou zadané hodnoty.
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // "$" is only the start/stop symbol. CheckContent rejects it in the data, so it can
            // appear only as the margin.
            Dictionary<string, string> ct = new Dictionary<string, string>();
            ct.Add("0", "101011");
            ct.Add("1", "1101011");
            ct.Add("2", "1001011");
            ct.Add("3", "1100101");
            ct.Add("4", "1011011");
            ct.Add("5", "1101101");
            ct.Add("6", "1001101");
            ct.Add("7", "1010011");
            ct.Add("8", "1101001");
            ct.Add("9", "110101");
            ct.Add("-", "101101");
            ct.Add("$", "1011001");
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
            // Empty input is rejected, so AdjustCode always has at least one character to weigh.
            if (string.IsNullOrEmpty(content)) { throw new InvalidProgramException("Code11 can not encode empty string."); }

            // Excluding "$" keeps the margin symbol from appearing inside the data.
            if (!BarEncoderCommon<string, string>.ContainOnly(content, "0123456789-"))
            {
                throw new InvalidProgramException("Code11 can not encode string \"" + content + "\", contain invalid character (only numeric and '-' are supported).");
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
            // Check digits are appended before the margins are added, so they sit inside the start
            // and stop symbols.
            string code = AdjustCode(content);

            code = BarEncoderCode11.CODE_MARGIN + code + BarEncoderCode11.CODE_MARGIN;
            int length = code.Length;
            for (int i = 0; i < length; i++)
            {
                char c = code[i];
                AddCodeToBuffer(c.ToString());
                bool start = i == 0;
                bool stop = i == (length - 1);
                // The start/stop symbols are not labelled, but any added check digits are.
                if (DrawLabel && !start && !stop)
                {
                    AddCharToLabel(c, 30, 6);
                }

                // A "0" gap follows every character except the stop symbol.
                if (!stop)
                {
                    AddDataToBuffer("0");
                }
            }

            int dataHeight = DrawLabel ? 6 : 4;
            // The original content is passed here, without margins or check digits.
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, dataHeight);
        }

        /// <summary>
        /// Metoda vraci upraveny kod
        /// </summary>
        private string AdjustCode(string content)
        {
            string code = content;
            // The first check digit uses weights 1..10. A second one is added only when the code,
            // including the first check digit, reaches 10 characters; it uses weights 1..9 and is
            // computed over that longer code.
            if (this.CodeSetting.CurrentAddCheckDigit)
            {
                Dictionary<char, int> dictionary = new Dictionary<char, int> ();
                dictionary.Add('0', 0);
                dictionary.Add('1', 1);
                dictionary.Add('2', 2);
                dictionary.Add('3', 3);
                dictionary.Add('4', 4);
                dictionary.Add('5', 5);
                dictionary.Add('6', 6);
                dictionary.Add('7', 7);
                dictionary.Add('8', 8);
                dictionary.Add('9', 9);
                dictionary.Add('-', 10);

                // Example: "123" gives 3*1 + 2*2 + 1*3 = 10, and 10 % 11 = 10, so the code becomes
                // "123-". That is under 10 characters, so no second digit is added.
                code += _GetCheckSum(code, dictionary, 1, 10);

                if (code.Length >= 10)
                {
                    code += _GetCheckSum(code, dictionary, 1, 9);
                }
            }
            return code;
        }

        private static string _GetCheckSum(string code, Dictionary<char, int> values, int weightMin, int weightMax)
        {
            int weight = 0;
            int k = weightMin;
            string upper = code;
            for (int i = upper.Length - 1; i >= 0; i--)
            {
                char c = upper[i];
                // '-' counts as 10. Any character outside the dictionary throws
                // KeyNotFoundException, which CheckContent prevents.
                int num2 = values[c];
                weight += num2 * k;
                // Weights run from the rightmost character and wrap from weightMax back to
                // weightMin.
                k = (k >= weightMax) ? weightMin : (++k);
            }
            weight %= 11;
            // Remainder 10 cannot be a single digit, so it is written as '-'.
            if (weight == 10)
            {
                return "-";
            }
            return weight.ToString();
        }
    }
}
