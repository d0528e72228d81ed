using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using System.Text;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Definice pro Short Payment Descriptor (SPD), tj. QR platbu dle standardu České bankovní asociace (ČBA).
    /// Konkrétní tvar je <see cref="QrMessageCzBankSpdComplete"/>, zde jsou definovány společné položky.
    /// <para/>
    /// Kód začíná textem "SPD*1.0*", následují dvojice "KLÍČ:hodnota*".
    /// Znak * v hodnotách se nahrazuje za "%2A", znaky konce řádku se odstraní.
    /// Pokud se používá CRC32, pak se atributy řadí a kontrolní součet se přidává jako atribut "CRC32".
    /// </summary>
    public class QrMessageCzBankSpdCommon : QrMessage, IQrMessageFormats
    {
        #region Data

        /// <summary>
        /// These four backing fields feed _SAccountCreateIBAN. Each setter rebuilds AccountIBAN
        /// from all four.
        /// </summary>
        private string _SAccountPrefix;
        private string _SAccountNumber;
        private string _SBankCode;
        private string _SCountryCode;

        /// <summary>
        /// Použité klíče a jejich hodnoty
        /// </summary>
        protected Dictionary<string, SpdKeyValue> KeyUsedDict;

        #endregion

        #region Public properties
        /// <summary>
        /// Číslo účtu ve formátu IBAN, na který má být odeslána platba.
        /// Pole ACC je <b>povinné</b>, maximálně 46 znaků.
        /// </summary>
        public string AccountIBAN { get; set; }
        /// <summary>
        /// Alternativní účty ve formátu IBAN.
        /// Pole ACC-ALT je <b>volitelné</b>, každý účet má maximálně 46 znaků, v kódu se oddělují čárkou.
        /// </summary>
        public string[] AlterAccountsIBAN { get; set; }
        /// <summary>
        /// Částka, tj. decimal, ale v kódu má použít tečku: "20.55". Pole AM je <b>volitelné</b>.
        /// </summary>
        public decimal? Amount { get; set; }
        /// <summary>
        /// Kód měny. Pole CC je <b>volitelné</b>, maximálně 3 znaky.
        /// </summary>
        public string CurrencyCode { get; set; }
        /// <summary>
        /// Datum splatnosti, v kódu ve formátu <c>yyyyMMdd</c>, tzn. 20260307 odpovídá datu splatnosti 7.3.2026.
        /// Pole DT je <b>volitelné</b>.
        /// </summary>
        public DateTime? DueDate { get; set; }
        /// <summary>
        /// Variabilní symbol, maximálně 10 číslic.
        /// Pole X-VS je <b>volitelné</b>, povoleny jsou pouze číslice (0-9).
        /// </summary>
        public string VariableSymbol { get; set; }
        /// <summary>
        /// Specifický symbol, maximálně 10 číslic.
        /// Pole X-SS je <b>volitelné</b>, povoleny jsou pouze číslice (0-9).
        /// </summary>
        public string SpecificSymbol { get; set; }
        /// <summary>
        /// Konstantní symbol, maximálně 10 číslic.
        /// Pole X-KS je <b>volitelné</b>, povoleny jsou pouze číslice (0-9).
        /// </summary>
        public string ConstantSymbol { get; set; }
        /// <summary>
        /// Zpráva pro příjemce, maximálně 60 znaků.
        /// Pole MSG je <b>volitelné</b>.
        /// </summary>
        public string Message { get; set; }
        /// <summary>
        /// Další atributy (klíč a hodnota), které se přidají do kódu.
        /// </summary>
        public List<KeyValuePair<string, string>> SpecificAttribute { get; set; }

        /// <summary>
        /// Get informace, zda do výstupního kódu je nutné zahrnout kontrolní součet CRC32
        /// </summary>
        public bool UseCrc32 { get; set; }

        #region Deprecated

        /// <summary>
        /// V současnosti se používá spíše ACC. Platné pouze na území ČR
        /// </summary>
        public string SAccountPrefix
        {
            get => _SAccountPrefix;
            set
            {
                _SAccountPrefix = value;
                // Every assignment retries building the IBAN. AccountIBAN is replaced only once
                // the parts are complete, so a partial set keeps the previous value, and a
                // complete set overwrites any IBAN assigned directly.
                _SAccountCreateIBAN();
            }
        }
        /// <summary>
        /// V současnosti se používá spíše ACC. Platné pouze na území ČR
        /// </summary>
        public string SAccountNumber
        {
            get => _SAccountNumber;
            set
            {
                _SAccountNumber = value;
                _SAccountCreateIBAN();
            }
        }
        /// <summary>
        /// V současnosti se používá spíše ACC. Platné pouze na území ČR
        /// </summary>
        public string SBankCode
        {
            get => _SBankCode;
            set
            {
                _SBankCode = value;
                _SAccountCreateIBAN();
            }
        }
        /// <summary>
        /// V současnosti se používá spíše ACC. Platné pouze na území ČR
        /// </summary>
        public string SCountryCode
        {
            get => _SCountryCode;
            set
            {
                _SCountryCode = value;
                _SAccountCreateIBAN();
            }
        }

        /// <summary>
        /// Metoda pro zpracování a naplnění <see cref="AccountIBAN"/>.
        /// </summary>
        private void _SAccountCreateIBAN()
        {
            // An empty country falls back to CZ. CreateIBANFormat applies the same fallback after
            // filtering.
            string countryCode = !string.IsNullOrEmpty(this._SCountryCode) ? this._SCountryCode : "CZ";
            string iban = QrMessageCzBankSpdCommon.CreateIBANFormat(countryCode, this._SAccountPrefix, this._SAccountNumber, this._SBankCode);
            // Null means the parts are not usable yet: the number or bank code is missing, or the
            // country is not two letters.
            if (iban != null)
                this.AccountIBAN = iban;
        }

        #endregion

        /// <summary>
        /// Vrací text Qr Kódu
        /// </summary>
        public override string QrContent
        {
            // Every read rebuilds the whole code. It throws FormatException when ACC is missing or
            // a key repeats.
            get => this._GetQrMessage();
        }

        #endregion
        #region Tvorba obsahu zprávy a přidávání atributů

        /// <summary>
        /// Tvorba celé zprávy
        /// </summary>
        private string _GetQrMessage()
        {
            // A fresh dictionary per build keeps keys from an earlier read from being reported as
            // duplicates.
            this.KeyUsedDict = new Dictionary<string, SpdKeyValue>();

            // Standard keys go in before SpecificAttribute. A custom attribute that reuses a
            // standard key therefore throws as a duplicate instead of overriding it.
            this.AddSpdKeyValues();
            this.AddSpecificAttributes();

            string messageString = this.GetSpdMessage();
            return messageString;
        }

        /// <summary>
        /// Přidá všechny Klíč-Hodnota dvojice <see cref="SpdKeyValue"/> z informací, které nesou položky z úrovně <see cref="QrMessageCzBankSpdCommon"/>.
        /// <para/>
        /// Pozor! Pokud je přidána hodnota, která má <paramref name="isLiable"/> = true, tak pak není hodnota vyplněna, 
        /// dojde pak k vyhození exception!
        /// </summary>
        protected virtual void AddSpdKeyValues()
        {
            this.AddToCode("ACC", this.AccountIBAN,          46, true);                // Tohle je jediná položka, která je povinná - takže pokud neexistuje účet, pak je to exception!
            this.AddToCode("ACC-ALT", this.AlterAccountsIBAN, 46, ",", false);         // Volitelná položka
            // Amount goes through the decimal overload, so 20.5 is written as "20.50", always with
            // a dot.
            this.AddToCode("AM", this.Amount, false);
            this.AddToCode("CC", this.CurrencyCode,     3, false);
            // DueDate is written as yyyyMMdd, and the time of day is ignored.
            this.AddToCode("DT", this.DueDate, false);
            this.AddToCode("MSG", this.Message,        60, false);
            this.AddToCode("X-VS", this.VariableSymbol, 10, "0123456789", false);
            this.AddToCode("X-SS", this.SpecificSymbol, 10, "0123456789", false);
            this.AddToCode("X-KS", this.ConstantSymbol, 10, "0123456789", false);
        }
        /// <summary>
        /// Přidá všechny Klíč-Hodnota dvojice <see cref="SpdKeyValue"/> z informací, které nesou položky z <see cref="SpecificAttribute"/>.
        /// </summary>
        protected void AddSpecificAttributes()
        {
            if (this.SpecificAttribute != null)
            {
                // Custom attributes get no length limit and no character filter. Only '*' and line
                // breaks are handled, by ToMsgValue.
                foreach (var pair in this.SpecificAttribute)
                    this.AddToCode(pair.Key, pair.Value, null, false);
            }
        }
        /// <summary>
        /// Metoda vrací textový řetězec, ve kterém je Navržený SPD kód
        /// </summary>
        /// <returns></returns>
        protected virtual string GetSpdMessage()
        {
            // The header ends with '*', as does every FormattedKeyValue.
            string code = "SPD*1.0*";

            var attributeList = this.PrepareAttributeList();
            foreach (var attribute in attributeList)
                code += attribute.FormattedKeyValue;

            // The CRC covers the header and all attributes in sorted order, including the last
            // '*'. It is appended as the final attribute and is not sorted with the rest.
            if (this.UseCrc32)
                code += this.GetCrc32(code);

            // Drops the one trailing '*', so "SPD*1.0*ACC:X*AM:20.50*" becomes
            // "SPD*1.0*ACC:X*AM:20.50".
            code = code.Substring(0, code.Length - 1);

            return code;
        }
        /// <summary>
        /// Metoda, která na základě generovaného textového řetězce <paramref name="message"/> spočítá <see cref="Crc32"/> a vygeneruje textový řetězec, 
        /// který <see cref="GetSpdMessage"/> přidá na konec kódu.
        /// </summary>
        /// <param name="message"></param>
        /// <returns></returns>
        protected string GetCrc32(string message)
        {
            // The checksum runs over the UTF-8 bytes. It is printed as eight uppercase hex digits
            // with leading zeros, so 0x1A2B becomes "00001A2B".
            uint crc32 = AlgorithmCrc32.Compute(Encoding.UTF8.GetBytes(message));
            string result = "CRC32:" + crc32.ToString("X8").ToUpper() + "*";
            return result;
        }

        /// <summary>
        /// Připraví list uložených atributů, které se pak zapracují do SPD kódu. 
        /// </summary>
        protected List<SpdKeyValue> PrepareAttributeList()
        {
            // Without CRC the order is whatever KeyUsedDict.Values yields. With CRC the list is
            // sorted by the full "KEY:value*" text, so the checksum input has a fixed order.
            var attributeList = this.KeyUsedDict.Values.ToList();
            if (this.UseCrc32)
                attributeList.Sort(SpdKeyValue.CompareByKeyValue);             // Nesortuje se ve verzi bez CRC!
            return attributeList;
        }


        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="number"></param>
        /// <param name="isLiable"></param>
        protected void AddToCode(string key, int? number, bool isLiable)
        {
            string value = "";
            // RepeatPeriod arrives here. Null gives an empty value, which is skipped unless the
            // key is mandatory.
            if (number.HasValue) value = number.Value.ToString().Trim();
            this.AddToCode(key, value, null, isLiable);
        }
        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="number"></param>
        /// <param name="isLiable"></param>
        protected void AddToCode(string key, decimal? number, bool isLiable)
        {
            string value = "";
            // The format keeps at least one integer digit and exactly two decimals. A decimal
            // comma from the culture is turned into a dot.
            if (number.HasValue) value = number.Value.ToString("########0.00").Trim().Replace(",", ".");
            this.AddToCode(key, value, null, isLiable);
        }
        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="date"></param>
        /// <param name="isLiable"></param>
        protected void AddToCode(string key, DateTime? date, bool isLiable)
        {
            string value = "";
            if (date.HasValue) value = date.Value.ToString("yyyyMMdd");
            this.AddToCode(key, value, null, isLiable);
        }
        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="values"></param>
        /// <param name="maxLength"></param>
        /// <param name="delimiter"></param>
        /// <param name="isLiable"></param>
        protected void AddToCode(string key, string[] values, int? maxLength, string delimiter, bool isLiable)
        {
            string value = "";
            // Items are joined with the delimiter and the leading delimiter is cut off, so
            // {"A","B"} with "," gives "A,B". Each item is checked against maxLength.
            if (values != null)
            {
                foreach (string item in values)
                {
                    CheckMaxLength(key, item, maxLength);
                    value += delimiter + item;
                }
                if (value.Length >= delimiter.Length)
                    value = value.Substring(delimiter.Length);
            }
            this.AddToCode(key, value, null, isLiable);
        }
        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="text"></param>
        /// <param name="maxLength"></param>
        /// <param name="isLiable"></param>
        protected void AddToCode(string key, string text, int? maxLength, bool isLiable)
        {
            this.AddToCode(key, text, maxLength, null, isLiable);
        }
        /// <summary>
        /// Provede kontrolu, konverzi a přidání do this.KeyUsedDict
        /// </summary>
        /// <param name="key"></param>
        /// <param name="text"></param>
        /// <param name="maxLength"></param>
        /// <param name="enabledChars"></param>
        /// <param name="isLiable"></param>
        /// <exception cref="InvalidProgramException"></exception>
        /// <exception cref="FormatException"></exception>
        protected void AddToCode(string key, string text, int? maxLength, string enabledChars, bool isLiable)
        {
            // An empty key means a calling error, hence InvalidProgramException rather than
            // FormatException.
            if (string.IsNullOrEmpty(key)) throw new InvalidProgramException($"Klíč pro metodu {nameof(this.AddToCode)}() je prázdný.");

            if (string.IsNullOrEmpty(text))
            {   // Prázdná hodnota je chybou jen tehdy, pokud isLiable = true. Jinak se hodnota jen nepřidá.
                if (isLiable) throw new FormatException($"Klíč {key} je povinný, jeho hodnota není vyplněna.");
                return;
            }

            // Each key may appear once per build. A second use throws FormatException.
            if (this.KeyUsedDict.ContainsKey(key)) throw new FormatException($"Klíč {key} je použit více než jedenkrát.");

            string newText = text;
            // Filtering runs before escaping, so enabledChars sees the raw text.
            if (enabledChars != null) newText = KeepOnlyChars(newText, enabledChars);
            CheckMaxLength(key, newText, maxLength);

            newText = ToMsgValue(newText);

            // The value is trimmed after escaping and line-break removal.
            this.KeyUsedDict.Add(key, new SpdKeyValue(key, newText.Trim()));
        }

        /// <summary>
        /// Provede kontrolu maximální délky textu
        /// </summary>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <param name="maxLength"></param>
        /// <exception cref="FormatException"></exception>
        protected static void CheckMaxLength(string key, string value, int? maxLength)
        {
            // Length is measured after trimming, so surrounding spaces do not count toward the
            // limit.
            if (maxLength.HasValue && value != null && value.Trim().Length > maxLength.Value)
                throw new FormatException($"Hodnota pro klíč {key} je delší, než je povoleno: \"{value}\", délka={value.Length}, maximum={maxLength.Value}.");
        }

        /// <summary>
        /// Ve vstupní hodnotě převede "hvězdičku" na URLencode a odstraní znaky konce řádku.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        protected static string ToMsgValue(string value)
        {
            // '*' separates SPD fields, so inside a value it becomes "%2A": "a*b" gives "a%2Ab".
            // CR and LF are removed outright.
            string result = value
                .Replace("*", "%2A")
                .Replace("\r", "")
                .Replace("\n", "");
            return result;
        }
        #endregion
        #region Statické metody pro výpočet IBAN

        /// <summary>
        /// Metoda vrací IBAN sestavený z kódu země <paramref name="countryCode"/>,
        /// předčíslí účtu <paramref name="accountPrefix"/>, čísla účtu <paramref name="accountNumber"/>
        /// a kódu banky <paramref name="bankCode"/>. Pokud z nich IBAN sestavit nelze, vrací null.
        /// </summary>
        /// <param name="countryCode"></param>
        /// <param name="accountPrefix"></param>
        /// <param name="accountNumber"></param>
        /// <param name="bankCode"></param>
        /// <returns></returns>
        public static string CreateIBANFormat(string countryCode, string accountPrefix, string accountNumber, string bankCode)
        {
            const string enabledChars = "0123456789";
            const string enabledCountries = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
            // Only uppercase A–Z are kept, so an empty or lowercase country code falls back to CZ.
            countryCode = KeepOnlyChars(countryCode, enabledCountries);
            if (countryCode == "") countryCode = "CZ";
            accountPrefix = KeepOnlyChars(accountPrefix, enabledChars);
            accountNumber = KeepOnlyChars(accountNumber, enabledChars);
            bankCode = KeepOnlyChars(bankCode, enabledChars);

            // The country must be exactly two letters, and both the number and the bank code need
            // at least one digit. Otherwise the result is null.
            if (countryCode.Length != 2 || accountNumber == "" || bankCode == "")
                return null;

            // Fields are padded to 4, 6 and 10 digits. Longer input keeps only its rightmost
            // digits.
            bankCode = PadLeftTo(bankCode, 4, '0');
            accountPrefix = PadLeftTo(accountPrefix, 6, '0');
            accountNumber = PadLeftTo(accountNumber, 10, '0');

            // Kontrolní číslice: za BBAN se připojí číselný kód země a "00", kontrolní číslo je 98 - (výsledek mod 97).
            string bban = bankCode + accountPrefix + accountNumber +
                GetIBanCountryNum(countryCode[0]) + GetIBanCountryNum(countryCode[1]) + "00";

            // The number has 26 digits: 20 from the BBAN, four for the letters and "00". Decimal
            // holds 28 significant digits, while long would overflow.
            if (!decimal.TryParse(bban, out var number))
                return null;
            // For CZ the letters give "1235", so the number is the BBAN followed by "123500". 98
            // minus the remainder lies between 2 and 98 and is padded to two digits.
            int resultNum = (int)Math.Round(98 - (number % 97), 0);
            string resultNumStr = PadLeftTo(resultNum.ToString(), 2, '0');

            // Layout is country, two check digits, then the 20-digit BBAN, which makes 24
            // characters for CZ.
            string iban = countryCode + resultNumStr + bankCode + accountPrefix + accountNumber;

            return iban;
        }
        /// <summary>
        /// Return string, where a text is filled by special char to require a length.
        /// Např. text "1232" pro délku 10 a znak '0' vrátí "0000001232"; delší text se zkrátí zleva.
        /// </summary>
        /// <param name="text"></param>
        /// <param name="length"></param>
        /// <param name="padChar"></param>
        /// <returns></returns>
        private static string PadLeftTo(string text, int length, char padChar)
        {
            int len = text.Length;
            if (len == length) return text;
            if (len < length) return text.PadLeft(length, padChar);
            return text.Substring(len - length);
        }
        /// <summary>
        /// Metoda dle písmene vrací textový řetězec, který převede na číslo.
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        private static string GetIBanCountryNum(char code)
        {
            // Letters map as in the IBAN check, always to two digits: 'A' (65) becomes 10 and 'Z'
            // (90) becomes 35.
            return ((byte)code - 55).ToString();
        }
        #endregion

        /// <summary>
        /// Pomocná třída držící jeden konkrétní záznam Klíč-Hodnota
        /// </summary>
        protected class SpdKeyValue
        {
            /// <summary>
            /// Konstruktor pro daný klíč a value
            /// </summary>
            /// <param name="key"></param>
            /// <param name="value"></param>
            internal SpdKeyValue(string key, string value)
            {
                // Fixed after construction. Value arrives already filtered, escaped and trimmed by
                // AddToCode.
                this.Key = key;
                this.Value = value;
            }

            /// <summary>
            /// Textová definice dat
            /// </summary>
            /// <returns></returns>
            public override string ToString()
            {
                return this.FormattedKeyValue;
            }

            /// <summary>
            /// Klíč
            /// </summary>
            public string Key { get; private set; }
            /// <summary>
            /// Hodnota
            /// </summary>
            public string Value { get; private set; }
            /// <summary>
            /// Formátovaný dvojice
            /// </summary>
            public string FormattedKeyValue => this.Key + ":" + this.Value + "*";

            /// <summary>
            /// Porovnání dvou záznamů dle Klíč-Hodnota
            /// </summary>
            /// <param name="a"></param>
            /// <param name="b"></param>
            /// <returns></returns>
            public static int CompareByKeyValue(SpdKeyValue a, SpdKeyValue b)
            {
                // Compares the full "KEY:value*" strings ordinally, independent of culture.
                return string.CompareOrdinal(a.FormattedKeyValue, b.FormattedKeyValue);
            }
        }
    }
}
