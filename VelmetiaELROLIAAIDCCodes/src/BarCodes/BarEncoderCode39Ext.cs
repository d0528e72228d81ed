using System;
using System.Collections.Generic;
using System.Linq;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Instancovaný <see cref="BarEncoderCode39"/> pro typy kódu Code39Ext
    /// </summary>
    internal class BarEncoderCode39Ext : BarEncoderCode39, Common.IEncoderEngine
    {
        /// <summary>
        /// Typy kódu, které implementuje tato instance
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Code39Ext" }; } }
        /// <summary>
        /// Metoda která vrací instanci obsahující kompletní sadu kódů s jejich náhradami pro daný typ kodování.
        /// Použije se pro naplnění property <see cref="BarEncoderCommon{SettingType, TextAlignType}.CodeTable"/>
        /// </summary>
        /// <returns></returns>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // The base table must already hold '$', '%', '/', '+' and the letters A to Z, because
            // every replacement below is built from their patterns. A missing key throws
            // KeyNotFoundException.
            var codeTable = base.CreateCodeTable();
            // Extended entries are stored under ExtendCode keys, so '$' and its extended form
            // '«$»' can coexist. Adding the same character twice throws ArgumentException from
            // Dictionary.Add.
            CreateCodeTableAddOne(codeTable, Convert.ToChar(0).ToString(), "%U");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(1).ToString(), "$A");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(2).ToString(), "$B");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(3).ToString(), "$C");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(4).ToString(), "$D");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(5).ToString(), "$E");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(6).ToString(), "$F");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(7).ToString(), "$G");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(8).ToString(), "$H");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(9).ToString(), "$I");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(10).ToString(), "$J");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(11).ToString(), "$K");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(12).ToString(), "$L");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(13).ToString(), "$M");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(14).ToString(), "$N");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(15).ToString(), "$O");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(16).ToString(), "$P");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(17).ToString(), "$Q");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(18).ToString(), "$R");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(19).ToString(), "$S");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(20).ToString(), "$T");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(21).ToString(), "$U");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(22).ToString(), "$V");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(23).ToString(), "$W");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(24).ToString(), "$X");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(25).ToString(), "$Y");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(26).ToString(), "$Z");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(27).ToString(), "%A");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(28).ToString(), "%B");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(29).ToString(), "%C");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(30).ToString(), "%D");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(31).ToString(), "%E");
            // '-', '.', space and the digits have no entry here. Encode finds them under their
            // plain key in the base table, so they never need a two-symbol replacement.
            CreateCodeTableAddOne(codeTable, "!", "/A");
            CreateCodeTableAddOne(codeTable, "\"", "/B");
            CreateCodeTableAddOne(codeTable, "#", "/C");
            CreateCodeTableAddOne(codeTable, "$", "/D");
            CreateCodeTableAddOne(codeTable, "%", "/E");
            CreateCodeTableAddOne(codeTable, "&", "/F");
            CreateCodeTableAddOne(codeTable, "'", "/G");
            CreateCodeTableAddOne(codeTable, "(", "/H");
            CreateCodeTableAddOne(codeTable, ")", "/I");
            CreateCodeTableAddOne(codeTable, "*", "/J");
            CreateCodeTableAddOne(codeTable, "+", "/K");
            CreateCodeTableAddOne(codeTable, ",", "/L");
            CreateCodeTableAddOne(codeTable, "/", "/O");
            CreateCodeTableAddOne(codeTable, ":", "/Z");
            CreateCodeTableAddOne(codeTable, ";", "%F");
            CreateCodeTableAddOne(codeTable, "<", "%G");
            CreateCodeTableAddOne(codeTable, "=", "%H");
            CreateCodeTableAddOne(codeTable, ">", "%I");
            CreateCodeTableAddOne(codeTable, "?", "%J");
            CreateCodeTableAddOne(codeTable, "[", "%K");
            CreateCodeTableAddOne(codeTable, "\\", "%L");
            CreateCodeTableAddOne(codeTable, "]", "%M");
            CreateCodeTableAddOne(codeTable, "^", "%N");
            CreateCodeTableAddOne(codeTable, "_", "%O");
            CreateCodeTableAddOne(codeTable, "{", "%P");
            CreateCodeTableAddOne(codeTable, "|", "%Q");
            CreateCodeTableAddOne(codeTable, "}", "%R");
            CreateCodeTableAddOne(codeTable, "~", "%S");
            CreateCodeTableAddOne(codeTable, "`", "%W");
            CreateCodeTableAddOne(codeTable, "@", "%V");
            CreateCodeTableAddOne(codeTable, "a", "+A");
            CreateCodeTableAddOne(codeTable, "b", "+B");
            CreateCodeTableAddOne(codeTable, "c", "+C");
            CreateCodeTableAddOne(codeTable, "d", "+D");
            CreateCodeTableAddOne(codeTable, "e", "+E");
            CreateCodeTableAddOne(codeTable, "f", "+F");
            CreateCodeTableAddOne(codeTable, "g", "+G");
            CreateCodeTableAddOne(codeTable, "h", "+H");
            CreateCodeTableAddOne(codeTable, "i", "+I");
            CreateCodeTableAddOne(codeTable, "j", "+J");
            CreateCodeTableAddOne(codeTable, "k", "+K");
            CreateCodeTableAddOne(codeTable, "l", "+L");
            CreateCodeTableAddOne(codeTable, "m", "+M");
            CreateCodeTableAddOne(codeTable, "n", "+N");
            CreateCodeTableAddOne(codeTable, "o", "+O");
            CreateCodeTableAddOne(codeTable, "p", "+P");
            CreateCodeTableAddOne(codeTable, "q", "+Q");
            CreateCodeTableAddOne(codeTable, "r", "+R");
            CreateCodeTableAddOne(codeTable, "s", "+S");
            CreateCodeTableAddOne(codeTable, "t", "+T");
            CreateCodeTableAddOne(codeTable, "u", "+U");
            CreateCodeTableAddOne(codeTable, "v", "+V");
            CreateCodeTableAddOne(codeTable, "w", "+W");
            CreateCodeTableAddOne(codeTable, "x", "+X");
            CreateCodeTableAddOne(codeTable, "y", "+Y");
            CreateCodeTableAddOne(codeTable, "z", "+Z");
            CreateCodeTableAddOne(codeTable, Convert.ToChar(127).ToString(), "%T");
            return codeTable;
        }
        /// <summary>
        /// Do tabulku kódů <paramref name="codeTable"/> přidá položku <paramref name="code"/> jako klíč, která bude představovat kód pro <paramref name="replacement"/>.
        /// Klíč <paramref name="code"/> je doplněn metodou <see cref="ExtendCode(string)"/>.
        /// </summary>
        /// <param name="codeTable"></param>
        /// <param name="code">Znak rozšířeného Code39 (např: "a"). Nemusí jít o rozšířený znak, pro který se v <see cref="CreateCodeTable"/> volá tato metoda.</param>
        /// <param name="replacement">Náhrada v podobě bází v rámci běžného Code39 (např: "$D")</param>
        protected void CreateCodeTableAddOne(Dictionary<string, string> codeTable, string code, string replacement)
        {
            // The pattern is the base patterns of each replacement character joined by a single
            // "0" gap. For example, "+A" becomes pattern('+') + "0" + pattern('A').
            string text = "";
            string rep = replacement;
            int i = 0;
            int ln = rep.Length;
            while (i < ln)
            {
                char c = rep[i];
                // Each pass prepends "0", so the result starts with one extra gap.
                text += "0" + codeTable[c.ToString()];
                i++;
            }
            // Substring(1) drops that leading gap, leaving the same inter-symbol spacing that
            // Encode inserts between characters. The replacement must not be empty, or
            // Substring(1) throws.
            codeTable.Add(ExtendCode(code), text.Substring(1));
        }
        /// <summary>
        /// Obalí daný kód požadovanými tagy 
        /// </summary>
        /// <param name="code">kód, např: "a"</param>
        /// <returns>upravený kód, např: "«a»"</returns>
        protected string ExtendCode(string code)
        {
            // The '«' and '»' wrapping only has to keep extended keys distinct from
            // single-character base keys. A key is never decoded back.
            return "«" + code + "»";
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
                throw new InvalidProgramException("Code39Ext can not encode empty string.");
            // '×' is the start and stop character that Encode adds around the content. Letting it
            // through would put a delimiter inside the data.
            if (content.Contains("×"))
                throw new InvalidProgramException("Code39Ext can not encode string \"" + content + "\", character '×' is not allowed.");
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
            string cd = content;
            // The content is wrapped in the start and stop symbol, so "ab" is encoded as the five
            // symbols ×, a, b, ×.
            cd = "×" + cd + "×";
            int l = cd.Length;
            for (int i = 0; i < l; i++)
            {
                char c = cd[i];
                string strCode = c.ToString();
                // The extended key is tried first, so a character with an extended entry uses its
                // two-symbol pattern. Only characters missing there fall back to the plain
                // one-symbol pattern of the base table.
                if (CodeTable.ContainsKey(ExtendCode(strCode)))
                    strCode = ExtendCode(strCode);
                // This catches anything outside the table, such as characters above 127 other than
                // '×'.
                if (!CodeTable.ContainsKey(strCode))
                    throw new InvalidProgramException("Code39Ext can not encode string \"" + content + "\", character '" + c.ToString() + "' is not allowed.");
                AddCodeToBuffer(strCode);
                bool isFirst = (i == 0);
                bool isLast = (i == l - 1);
                // Only content characters get a label position; the delimiters at both ends get
                // none. The label shows the original character, not its two-symbol replacement.
                if (DrawLabel && !isFirst && !isLast)
                    AddCharToLabel(c, 30, 6);
                // A narrow "0" gap separates symbols, but nothing is added after the stop symbol.
                if (!isLast)
                    AddDataToBuffer("0");
            }
            // The bottom margin grows from 4 to 6 when a label line is drawn under the bars.
            int textMarginBottom = DrawLabel ? 6 : 4;
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, textMarginBottom);
        }
    }
}
