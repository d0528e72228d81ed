using System;
using System.Collections.Generic;
using System.Linq;

namespace Velmetia.ELROLIA.AIDCCodes
{
    /// <summary>
    /// Jednající parametry pro kreslení konkrétního kódu.
    /// </summary>
    public class CodeSetting
    {
        /// <summary>
        /// Konstuktor
        /// </summary>
        public CodeSetting()
        {
            this.LabelVisible = null;
            // AcceptValues is virtual and runs from the base constructor, before any derived
            // constructor body. An override must not rely on fields that the derived constructor
            // sets.
            this.AcceptValues();
        }
        /// <summary>
        /// Konstruktor, načte nastavení z textu (rozeznává mimo jiné klíč Label).
        /// </summary>
        /// <param name="text"></param>
        public CodeSetting(string text)
            : this()
        {
            // LabelVisible stays null unless the key is present, so CurrentLabelVisible defaults
            // to true. AcceptValues runs twice on this path: once in this() and again after
            // LoadSetting.
            var list = CodeSetting.CodeSettingTextParseToList(text);
            bool b;
            if (CodeSettingTryGet(list, NAME_LABEL_VISIBLE, out b)) this.LabelVisible = b;
            this.LoadSetting(list);
            this.AcceptValues();
        }
        /// <summary>
        /// Metoda načítající z textu hodnoty pro daný kód (pouze specifické).
        /// </summary>
        /// <param name="list"></param>
        protected virtual void LoadSetting(List<KeyValuePair<string, string>> list)
        { }
        /// <summary>
        /// Metoda se volá vždy před budoucím kreslením. Prostor pro kontrolu a akceptaci atributů specifického kódu.
        /// </summary>
        public virtual void AcceptValues()
        { }
        /// <summary>
        /// Povolení kreslení labelu.
        /// </summary>
        public bool? LabelVisible { get; set; }
        /// <summary>
        /// Je právě nyní požadováno kreslení labelu?
        /// </summary>
        public bool CurrentLabelVisible { get { return this.LabelVisible.HasValue ? this.LabelVisible.Value : true; } }




        #region Privátní pomocná obsluha
        /// <summary>
        /// Texty pro name/value pair obecného kódu.
        /// </summary>
        protected const string NAME_LABEL_VISIBLE = "Label";

