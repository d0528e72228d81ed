using System;
using System.Linq;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Definice souhrnného typu Qr zprávy pro generování QR kódu a zobrazení v dialogu.
    /// Toto je abstraktní třída, konkrétní Qr zprávy pochází z ní.
    /// </summary>
    public abstract class QrMessage : IQrMessageFormats
    {
        /// <summary>
        /// Vrací string, pokrývající text pro generátor QR kódu.
        /// </summary>
        public abstract string QrContent { get; }

        /// <summary>
        /// Explicit implementation forwards to the abstract property, so callers going through
        /// IQrMessageFormats get the same text the subclass builds.
        /// </summary>
        string IQrMessageFormats.QrContent
        {
            get { return this.QrContent; }
        }

        /// <summary>
        /// Vrací string, obsahující text obsahu ("value"), pokrývající text pro generátor QR kódu.
        /// </summary>
        /// <returns>Vrací string obsahující text obsahu ("value")</returns>
        public override string ToString()
        {
            // Returns the generated code text. For payment messages this rebuilds the code on
            // every call, so it can throw FormatException.
            return this.QrContent;
        }

        #region Pomocné metody, které mohou být/jsou k dispozici pro potomky

        /// <summary>
        /// Return text with remove specified character.
        /// </summary>
        /// <param name="text">Specified text.</param>
        /// <param name="removeChars">Characters to remove from text.</param>
        /// <returns>Return text with removed chars.</returns>
        protected static string RemoveChars(string text, string removeChars)
        {
            // A null text gives an empty string. Characters listed in removeChars are dropped and
            // the rest keep their order, so "a:b;c" with ":;" gives "abc".
            if (text == null)
                return "";

            string result = "";
            foreach (char checkChar in text)
            {
                if (removeChars.IndexOf(checkChar) < 0)
                    result += checkChar.ToString();
            }

            return result;
        }

        /// <summary>
        /// Return text with replaced characters.
        /// </summary>
        /// <param name="text">Specified text.</param>
        /// <param name="originalChars">Original characters.</param>
        /// <param name="replaceChars">Replace characters.</param>
        /// <returns>Return text with replaced chars.</returns>
        protected static string ReplaceChars(string text, string originalChars, string replaceChars)
        {
            if (text == null)
                return "";

            string result = "";
            foreach (char checkChar in text)
            {
                // Each character of originalChars maps to the one at the same index in
                // replaceChars. If replaceChars is shorter, the unmatched characters are dropped:
                // "a-b_c" with "-_" and "." gives "a.bc".
                int position = originalChars.IndexOf(checkChar);
                if (position < 0)
                    result += checkChar.ToString();
                else if (position >= 0 && position < replaceChars.Length)
                    result += replaceChars[position].ToString();
            }

            return result;
        }

        /// <summary>
        /// Return text with keep only special chars, all other are removed.
        /// </summary>
        /// <param name="text">Specified text.</param>
        /// <param name="enabledChars">Only chars to keep (all other specified text chars will be removed).</param>
        /// <returns>Return text with keeped only additional chars.</returns>
        protected static string KeepOnlyChars(string text, string enabledChars)
        {
            if (text == null)
                return "";

            string result = "";
            foreach (char checkChar in text)
            {
                // A null text gives an empty string. Only listed characters survive, so "+420 777"
                // with digits gives "420777".
                if (enabledChars.IndexOf(checkChar) >= 0)
                    result += checkChar.ToString();
            }

            return result;
        }

        /// <summary>
        /// Vrací dané číslo jako string, ale takový, aby jde o validní číslo v syntaxi anglického systému: tedy 1234567890.1234567890
        /// a nikoli pomocí desetinné čárky.
        /// </summary>
        /// <param name="number"></param>
        /// <param name="decimalPoints"></param>
        /// <returns></returns>
        protected static string NumToString(decimal number, int decimalPoints)
        {
            // The trailing 0 keeps at least one integer digit, so 0.4 with zero decimals gives
            // "0".
            string format = "################0";
            if (decimalPoints > 0)
                format += ".".PadRight(decimalPoints + 1, '0');
            // Math.Round on decimal uses banker's rounding: 2.5 with zero decimals gives 2, and
            // 3.5 gives 4.
            decimal round = Math.Round(number, decimalPoints);

            string result = round.ToString(format);
            // The culture may use a comma as the decimal separator. The format has no grouping, so
            // any comma here is the decimal one and becomes a dot.
            result = result.Replace(",", ".");

            return result;
        }

        #endregion
    }
}
