/*
 * Encodes text as Code 128 bar patterns (automatic mode, fixed sets A, B or C, and a GS1 variant)
 * and hands them to the base class to draw. The symbol table is built lazily: each symbol is
 * registered once per set under its key text and once by its numeric value. Encode first rewrites
 * the text by expanding «...» control codes and padding it for set C. It then walks the text and
 * asks GetEncodeInfo which set and key to use next, inserting a start or switch symbol whenever
 * the set changes. Finally it appends the weighted mod-103 check symbol, the stop and end
 * patterns, and the optional label. The Keys list and the lazily built tables are instance state,
 * so one instance should not run two encodes at once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using System.Collections;
using Velmetia.ELROLIA.AIDCCodes.Common;
using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using CodeType = System.String;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Bar code engine for code types Code128, Code128A, Code128B, Code128C and GS1 Code128
    /// </summary>
    internal class BarEncoderCode128 : BarEncoderCommonS, IEncoderEngine
    {
        /// <summary>
        /// Keys for non-data symbols are longer than two characters, so they never match the one-
        /// or two-character slices taken from the input and can only be looked up by name.
        /// </summary>
        protected const string CODE_A = "CODE_A";
        protected const string CODE_B = "CODE_B";
        protected const string CODE_C = "CODE_C";
        protected const string START_A = "START_A";
        protected const string START_B = "START_B";
        protected const string START_C = "START_C";
        protected const string STOP = "STOP";
        protected const string END = "END";
        protected const string SHIFT = "SHIFT";
        /// <summary>
        /// These single characters stand for FNC1 to FNC4 in the text being encoded; AdjustCode
        /// produces them from «n» or «FNCn» control codes.
        /// </summary>
        protected const string FNC1 = "È";
        protected const string FNC2 = "É";
        protected const string FNC3 = "Ê";
        protected const string FNC4 = "Ë";
        /// <summary>
        /// CONTROL_START and CONTROL_STOP delimit a control code in user content, for example «1»
        /// or «FNC1».
        /// </summary>
        protected const string CONTROL_START = "«";
        protected const string CONTROL_STOP = "»";

        /// <summary>
        /// Keys are recorded in the same order as the patterns sent to the buffer, and the list is
        /// recreated at the start of each Encode. The entry for the check symbol is null because
        /// that symbol is looked up by value, not by key.
        /// </summary>
        protected List<Code128Key> Keys;

        /// <summary>
        /// "Code128" and "__GS1Code128" choose sets automatically, while the A, B and C variants
        /// force one set; GetCodeSet makes the same mapping.
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes
        {
            get { return new CodeType[] { "Code128",
                "Code128A", "Code128B", "Code128C", "__GS1Code128" }; }
        }
        /// <summary>
        /// Uses the default setting with control codes enabled, so «...» sequences are converted
        /// unless a setting turns them off.
        /// </summary>
        protected override string DefaultCodeSetting
        {
            get { return BarCodeSetting.DefaultCodeSettingWithControlEnabled; }
        }
        protected override Dictionary<string, string> CreateCodeTable()
        {
            Dictionary<string, string> codeTable = new Dictionary<string, string>();

            //  Visible symbols:
            //  ================
            //  FNC 1 - È / FNC1
            //  FNC 2 - É / FNC2
            //  FNC 3 - Ê / FNC3
            //  FNC 4 - Ë / FNC4

            return codeTable;
        }

        /// <summary>
        /// Each row registers one symbol under its set A key, set B key and set C key, and all
        /// three keys share one Code128Item. Values 0 to 105 also go into Code128Items, so
        /// AddItemForCheckDigit can find a symbol by number. Keys must be unique within each set,
        /// because Dictionary.Add throws on a duplicate.
        /// </summary>
        protected virtual void CreateCode128Table()
        {
            // All codes are in align with ASCII
            //
            //  CODE 128
            //  http://en.wikipedia.org/wiki/Code_128
            //
            //  Symbol    SetA    SetB    SetC    Pattern        Value
            //  --------+-------+-------+-------+--------------+------
            AddCode128ToCodeTable(" ", " ", "00", "11011001100", 0);
            // From value 0 to 63, sets A and B share the same printable character and set C uses
            // the two-digit string of the value, so "07" in set C is value 7.
            AddCode128ToCodeTable("!", "!", "01", "11001101100", 1);
            AddCode128ToCodeTable("\"", "\"", "02", "11001100110", 2);
            AddCode128ToCodeTable("#", "#", "03", "10010011000", 3);
            AddCode128ToCodeTable("$", "$", "04", "10010001100", 4);
            AddCode128ToCodeTable("%", "%", "05", "10001001100", 5);
            AddCode128ToCodeTable("&", "&", "06", "10011001000", 6);
            AddCode128ToCodeTable("'", "'", "07", "10011000100", 7);
            AddCode128ToCodeTable("(", "(", "08", "10001100100", 8);
            AddCode128ToCodeTable(")", ")", "09", "11001001000", 9);
            AddCode128ToCodeTable("*", "*", "10", "11001000100", 10);
            AddCode128ToCodeTable("+", "+", "11", "11000100100", 11);
            AddCode128ToCodeTable(",", ",", "12", "10110011100", 12);
            AddCode128ToCodeTable("-", "-", "13", "10011011100", 13);
            AddCode128ToCodeTable(".", ".", "14", "10011001110", 14);
            AddCode128ToCodeTable("/", "/", "15", "10111001100", 15);
            AddCode128ToCodeTable("0", "0", "16", "10011101100", 16);
            AddCode128ToCodeTable("1", "1", "17", "10011100110", 17);
            AddCode128ToCodeTable("2", "2", "18", "11001110010", 18);
            AddCode128ToCodeTable("3", "3", "19", "11001011100", 19);
            AddCode128ToCodeTable("4", "4", "20", "11001001110", 20);
            AddCode128ToCodeTable("5", "5", "21", "11011100100", 21);
            AddCode128ToCodeTable("6", "6", "22", "11001110100", 22);
            AddCode128ToCodeTable("7", "7", "23", "11101101110", 23);
            AddCode128ToCodeTable("8", "8", "24", "11101001100", 24);
            AddCode128ToCodeTable("9", "9", "25", "11100101100", 25);
            AddCode128ToCodeTable(":", ":", "26", "11100100110", 26);
            AddCode128ToCodeTable(";", ";", "27", "11101100100", 27);
            AddCode128ToCodeTable("<", "<", "28", "11100110100", 28);
            AddCode128ToCodeTable("=", "=", "29", "11100110010", 29);
            AddCode128ToCodeTable(">", ">", "30", "11011011000", 30);
            AddCode128ToCodeTable("?", "?", "31", "11011000110", 31);
            AddCode128ToCodeTable("@", "@", "32", "11000110110", 32);
            AddCode128ToCodeTable("A", "A", "33", "10100011000", 33);
            AddCode128ToCodeTable("B", "B", "34", "10001011000", 34);
            AddCode128ToCodeTable("C", "C", "35", "10001000110", 35);
            AddCode128ToCodeTable("D", "D", "36", "10110001000", 36);
            AddCode128ToCodeTable("E", "E", "37", "10001101000", 37);
            AddCode128ToCodeTable("F", "F", "38", "10001100010", 38);
            AddCode128ToCodeTable("G", "G", "39", "11010001000", 39);
            AddCode128ToCodeTable("H", "H", "40", "11000101000", 40);
            AddCode128ToCodeTable("I", "I", "41", "11000100010", 41);
            AddCode128ToCodeTable("J", "J", "42", "10110111000", 42);
            AddCode128ToCodeTable("K", "K", "43", "10110001110", 43);
            AddCode128ToCodeTable("L", "L", "44", "10001101110", 44);
            AddCode128ToCodeTable("M", "M", "45", "10111011000", 45);
            AddCode128ToCodeTable("N", "N", "46", "10111000110", 46);
            AddCode128ToCodeTable("O", "O", "47", "10001110110", 47);
            AddCode128ToCodeTable("P", "P", "48", "11101110110", 48);
            AddCode128ToCodeTable("Q", "Q", "49", "11010001110", 49);
            AddCode128ToCodeTable("R", "R", "50", "11000101110", 50);
            AddCode128ToCodeTable("S", "S", "51", "11011101000", 51);
            AddCode128ToCodeTable("T", "T", "52", "11011100010", 52);
            AddCode128ToCodeTable("U", "U", "53", "11011101110", 53);
            AddCode128ToCodeTable("V", "V", "54", "11101011000", 54);
            AddCode128ToCodeTable("W", "W", "55", "11101000110", 55);
            AddCode128ToCodeTable("X", "X", "56", "11100010110", 56);
            AddCode128ToCodeTable("Y", "Y", "57", "11101101000", 57);
            AddCode128ToCodeTable("Z", "Z", "58", "11101100010", 58);
            AddCode128ToCodeTable("[", "[", "59", "11100011010", 59);
            AddCode128ToCodeTable(@"\", @"\", "60", "11101111010", 60);
            AddCode128ToCodeTable("]", "]", "61", "11001000010", 61);
            AddCode128ToCodeTable("^", "^", "62", "11110001010", 62);
            AddCode128ToCodeTable("_", "_", "63", "10100110000", 63);
            // From value 64 on, set A holds control characters starting with NUL while set B holds
            // lowercase letters, so "a" exists only in set B and a control character only in set
            // A.
            AddCode128ToCodeTable("\0", "`", "64", "10100001100", 64);
            AddCode128ToCodeTable(Convert.ToChar(0x01).ToString(), "a", "65", "10010110000", 65);
            AddCode128ToCodeTable(Convert.ToChar(0x02).ToString(), "b", "66", "10010000110", 66);
            AddCode128ToCodeTable(Convert.ToChar(0x03).ToString(), "c", "67", "10000101100", 67);
            AddCode128ToCodeTable(Convert.ToChar(0x04).ToString(), "d", "68", "10000100110", 68);
            AddCode128ToCodeTable(Convert.ToChar(0x05).ToString(), "e", "69", "10110010000", 69);
            AddCode128ToCodeTable(Convert.ToChar(0x06).ToString(), "f", "70", "10110000100", 70);
            AddCode128ToCodeTable(Convert.ToChar(0x07).ToString(), "g", "71", "10011010000", 71);
            AddCode128ToCodeTable(Convert.ToChar(0x08).ToString(), "h", "72", "10011000010", 72);
            AddCode128ToCodeTable(Convert.ToChar(0x09).ToString(), "i", "73", "10000110100", 73);
            AddCode128ToCodeTable(Convert.ToChar(0x0A).ToString(), "j", "74", "10000110010", 74);
            AddCode128ToCodeTable(Convert.ToChar(0x0B).ToString(), "k", "75", "11000010010", 75);
            AddCode128ToCodeTable(Convert.ToChar(0x0C).ToString(), "l", "76", "11001010000", 76);
            AddCode128ToCodeTable(Convert.ToChar(0x0D).ToString(), "m", "77", "11110111010", 77);
            AddCode128ToCodeTable(Convert.ToChar(0x0E).ToString(), "n", "78", "11000010100", 78);
            AddCode128ToCodeTable(Convert.ToChar(0x0F).ToString(), "o", "79", "10001111010", 79);
            AddCode128ToCodeTable(Convert.ToChar(0x10).ToString(), "p", "80", "10100111100", 80);
            AddCode128ToCodeTable(Convert.ToChar(0x11).ToString(), "q", "81", "10010111100", 81);
            AddCode128ToCodeTable(Convert.ToChar(0x12).ToString(), "r", "82", "10010011110", 82);
            AddCode128ToCodeTable(Convert.ToChar(0x13).ToString(), "s", "83", "10111100100", 83);
            AddCode128ToCodeTable(Convert.ToChar(0x14).ToString(), "t", "84", "10011110100", 84);
            AddCode128ToCodeTable(Convert.ToChar(0x15).ToString(), "u", "85", "10011110010", 85);
            AddCode128ToCodeTable(Convert.ToChar(0x16).ToString(), "v", "86", "11110100100", 86);
            AddCode128ToCodeTable(Convert.ToChar(0x17).ToString(), "w", "87", "11110010100", 87);
            AddCode128ToCodeTable(Convert.ToChar(0x18).ToString(), "x", "88", "11110010010", 88);
            AddCode128ToCodeTable(Convert.ToChar(0x19).ToString(), "y", "89", "11011011110", 89);
            AddCode128ToCodeTable(Convert.ToChar(0x1A).ToString(), "z", "90", "11011110110", 90);
            AddCode128ToCodeTable(Convert.ToChar(0x1B).ToString(), "{", "91", "11110110110", 91);
            AddCode128ToCodeTable(Convert.ToChar(0x1C).ToString(), "|", "92", "10101111000", 92);
            AddCode128ToCodeTable(Convert.ToChar(0x1D).ToString(), "}", "93", "10100011110", 93);
            AddCode128ToCodeTable(Convert.ToChar(0x1E).ToString(), "~", "94", "10001011110", 94);
            // Value 95 pairs control character 0x1F in set A with DEL (0x7F) in set B.
            AddCode128ToCodeTable(Convert.ToChar(0x1F).ToString(), Convert.ToChar(0x7F).ToString(), "95", "10111101000", 95);
            // FNC3 and FNC2 have the same value in sets A and B but have no set C key; in set C,
            // values 96 and 97 are reached only through the digit pairs "96" and "97".
            AddCode128ToCodeTable(FNC3, FNC3, "96", "10111100010", 96);
            AddCode128ToCodeTable(FNC2, FNC2, "97", "11110101000", 97);
            // SHIFT has a multi-character key, so the automatic encoder never picks it from the
            // input text.
            AddCode128ToCodeTable(SHIFT, SHIFT, "98", "11110100010", 98);
            AddCode128ToCodeTable(CODE_C, CODE_C, "99", "10111011110", 99);
            // Value 100 means a switch to set B when read in sets A and C, but FNC4 when read in
            // set B. CreateKeyForCode depends on this, because it looks up the switch key inside
            // the current set.
            AddCode128ToCodeTable(CODE_B, FNC4, CODE_B, "10111101110", 100);
            // Value 101 mirrors value 100: it is FNC4 in set A and the switch to set A in sets B
            // and C.
            AddCode128ToCodeTable(FNC4, CODE_A, CODE_A, "11101011110", 101);
            AddCode128ToCodeTable(FNC1, FNC1, FNC1, "11110101110", 102);
            // The start symbols are registered in every set, but CreateKeyForCode looks each one
            // up only in its own set, as when START_A is found under SetA.
            AddCode128ToCodeTable(START_A, START_A, START_A, "11010000100", 103);
            AddCode128ToCodeTable(START_B, START_B, START_B, "11010010000", 104);
            AddCode128ToCodeTable(START_C, START_C, START_C, "11010011100", 105);
            // Value -1 keeps STOP out of Code128Items, so a check number can never resolve to it.
            AddCode128ToCodeTable(STOP, STOP, STOP, "11000111010", -1); // Value is not defined
            // END is the two-module final bar that follows the stop pattern; like STOP, it is
            // registered in every set so that any current set can find it.
            AddCode128ToCodeTable(END, END, END, "11", -1); // Value is not defined
        }

        #region Code128Key

        /// <summary>
        /// Table key made of a set and the key text; two keys are equal when both parts match, so a
        /// new key can be built for each lookup.
        /// </summary>
        protected class Code128Key
        {
            public Code128Key(Code128Set codeSet, string codeKey)
            {
                _Init(codeSet, codeKey);
            }
            private void _Init(Code128Set codeSet, string codeKey)
            {
                CodeSet = codeSet;
                CodeKey = codeKey;
                // The hash is computed once and reused; a null codeKey throws here.
                _Hash = (codeSet.GetHashCode() ^ codeKey.GetHashCode());
            }
            public Code128Set CodeSet { get; private set; }
            public string CodeKey { get; private set; }
            public int KeyLength { get { return this.CodeKey.Length; } }
            private int _Hash;
            public override int GetHashCode() { return _Hash; }
            /// <summary>
            /// Equality matches GetHashCode: both compare the set and the key text, so Dictionary
            /// lookups work with freshly built keys.
            /// </summary>
            public override bool Equals(object obj)
            {
                var other = obj as Code128Key;
                if (other == null) return false;
                return (other.CodeSet == this.CodeSet && other.CodeKey == this.CodeKey);
            }

            public override string ToString() { return this.CodeSet.ToString() + ": " + this.CodeKey; }
        }

        /// <summary>
        /// One symbol: its bar and space pattern as a string of 1s and 0s, and its Code 128 value
        /// used in the checksum (-1 for STOP and END).
        /// </summary>
        protected class Code128Item
        {
            public Code128Item(string pattern, int value)
            {
                Pattern = pattern;
                Value = value;
            }
            public string Pattern { get; private set; }
            public int Value { get; private set; }
            public override string ToString() { return this.Pattern; }
        }

        /// <summary>
        /// None is used in two ways: in GetCodeSet it means automatic set choice, and in Encode it
        /// means no start symbol has been written yet.
        /// </summary>
        protected enum Code128Set
        {
            None = 0,
            SetA,
            SetB,
            SetC
        }

        #endregion

        #region CodeTable

        private Dictionary<Code128Key, Code128Item> _Code128Table;
        private Dictionary<int, Code128Item> _Code128Items;

        /// <summary>
        /// Both properties build both tables on first access, so whichever is read first prepares
        /// the other as well.
        /// </summary>
        protected Dictionary<Code128Key, Code128Item> Code128Table { get { if (this._Code128Table == null) this._Code128Prepare(); return this._Code128Table; } }
        protected Dictionary<int, Code128Item> Code128Items { get { if (this._Code128Items == null) this._Code128Prepare(); return this._Code128Items; } }
        /// <summary>
        /// Both dictionaries are created before CreateCode128Table runs, because
        /// AddCode128ToCodeTable writes to the fields directly. Going through the properties would
        /// start preparation again.
        /// </summary>
        protected void _Code128Prepare()
        {
            this._Code128Table = new Dictionary<Code128Key, Code128Item>();
            this._Code128Items = new Dictionary<int, Code128Item>();
            this.CreateCode128Table();
        }

        /// <summary>
        /// Shares one item among three set keys. For example, "A", "A" and "33" with value 33
        /// become (SetA,"A"), (SetB,"A") and (SetC,"33"), all pointing to the same item.
        /// </summary>
        protected void AddCode128ToCodeTable(string codeA, string codeB, string codeC, string pattern, int value)
        {
            Code128Item item = new Code128Item(pattern, value);
            _Code128Table.Add(GetCodeKeyA(codeA), item);
            _Code128Table.Add(GetCodeKeyB(codeB), item);
            _Code128Table.Add(GetCodeKeyC(codeC), item);
            // Negative values are skipped because Code128Items is used only to look up check
            // symbols by number.
            if (value >= 0) _Code128Items.Add(value, item);
        }

        /// <summary>
        /// Compares by exact string, so any other type name, or different casing, throws.
        /// </summary>
        protected static Code128Set GetCodeSet(CodeType codeType)
        {
            switch (codeType.ToString())
            {
                case "Code128": return Code128Set.None;
                case "Code128A": return Code128Set.SetA;
                case "Code128B": return Code128Set.SetB;
                case "Code128C": return Code128Set.SetC;
                // GS1 Code 128 uses the same automatic set choice as plain Code128; it differs
                // only in how AdjustCode treats control codes.
                case "__GS1Code128": return Code128Set.None;
                default: throw new InvalidProgramException("Code128Key: CodeSet can not be determined for CodeType = " + codeType.ToString());
            }
        }
        protected static Code128Key GetCodeKeyA(string code) { return GetCodeKey(Code128Set.SetA, code); }
        protected static Code128Key GetCodeKeyB(string code) { return GetCodeKey(Code128Set.SetB, code); }
        protected static Code128Key GetCodeKeyC(string code) { return GetCodeKey(Code128Set.SetC, code); }
        protected static Code128Key GetCodeKey(Code128Set codeSet, string codeKey) { return new Code128Key(codeSet, codeKey); }

        protected bool ContainsKey(Code128Set codeSet, string codeKey)
        {
            Code128Key key = new Code128Key(codeSet, codeKey);
            return this.ContainsKey(key);
        }
        protected bool ContainsKey(Code128Key key)
        {
            return this.Code128Table.ContainsKey(key);
        }


        /// <summary>
        /// Tries sets A, B and C in that order and returns the first match. A key found in more
        /// than one set is therefore reported as set A, as with "0", which is in both A and B.
        /// </summary>
        protected bool TryGetInfo(string codeKey, out KeyValuePair<Code128Key, Code128Item> value)
        {
            if (this.TryGetInfo(Code128Set.SetA, codeKey, out value)) return true;
            if (this.TryGetInfo(Code128Set.SetB, codeKey, out value)) return true;
            if (this.TryGetInfo(Code128Set.SetC, codeKey, out value)) return true;
            // On a miss, value is the default pair with a null key and item, so callers must check
            // the return value before using it.
            value = default(KeyValuePair<BarEncoderCode128.Code128Key, BarEncoderCode128.Code128Item>);
            return false;
        }
        protected bool TryGetInfo(Code128Set codeSet, string codeKey, out KeyValuePair<Code128Key, Code128Item> value)
        {
            Code128Key key = new Code128Key(codeSet, codeKey);
            return this.TryGetInfo(key, out value);
        }
        /// <summary>
        /// Returns the key that was passed in together with the item found, so the pair carries the
        /// requested set and not a stored copy.
        /// </summary>
        protected bool TryGetInfo(Code128Key key, out KeyValuePair<Code128Key, Code128Item> value)
        {
            Code128Item item;
            if (this.Code128Table.TryGetValue(key, out item))
            {
                value = new KeyValuePair<Code128Key, Code128Item>(key, item);
                return true;
            }
            value = default(KeyValuePair<BarEncoderCode128.Code128Key, BarEncoderCode128.Code128Item>);
            return false;
        }
        #endregion

        #region Checksum

        /// <summary>
        /// Weighted checksum: the first value added (the start symbol) and the second (the first
        /// data symbol) both get weight 1, and later values get weights 2, 3 and so on. For START_B
        /// (104), "A" (33) and "B" (34), the sum is 104*1 + 33*1 + 34*2 = 205, and 205 % 103 = 102.
        /// </summary>
        protected class Code128CheckSum
        {
            private int _Position;          // Pozice nově přidávaného prvku = 0, 1, 2, 3, ...
            private int _CheckSum;          // Průběžný součet, na konci hodnota CheckSum
            public Code128CheckSum()
            {
                _Position = 0;
                _CheckSum = 0;
            }
            public int CheckSum { get { return this._CheckSum; } }
            /// <summary>
            /// CheckNumber is always between 0 and 102, and each of those values has an entry in
            /// Code128Items.
            /// </summary>
            public int CheckNumber { get { return this._CheckSum % 103; } }
            public void Add(int value)
            {
                // Position 0 is raised to weight 1, so the start symbol and the first data symbol
                // share the same weight.
                int pos = (_Position == 0 ? 1 : _Position);
                _CheckSum += (value * pos);
                _Position++;
            }
        }

        #endregion

        /// <summary>
        /// Zkontroluj fyzický vstupní text v parametru <paramref name="content"/> před jeho enkodováním dle dodaného typu kódu v <paramref name="codeType"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        protected override void CheckContent(string content, CodeType codeType, object codeSetting)
        {
            // Null and empty text are rejected here, before GetEncodeInfo is reached, since the
            // encoding loop assumes at least one character.
            if (String.IsNullOrEmpty(content)) throw new InvalidProgramException("Code128 can not encode empty string.");
            // Checks the digit-only rule for Code128C before padding, using the base ContainOnly
            // test against "0123456789".
            if (codeType == "Code128C" && !ContainOnly(content, "0123456789")) throw new InvalidProgramException("Code128C can not encode string \"" + content + "\", only digits are allowed.");
        }
        /// <summary>
        /// Ze vstupního textu <paramref name="content"/> vytvoří vizuální podobu kódu.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        protected override void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            // Encodes into the base buffer in this order: start or switch symbols mixed with data
            // symbols, then the check symbol, STOP and END. Only the start, switch and data
            // symbols go into the checksum.
            this.Keys = new List<Code128Key>();

            // Code128:  http://en.wikipedia.org/wiki/Code_128
            Code128Set codeSet = GetCodeSet(codeType);              // None nebo A, B, C
            // Because currSet starts as None, the first sample always differs from it, so
            // StoreCodeSetToBuffer writes a START symbol before any data.
            Code128Set currSet = Code128Set.None;                   // Aktuálně generovaná sada pro jednotlivé znaky vstupního textu

            // Control-code expansion and set C padding happen here, so positions in the loop refer
            // to the adjusted text and not to content.
            string encodeText = AdjustCode(content, codeType);

            int length = encodeText.Length;
            Code128CheckSum checkSum = new Code128CheckSum();
            // pos advances by the key length of each sample: 1 for sets A and B, 2 for set C. The
            // loop ends exactly at length because set C samples are taken only when two characters
            // remain.
            for (int pos = 0; pos < length;)
            {
                var sample = GetEncodeInfo(encodeText, pos, codeSet, currSet);

                //  Pokud tento objekt pro vzorek ("687") požaduje vložení kódu CodeSet SetC ("11"),
                //  a přitom si aktuálně nejsme vědomi, že jsme v SetC (currSet neříká Set C),
                //  pak zajistím vložení tohoto přetrhového kódu (CODE_C) před přidáním aktuálního vzorku (07):
                if (sample.Key.CodeSet != currSet)
                    currSet = this.StoreCodeSetToBuffer(codeSet, currSet, sample.Key.CodeSet, pos, checkSum);

                StoreItemToBuffer(sample.Key, sample.Value, checkSum);
                // KeyLength comes from the key found in the table, which was built from a one- or
                // two-character slice of the text.
                pos += sample.Key.KeyLength;
            }

            // Store CheckDigit:
            //  Check Character (CheckDigit):
            //  A code 128 barcode must contain a check character before the stop pattern.
            //  The check character is the mod-103 remainder of the sum of the character values of the data characters and the start values.
            //  For example, for the Code Set A text "CODE 128": ("C"=35) + ("O"=47) + ("D"=36) + ("E"=37) + ("_"= 0) + ("1"=17) + ("2"=18) + ("8"=24)
            //                        + start value (103) = 35 * 1 + 47 * 2 + 36 * 3 + 37 * 4 + 0 * 5 + 17 * 6 + 18 * 7 + 24 * 8 + 103 = 733.
            //  733 / 103 = 7 remainder 12, corresponds to character "M" in code 128
            this.AddItemForCheckDigit(checkSum);

            // Unset Code128Set.None to real value:
            currSet = (currSet == Code128Set.None ? Code128Set.SetA : currSet);     // Podpora pro Code128

            // Store Stop / End:
            this.StoreItemToBuffer(currSet, STOP, null);
            // STOP and END are stored without a checksum, after the check symbol has been added
            // from the running sum. They are looked up in the final set, which exists for every
            // set because these keys are registered in all three.
            this.StoreItemToBuffer(currSet, END, null);

            // Pokud se kreslí lidsky čitelný text kódu, přidá se do popisku:
            if (DrawLabel) this.AddTextToLabel(content, 30, 6, 6, 6);
            // The label is drawn from the original content, not the adjusted text, and the bottom
            // margin grows from 4 to 6 when a label is present.
            int expandLabelBottom = (DrawLabel ? 6 : 4);

            // Vytvoříme Image z aktuálního bufferu:
            CreateMatrixFromBuffer(content, codeType, 30, 4, 4, 4, expandLabelBottom);
        }
        /// <summary>
        /// For __GS1Code128, control codes are converted when ControlEnabled is null or true. In
        /// every other case, including GS1 with ControlEnabled set to false, CurrentControlEnabled
        /// decides.
        /// </summary>
        private string AdjustCode(string content, CodeType codeType)
        {
            string result = content;

            //  Řídicí kódy «...» se převádějí na speciální znaky FNC1 až FNC4:
            //  -- pro __GS1Code128 vždy, pokud nejsou výslovně zakázány (CodeSetting.ControlEnabled == false),
            //  -- jinak podle CodeSetting.CurrentControlEnabled.
            bool controlEnabled = ((codeType == "__GS1Code128") && (this.CodeSetting.ControlEnabled == null || (this.CodeSetting.ControlEnabled.HasValue && this.CodeSetting.ControlEnabled.Value)))
                ? true
                : this.CodeSetting.CurrentControlEnabled;

            // Conversion happens before padding, so «FNC1» counts as one character when the length
            // is checked for set C.
            if (controlEnabled) result = this.ConvertControlCodes(result);

            int length = result.Length;

            // In Code128C there is needed to have even count of characters:
            if (codeType == "Code128C" && length % 2 != 0)
            {
                // A leading zero makes the digit count even so that set C can take pairs; for
                // example, "12345" becomes "012345" and is encoded as 01, 23, 45.
                result = "0" + result;
            }
            return result;
        }
        /// <summary>
        /// Each function accepts both a short form and a long form, so «1» and «FNC1» both become
        /// FNC1; unknown codes such as «5» remain as literal text.
        /// </summary>
        private string ConvertControlCodes(string code)
        {
            string result = code;
            result = this.ConvertControlCode(result, "1", FNC1);
            result = this.ConvertControlCode(result, "FNC1", FNC1);
            result = this.ConvertControlCode(result, "2", FNC2);
            result = this.ConvertControlCode(result, "FNC2", FNC2);
            result = this.ConvertControlCode(result, "3", FNC3);
            result = this.ConvertControlCode(result, "FNC3", FNC3);
            result = this.ConvertControlCode(result, "4", FNC4);
            result = this.ConvertControlCode(result, "FNC4", FNC4);
            return result;
        }
        private string ConvertControlCode(string code, string text, string key)
        {
            string find = CONTROL_START + text + CONTROL_STOP;
            // Replace changes every occurrence, so a control code repeated in the text is
            // converted each time.
            if (code.Contains(find))
                return code.Replace(find, key);
            return code;
        }

        /// <summary>
        /// Vrací informaci o na dané pozici <paramref name="i"/> textu <paramref name="code"/> obsazeném na dané pozici 
        /// (kombinace <paramref name="codeSet"/> = CodeSetA / CodeSetB / CodeSetC zadaná typem kódu a <paramref name="currSet"/> = aktuálně použitý set).
        /// </summary>
        /// <param name="code"></param>
        /// <param name="i"></param>
        /// <param name="codeSet"></param>
        /// <param name="currSet"></param>
        /// <returns></returns>
        protected KeyValuePair<Code128Key, Code128Item> GetEncodeInfo(string code, int i, Code128Set codeSet, Code128Set currSet)
        {
            // Returns the key (set and key text) and the symbol to encode at position i. Encode
            // compares the key's set with its current set to decide whether a switch is needed.
            var result = default(KeyValuePair<Code128Key, Code128Item>);
            int rest = code.Length - i;
            // Applies both to fixed and to automatic mode; Encode never calls this past the end.
            if (rest < 1) throw new InvalidProgramException("Code128: bad content length, the rest of text for processing is empty.");

            // pro pevně daný parametr codeSet (SetA, SetB, SetC):
            if (codeSet == Code128Set.SetA || codeSet == Code128Set.SetB || codeSet == Code128Set.SetC)
            {
                // In fixed mode, any character missing from the forced set throws, so Code128A
                // cannot encode lowercase letters and Code128B cannot encode control characters.
                if (codeSet == Code128Set.SetC && rest < 2) throw new InvalidProgramException("Code128C: bad content length, the rest of text for processing is smaller than 2 chars.");
                if (TryGetEncodeInfoForSet(code, i, codeSet, out result)) return result;
                throw new InvalidProgramException("Code128 (" + codeSet.ToString() + "): invalid content, text \"" + code.Substring(i) + "\" can not be processed.");
            }

            // pro codeSet == Code128Set.None pokračuji s plně automatickým režimem:

            // Máme dost znaků, a začínají 4 číslicemi za sebou, a nejsme v SetC?
            if (currSet != Code128Set.SetC && rest >= 4 && BarEncoderCommon<string, string>.ContainOnlyDigit(code.Substring(i, 4)))
            {
                // Na této pozici máme minimálně 4 číslice za sebou:
                // přepnutí do SetC stojí jeden znak navíc, ale dvojice číslic se pak kódují jedním znakem.
                if (TryGetEncodeInfoForSet(code, i, Code128Set.SetC, out result)) return result;
                // Four or more digits in a row start or continue set C even when another set is
                // current. For example, "A1234" becomes START_A, A, CODE_C, 12, 34: at position 1
                // the digits "1234" force set C, and at position 3 the current set C takes "34".
                throw new InvalidProgramException("Code128 (SetC): invalid program, numbers \"" + code.Substring(i, 2) + "\" can not be processed.");
            }

            // If the current set can encode the next character, it is kept, which avoids a switch
            // symbol.
            if (currSet == Code128Set.SetA || currSet == Code128Set.SetB || currSet == Code128Set.SetC)
            {
                if (TryGetEncodeInfoForSet(code, i, currSet, out result)) return result;
            }

            // Máme alespoň dva znaky a jsou to číslice?
            // Pokud ano, zkusím je zakódovat v SetC:
            if (rest >= 2 && BarEncoderCommon<string, string>.ContainOnlyDigit(code.Substring(i, 2)))
            {
                // Two digits are encoded as one set C pair when the current set cannot take the
                // first character, for instance right at the start when currSet is None.
                if (TryGetEncodeInfoForSet(code, i, Code128Set.SetC, out result)) return result;
            }

            // Všechno ostatní:
            int encodedA = GetEncodedCountForSet(code, i, Code128Set.SetA);
            int encodedB = GetEncodedCountForSet(code, i, Code128Set.SetB);
            int encodedC = GetEncodedCountForSet(code, i, Code128Set.SetC);

            //  Schéma takové rozlišení:
            if (encodedC >= encodedA
                && encodedC >= encodedA
                && TryGetEncodeInfoForSet(code, i, Code128Set.SetC, out result)) return result;

            // Picks the set that covers the longer run of characters from i. For "ab" the counts
            // are A 0, B 2 and C 0. Set C is tried first but fails because "ab" is not a pair, set
            // A loses because 0 < 2, and set B is chosen. When A and B tie, A wins.
            if (encodedA >= encodedB
                && TryGetEncodeInfoForSet(code, i, Code128Set.SetA, out result)) return result;

            // Set B is chosen only when it strictly covers more characters than A, since ties have
            // already gone to A.
            if (encodedB > encodedA
                && TryGetEncodeInfoForSet(code, i, Code128Set.SetB, out result)) return result;

            throw new InvalidProgramException("Code128: invalid content, character \"" + code.Substring(i, 1) + "\" can not be processed.");
        }
        /// <summary>
        /// Counts how many characters from i can be encoded in testSet without a switch, stopping
        /// at the first miss. The result is in characters, so a run of three set C pairs gives 6.
        /// </summary>
        protected int GetEncodedCountForSet(string code, int i, Code128Set testSet)
        {
            int result = 0;

            // The step size is 1 character for sets A and B and 2 for set C; for None the step is
            // 0 and the result stays 0.
            int length = (testSet == Code128Set.SetA || testSet == Code128Set.SetB ? 1 : (testSet == Code128Set.SetC ? 2 : 0));
            if (length > 0)
            {
                int stop = code.Length;
                // A trailing single digit is not counted for set C because the slice would run
                // past the end of the text.
                for (int pos = i; (pos + length) <= stop;)
                {
                    string content = code.Substring(pos, length);
                    if (!this.ContainsKey(testSet, content)) break;

                    result += length;
                    pos += length;
                }
            }
            return result;
        }
        /// <summary>
        /// Looks up a single slice at i, 2 characters for set C and 1 otherwise, and returns false
        /// instead of throwing, so GetEncodeInfo can try the next rule.
        /// </summary>
        protected bool TryGetEncodeInfoForSet(string code, int i, Code128Set nextSet, out KeyValuePair<Code128Key, Code128Item> result)
        {
            int rest = code.Length - i;
            if (nextSet == Code128Set.SetC)
            {
                // Pro SetC musím mít aspoň 2 znaky:
                if (rest < 2)
                {
                    result = default(KeyValuePair<BarEncoderCode128.Code128Key, BarEncoderCode128.Code128Item>);
                    return false;
                }
            }

            // Pro SetA a SetB se kóduje po jednom znaku, pro SetC po dvou znacích:
            string content = code.Substring(i, (nextSet == Code128Set.SetC ? 2 : 1));
            // A two-character slice that is not a digit pair, such as "4A", simply misses in set
            // C.
            return this.TryGetInfo(nextSet, content, out result);
        }
        /// <summary>
        /// Writes the start symbol (when currSet is None) or the switch symbol, adds it to the
        /// checksum, and returns nextSet, which the caller must store as its new current set.
        /// </summary>
        protected Code128Set StoreCodeSetToBuffer(Code128Set codeSet, Code128Set currSet, Code128Set nextSet, int position, Code128CheckSum checkSum)
        {
            Code128Key key = CreateKeyForCode(currSet, nextSet);
            KeyValuePair<Code128Key, Code128Item> pair;
            // Throws if the set has no such switch key; for example, set C has no FNC4 alias at
            // value 100, but it does have CODE_B.
            if (!this.TryGetInfo(key, out pair)) throw new InvalidProgramException("Code128: can not found CodePattern for Key=" + key.ToString() + ".");
            StoreItemToBuffer(pair.Key, pair.Value, checkSum);
            return nextSet;
        }
        /// <summary>
        /// Finds the check symbol by value and stores it without a checksum and with a null key;
        /// for a sum of 205 it picks value 102.
        /// </summary>
        protected void AddItemForCheckDigit(Code128CheckSum checkSum)
        {
            int number = checkSum.CheckNumber;
            Code128Item item;
            if (!this.Code128Items.TryGetValue(number, out item)) throw new InvalidProgramException("Code128: can not found CodePattern for CheckDigit=" + number.ToString() + ".");
            StoreItemToBuffer(null, item, null);
        }
        protected void StoreItemToBuffer(Code128Set codeSet, string codeKey, Code128CheckSum checkSum) { this.StoreItemToBuffer(new Code128Key(codeSet, codeKey), checkSum); }
        /// <summary>
        /// Used for STOP and END, whose keys exist in every set; a missing key throws instead of
        /// being skipped.
        /// </summary>
        protected void StoreItemToBuffer(Code128Key key, Code128CheckSum checkSum)
        {
            KeyValuePair<Code128Key, Code128Item> pair;
            if (!this.TryGetInfo(key, out pair)) throw new InvalidProgramException("Code128: can not found CodePattern for Key=" + key.ToString() + ".");
            StoreItemToBuffer(pair.Key, pair.Value, checkSum);
        }
        /// <summary>
        /// The key, the pattern and the checksum update must stay in step, because Keys and the
        /// buffer are read as parallel sequences. A null checksum skips the update.
        /// </summary>
        protected void StoreItemToBuffer(Code128Key key, Code128Item item, Code128CheckSum checkSum)
        {
            this.Keys.Add(key);
            this.AddDataToBuffer(item.Pattern);
            if (checkSum != null) checkSum.Add(item.Value);
        }
        /// <summary>
        /// Vrátí klíč pro kód START (na začátku textu) nebo pro přepnutí ze setu <paramref name="currSet"/> do setu <paramref name="nextSet"/>.
        /// </summary>
        /// <param name="currSet">Stávající Set pro text</param>
        /// <param name="nextSet">Set, do kterého chci přepnout</param>
        /// <returns></returns>
        protected Code128Key CreateKeyForCode(Code128Set currSet, Code128Set nextSet)
        {
            // A None current set means nothing has been written yet, so a START symbol is needed
            // instead of a switch.
            bool isStartCode = (currSet == Code128Set.None);
            switch (nextSet)
            {
                // The switch key is looked up in the current set because value 100 and value 101
                // mean different things in different sets. From SetA, switching to set B finds
                // (SetA, CODE_B), which is value 100.
                case Code128Set.SetA: return (isStartCode ? GetCodeKeyA(START_A) : GetCodeKey(currSet, CODE_A));
                case Code128Set.SetB: return (isStartCode ? GetCodeKeyB(START_B) : GetCodeKey(currSet, CODE_B));
                case Code128Set.SetC: return (isStartCode ? GetCodeKeyC(START_C) : GetCodeKey(currSet, CODE_C));
                default: throw new InvalidProgramException("Code128: can not create Key for NextSet=" + nextSet.ToString() + ".");
            }
        }
    }
}