        /// <summary>
        /// Defaultní text = "Label=yes"
        /// </summary>
        public static string DefaultCodeSetting { get { return "Label=yes"; } }
        /// <summary>
        /// Metoda rozpozná a vrátí do List<> jednotlivé členy textu zadaného textu v atributu CodeText. Klíče i hodnoty jsou přitom trimovány.
        /// </summary>
        public static List<KeyValuePair<string, string>> CodeSettingTextParseToList(string text)
        {
            var list = new List<KeyValuePair<string, string>>();
            if (!String.IsNullOrEmpty(text))
            {
                // Items are split on ';' with no quoting, so a value can never contain ';', even
                // inside quotes.
                var cells = text.Split(';');
                foreach (var cell in cells)
                {
                    var val = cell.Trim();
                    if (!String.IsNullOrEmpty(val))
                    {
                        // Only the first '=' splits. "Label=a=b" gives key "Label" and value
                        // "a=b".
                        int separatorIndex = val.IndexOf('=');
                        if (separatorIndex >= 0)
                        {   // Klíč a Hodnota:
                            string key = (separatorIndex == 0 ? "" : val.Substring(0, separatorIndex));
                            string value = (separatorIndex == val.Length - 1 ? "" : val.Substring(separatorIndex + 1));
                            list.Add(new KeyValuePair<string, string>(key.Trim(), value.Trim()));
                        }
                        else
                        {   // pouze klíč
                            // A bare key is stored with a null value. The bool overload reads a
                            // null value as true, while an empty value after '=' reads as false.
                            list.Add(new KeyValuePair<string, string>(val, null));
                        }
                    }
                }
            }
            return list;
        }
        /// <summary>
        /// Metoda vrací true, pokud je daný klíč obsažen v dané listu
        /// </summary>
        /// <param name="list"></param>
        /// <param name="key"></param>
        /// <returns></returns>
        public static bool CodeSettingContainsKey(List<KeyValuePair<string, string>> list, string key)
        {
            // Key matching ignores case, so "label" and "LABEL" both match NAME_LABEL_VISIBLE.
            var ss = list.Where(k => String.Equals(k.Key, key, StringComparison.InvariantCultureIgnoreCase)).ToList();
            return ss.Count > 0;
        }
        /// <summary>
        /// Metoda se pokusí najít daný klíč v daném listu a pokud jej najde, načte jeho textovou hodnotu do out value, a vrací true.
        /// Pokud daný klíč nikde v daném listu nenajde, pak out value  = null a vrací false.
        /// </summary>
        /// <param name="list"></param>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public static bool CodeSettingTryGet(List<KeyValuePair<string, string>> list, string key, out string value)
        {
            value = null;
            var pairs = list.Where(k => String.Equals(k.Key, key, StringComparison.InvariantCultureIgnoreCase)).ToList();
            if (pairs.Count == 0) return false;
            // If a key appears several times, the first occurrence wins and later ones are
            // ignored.
            value = pairs[0].Value;
            return true;
        }
        /// <summary>
        /// Metoda se pokusí najít daný klíč v daném listu a pokud jej najde, načte jeho hodnotu do out value, a vrací true.
        /// Pokud daný klíč nikde v daném listu nenajde, pak out value  = 0 a vrací false.
        /// Pokud daný klíč je nalezen, ale hodnota věci není číslem, pak také vrací false.
        /// </summary>
        /// <param name="list"></param>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public static bool CodeSettingTryGet(List<KeyValuePair<string, string>> list, string key, out int value)
        {
            value = 0;
            string valueText = null;
            if (!CodeSettingTryGet(list, key, out valueText)) return false;
            if (String.IsNullOrEmpty(valueText)) return false;
            // The parse uses the current culture. Quotes are stripped first, so "\"12\"" gives 12.
            return int.TryParse(CodeSettingValueStripQuot(valueText), out value);
        }
        /// <summary>
        /// Metoda se pokusí najít daný klíč v daném listu a pokud jej najde, načte jeho hodnotu do out value, a vrací true.
        /// Pokud daný klíč nikde v daném listu nenajde, pak out value  = 0 a vrací false.
        /// Pokud daný klíč je nalezen, ale hodnota věci není číslem s desetinou tečkou, pak také vrací false.
        /// Desetinná čárka ',' je brána jako tečka '.'
        /// </summary>
        /// <param name="list"></param>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public static bool CodeSettingTryGet(List<KeyValuePair<string, string>> list, string key, out decimal value)
        {
            value = 0M;
            string valueText = null;
            if (!CodeSettingTryGet(list, key, out valueText)) return false;
            if (String.IsNullOrEmpty(valueText)) return false;
            // Formát s desetinnou tečkou za každou cenu:
            System.Globalization.NumberStyles styles = System.Globalization.NumberStyles.Number;
            System.Globalization.NumberFormatInfo format = new System.Globalization.NumberFormatInfo() { NumberDecimalSeparator = "." };
            // Every comma becomes a decimal point. "1,5" parses as 1.5, but "1,234.5" becomes
            // "1.234.5" and fails. The value is then parsed with the invariant-style format
            // regardless of the current culture.
            valueText = valueText.Replace(",", ".");       // Pokud v textu je podstrčena desetinná čárka nějakým člověkem místo desetinné tečky, pak usínááme prostě , převedeme na .
            return decimal.TryParse(CodeSettingValueStripQuot(valueText), styles, format, out value);
        }
        /// <summary>
        /// Metoda se pokusí najít daný klíč v daném listu a pokud jej najde, načte jeho hodnotu do out value, a vrací true.
        /// Pokud daný klíč nikde v daném listu nenajde, pak out value  = false a vrací false.
        /// Pokud daný klíč je nalezen, je vrácen true.
        /// Pokud je nalezen bez hodnoty (pouze klíč), pak je do out vrácen true.
        /// Pokud je nalezen s prázdnou hodnotou, pak je do out vrácen false.
        /// Pokud je nalezen s hodnotou ze seznamu hodnot true ("1", "a", "ano", "y", "yes", "da", "ja", "oui", "true"), je vrácen do out true, jinak false.
        /// </summary>
        /// <param name="list"></param>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public static bool CodeSettingTryGet(List<KeyValuePair<string, string>> list, string key, out bool value)
        {
            value = false;
            string valueText = null;
            if (!CodeSettingTryGet(list, key, out valueText)) return false;
            if (valueText == null)                              // Pokud je z metody načten OK, a jako hodnota je považánout NULL, pak se jedná o flag sám o sobě, který je pokládám za TRUE
            {
                value = true;
                return true;
            }
            // Return true means the key was found, not that the value is true. "Label=no" returns
            // true with value false.
            if (valueText.Trim() == "")                         // Prázdná hodnota => FALSE
            {
                value = false;
                return true;
            }
            // Nenulová hodnota, zahodím úvodní uvozovky a dám do lower case:
            valueText = CodeSettingValueStripQuot(valueText).ToLower();
            // Zajímá nás pouze pevný seznam hodnot True, vše ostatní je bráno jako False:
            value = ((valueText == "1") || (valueText == "a") || (valueText == "ano") || (valueText == "y") || (valueText == "yes") || (valueText == "da") || (valueText == "ja") || (valueText == "oui") || (valueText == "true"));
            return true;
        }

        /// <summary>
        /// Metoda zahodí úvodní a závěrečné znaky uvozovek pokud je najde, jinak vrací text beze změny.
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        public static string CodeSettingValueStripQuot(string text)
        {
            // Quotes are removed only as a matching pair at both ends. A lone "\"" of length 1, or
            // text quoted on one side only, is returned unchanged.
            if (text.Length >= 2 && text.StartsWith("\"") && text.EndsWith("\"")) return text.Substring(1, text.Length - 2);
            return text;
        }
        #endregion
    }
}
