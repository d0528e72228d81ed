namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;
    using System.Drawing;
    using Velmetia.ELROLIA.AIDCCodes.Common;
    using Velmetia.ELROLIA.AIDCCodes.CodeSettings;

    /// <summary>
    /// Obecná báze pro enkodéry čárových kódů, s obecným datovým typem
    /// </summary>
    /// <typeparam name="TKey">Typ kl칤캜e tabulky code</typeparam>
    /// <typeparam name="TData">Typ datov칠ho reprezentace jednoho znaku</typeparam>
    abstract class BarEncoderCommon<TKey,TData> : IEncoderEngine
    {
        #region Předefinování tabulky

        /// <summary>
        /// Metoda vrací tabulku <see cref="CodeTable"/>. První volání metody vytvoří tabulku metodou <see cref="CreateCodeTable()"/>.
        /// </summary>
        protected Dictionary<TKey, TData> CodeTable
        {
            get
            {
                // The table is built lazily on first access and then cached for the life of the
                // instance; _Reset does not clear it.
                if (this._CodeTable == null) this._CodeTable = CreateCodeTable();
                // If a subclass returns null from CreateCodeTable, this throws on every access
                // instead of failing later.
                if (this._CodeTable == null) throw new InvalidProgramException($"BarCode encoder {this.EncoderType} does not prepared CodeTable (in method CreateCodeTable()).");
                return this._CodeTable;
            }
        }
        /// <summary>
        /// Tato metoda vytvoří a naplní tabulku kódů <see cref="CodeTable"/>. Metoda je volaná při prvním přístupu k datům <see cref="CodeTable"/>, a musí vrátit veškeré potřebné páry kódů vstupních znaků a odpovídajících dat do bufferu.
        /// </summary>
        /// <returns></returns>
        protected abstract Dictionary<TKey, TData> CreateCodeTable();
        #endregion

        #region Zaplňování bufferu
        /// <summary>
        /// Metoda najde v <see cref="CodeTable"/> data pro daný kód, a přidá je do aktuálního bufferu.
        /// </summary>
        /// <param name="code"></param>
        protected virtual void AddCodeToBuffer(TKey code)
        {
            // Every key passed in must be present in the table. For EAN this means a digit plus a
            // part letter, such as "7a", or a marker such as "~".
            if (!this.CodeTable.TryGetValue(code, out TData data)) throw new InvalidProgramException($"Encoder {this.EncoderType} failed to encode content = {this.Content}; CodeTable does not contain text for code = {code}");
            this.AddDataToBuffer(data);
        }
        /// <summary>
        /// Metoda přidá data jednoho kódu do bufferu
        /// </summary>
        /// <param name="data"></param>
        protected abstract void AddDataToBuffer(TData data);
        #endregion

        #region CodeLabel
        /// <summary>
        /// Vrací <see cref="_CodeLabel"/>. Pokud není vytvořen, pak jej vytvoří.
        /// </summary>
        protected CodeLabel CodeLabel { get { if (this._CodeLabel == null) this._CodeLabel = new CodeLabel(); return this._CodeLabel; } }
        /// <summary>
        /// Obsahuje true pokud máme naplněný <see cref="CodeLabel"/>
        /// </summary>
        protected bool CodeLabelExists { get { return (this._CodeLabel != null && !this._CodeLabel.IsEmpty); } }
        /// <summary>
        /// Do <see cref="CodeLabel"/> přidá jeden znak
        /// </summary>
        /// <param name="text"></param>
        /// <param name="x"></param>
        /// <param name="width"></param>
        /// <param name="y"></param>
        /// <param name="height"></param>
        protected void AddCharToLabel(char text, int x, int width, int y, int height)
        {
            this.CodeLabel.Add(text, new Rectangle(x, y, width, height));
        }
        /// <summary>
        /// Do <see cref="CodeLabel"/> přidá jeden znak na pozici X a šířku posledního kódu přidaného do bufferu
        /// </summary>
        /// <param name="text"></param>
        /// <param name="y"></param>
        /// <param name="height"></param>
        protected void AddCharToLabel(char text, int y, int height)
        {
            // This overload takes its X position and width from the last AddDataToBuffer call. It
            // throws after CodeLabelReset or before any code has been added.
            if (!this.CodeLabelLastPositionX.HasValue ||
                !this.CodeLabelLastCodeWidth.HasValue) throw new InvalidProgramException($"{this.EncoderType}: AddCharToLabel() was called without previous calling of AddCodeToBuffer() or AddTextToBuffer() methods; CodeLabelLast is empty.");

            this.CodeLabel.Add(text, new Rectangle(this.CodeLabelLastPositionX.Value, y, this.CodeLabelLastCodeWidth.Value, height));
        }
        /// <summary>
        /// Vloží daný text <paramref name="content"/> do <see cref="CodeLabel"/>, ke každému jeho znaku s pevnými koordináty. <para/>
        /// Text rozloží do prostoru šířky kódu zmenšeného o okraje <paramref name="left"/> a <paramref name="right"/>, a vycentruje jej.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="y">relativní souřadnice Y</param>
        /// <param name="left">relativní souřadnice X pro popisek zleva (World)</param>
        /// <param name="right">relativní souřadnice X pro popisek zprava (World)</param>
        /// <param name="charHeight"></param>
        protected void AddTextToLabel(string content, int y, int left, int right, int charHeight)
        {
            this._AddTextToLabel(content, y, charHeight, (len,width) =>
            {
                // For example, with a buffer width of 95, left and right of 3, and 12 characters:
                // textWidth is 89, charWidth is 7, the real width is 84, and x is (95-84)/2, which
                // is 5. Note that x is centred on the full width, not offset by left.
                int textWidth = width - (left + right);                         // Šířka prostoru určeného pro samotný text
                // If left plus right exceeds the width, or there are more characters than pixels,
                // charWidth comes out as zero or negative.
                int charWidth = (textWidth / len);                              // Zdejší šířka jednoho znaku, nemusí odpovídat skutečně fontu 7 x 9
                textWidth = charWidth * len;                                    // Skutečná šířka všech znaků textu; je menší o to co zbylo při celočíselném dělení zdejší šířky
                int x = ((width - textWidth) / 2);   // Odsazení celého popisku
                return new Tuple<int, int>(x, charWidth);
            });
        }
        /// <summary>
        /// Vloží daný text <paramref name="content"/> do <see cref="CodeLabel"/>, ke každému jeho znaku s pevnými koordináty. <para/>
        /// Šířka je dána jako požadavek <paramref name="charWidth"/>; pokud by se text nevešel do šířky <see cref="CodeBufferWidth"/>, pak se šířka znaku zmenší. Text je vycentrován.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="y">relativní souřadnice Y</param>
        /// <param name="charWidth">požadovaná šířka jednoho znaku</param>
        /// <param name="charHeight"></param>
        protected void AddTextToLabel(string content, int y, int charWidth, int charHeight)
        {
            this._AddTextToLabel(content, y, charHeight, (len, width) =>
            {
                int maxWidth = charWidth * len;                                 // Maximální šířka pro daný text danou šířkou znaku <paramref name="charWidth"/> je dána tímto výpočtem
                // The requested width is kept unless the text would overflow. For example, 13
                // characters at 9 each in a width of 95 shrink to 7 each, a total of 91, giving x
                // = 2.
                if (maxWidth > width)
                {   // Příliš široký (nemohl by se celý vejít dovnitř):
                    charWidth = (width / len);                                  // Aktuální požadavek šířky jednoho znaku předám do výsledku
                    maxWidth = charWidth * len;                                 // A míra šířky je poté zdejší maximem
                }
                int x = (width - maxWidth) / 2;                                 // Text zarovnávám na střed
                return new Tuple<int, int>(x, charWidth);
            });
        }
        /// <summary>
        /// Základní implementace vkládání textu <paramref name="content"/> do <see cref="CodeLabel"/>.
        /// Koordináty X pro jednotlivé znaky získá v předaném delegátu <paramref name="alignmentX"/>, pouze koordináty Y se používají zde.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="y">relativní souřadnice Y</param>
        /// <param name="height"></param>
        /// <param name="alignmentX"></param>
        private void _AddTextToLabel(string content, int y, int height, Func<int, int, Tuple<int,int>> alignmentX)
        {
            // Any labels already placed, for example by AddCharToLabel, are discarded. A null
            // content throws when its Length is read.
            this.CodeLabelReset();
            int len = content.Length;
            if (len == 0) return;

            // Coordinates are measured against the current buffer width, so the buffer must be
            // filled before the label is laid out.
            var xx = alignmentX(len, this.CodeBufferWidth);
            var x = xx.Item1;
            var w = xx.Item2;
            foreach (char text in content)
            {   // Všechny znaky texutu projdu jeden po druhém:
                this.AddCharToLabel(text, x, w, y, height);
                x += w;
            }
        }

        /// <summary>
        /// Reset dat o <see cref="CodeLabel"/> (<see cref="CodeLabelLastPositionX"/>, <see cref="CodeLabelLastCodeWidth"/>)
        /// </summary>
        protected void CodeLabelReset() { this._CodeLabel = null; this.CodeLabelLastPositionX = null; this.CodeLabelLastCodeWidth = null; }
        /// <summary>
        /// Pozice X aktivního kódu (poslední přidaný do <see cref="CodeBufferWidth"/>)
        /// </summary>
        protected int? CodeLabelLastPositionX { get; set; }
        /// <summary>
        /// Šířka aktivního kódu (poslední přidaný do <see cref="CodeBufferWidth"/>)
        /// </summary>
        protected int? CodeLabelLastCodeWidth { get; set; }
        #endregion CodeLabel


        #region Common: IEncoder Members
        /// <summary>
        /// Vrací kódy, pro které je deklarován tento Encoder
        /// </summary>
        IEnumerable<CodeType> IEncoderEngine.EncoderForTypes { get { return this.EncoderForTypes; } }
        /// <summary>
        /// Výchozí text nastavení pro tento encoder.
        /// </summary>
        string IEncoderEngine.DefaultCodeSetting { get { return this.DefaultCodeSetting; } }
        /// <summary>
        /// Popisky pod kódem - definice jednotlivých popisků.
        /// Hodnotu typicky (jen typicky) plní metoda <see cref="Encode(string, CodeType, object, bool?)"/>
        /// </summary>
        CodeLabel IEncoderEngine.Label { get { return this.CodeLabel; } }
        /// <summary>
        /// Matice generovaného kódu, pokud je.
        /// Hodnotu typicky (jen typicky) plní metoda <see cref="Encode(string, CodeType, object, bool?)"/>
        /// </summary>
        CodeMatrix IEncoderEngine.Matrix { get { return this.Matrix; } }
        /// <summary>
        /// Encoding
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        void IEncoderEngine.Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            // The reset must come first so that no content, matrix or label survives from an
            // earlier Encode on the same instance.
            this._Reset();

            this.AcceptCodeSetting(content, codeType, codeSetting, drawLabel);
            // Validation runs after the settings are accepted, so subclass checks can rely on
            // CodeSetting and DrawLabel.
            this.CheckContent(content, codeType, codeSetting);

            // Content is assigned only after CheckContent has passed; if validation throws,
            // Content stays null.
            this.Content = content;

            this.Encode(content, codeType, codeSetting, drawLabel);
        }
        /// <summary>
        /// Provedení encodingu
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        protected abstract void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel);
        /// <summary>
        /// Obsahuje kódy, pro které je deklarován tento Encoder
        /// </summary>
        protected abstract IEnumerable<CodeType> EncoderForTypes { get; }




        /// <summary>
        /// Kompletně resetuje instanci před zahájením encodingu
        /// </summary>
        void _Reset()
        {
            this.CodeLabelReset();
            this.CodeBufferReset();

            this.Content = null;
            this.Matrix = null;

            // The subclass hook runs last, after the base state has been cleared.
            this.Reset();
        }
        /// <summary>
        /// Virtuální reset, může být přepsat v potomku
        /// </summary>
        protected virtual void Reset()
        { }
        /// <summary>
        /// Typ tohoto encoderu, včetně namespace
        /// </summary>
        protected string EncoderType { get { var t = this.GetType(); return t.Namespace + "." + t.Name; } }
        /// <summary>
        /// Hodnota Content poslaná do <see cref="Encode(string, CodeType, object, bool?)"/>
        /// </summary>
        protected string Content { get; set; }
        /// <summary>
        /// Matice generovaného kódu, pokud je. Z ní se odvozuje Image pro náhled.
        /// </summary>
        protected CodeMatrix Matrix { get; set; }
        /// <summary>
        /// Prováděcí parametry pro dané použití
        /// </summary>
        protected BarCodeSetting CodeSetting { get; set; }
        /// <summary>
        /// Akceptuje dodaná <see cref="CodeSetting"/> a další.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        protected virtual void AcceptCodeSetting(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            BarCodeSetting setting = null;
            // A string is parsed as setting text, and a BarCodeSetting is used directly. Any other
            // type, or null, falls back to default settings.
            if (codeSetting is string) setting = new BarCodeSetting((string)codeSetting);
            else if (codeSetting is BarCodeSetting) setting = (codeSetting as BarCodeSetting);
            if (setting == null) setting = new BarCodeSetting();
            setting.AcceptValues();
            this.CodeSetting = setting;
            // Priority is the setting's LabelVisible first, then the drawLabel argument, and
            // finally true.
            this.DrawLabel = (setting.LabelVisible.HasValue ? setting.LabelVisible.Value : (drawLabel.HasValue ? drawLabel.Value : true)) ;
        }
        /// <summary>
        /// Zobrazit LABEL?
        /// </summary>
        protected virtual bool DrawLabel { get; set; }
        /// <summary>
        /// Virtuální kontrola zadaného obsahu.
        /// V případě že je ve vstupu problém, pak potomek může vyvolat výjimku.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        protected virtual void CheckContent(string content, CodeType codeType, object codeSetting) { }
        /// <summary>
        /// Výchozí text nastavení pro tento encoder.
        /// Může být přepsáno v potomku.
        /// </summary>
        protected virtual string DefaultCodeSetting { get { return BarCodeSetting.DefaultCodeSetting; } }
        #endregion IEncoder Members

        #region private member (data)
        /// <summary>
        /// Obsahuje kolekci popisků v prostoru čárového kódu.<br/>
        /// Instance vzniká v metodě <see cref="CodeLabel"/> volané v metodách <see cref="AddCharToLabel(char, int, int, int, int)"/> a <see cref="AddCharToLabel(char, int, int)"/>.
        /// </summary>
        private CodeLabel _CodeLabel;
        /// <summary>
        /// Obsahuje soubory dodaných kódů
        /// </summary>
        private Dictionary<TKey, TData> _CodeTable = null;
        #endregion private member (data)
        #region Pomocné metody, pro všechny potomky
        /// <summary>
        /// Pokud daný text <paramref name="content"/> obsahuje pouze znaky dané v <paramref name="enabledChars"/>, pak vrací true. Empty, null, nebo alespoò jeden neplatný znak => false.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="enabledChars"></param>
        /// <returns></returns>
        internal static bool ContainOnly(string content, string enabledChars)
        {
            // Null or empty content returns false, even though it contains no disallowed
            // character.
            if (String.IsNullOrEmpty(content)) return false;
            if (String.IsNullOrEmpty(enabledChars)) return false;
            foreach (char c in content) if (enabledChars.IndexOf(c) < 0) return false;
            return true;
        }
        /// <summary>
        /// Pokud daný znak je obsažen v <paramref name="enabledChars"/>, pak vrací true. Jinak false.
        /// </summary>
        /// <param name="c"></param>
        /// <param name="enabledChars"></param>
        /// <returns></returns>
        internal static bool ContainOnly(char c, string enabledChars)
        {
            // Throws when enabledChars is null, unlike the string overload, which returns false.
            if (enabledChars.IndexOf(c) < 0) return false;
            return true;
        }
        /// <summary>
        /// Pokud daný text <paramref name="content"/> obsahuje pouze znaky numerické, pak vrací true. Empty, null, nebo alespoò jeden neplatný znak => false.
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        internal static bool ContainOnlyDigit(string content)
        {
            if (String.IsNullOrEmpty(content)) return false;
            foreach (char c in content) if (!IsDigit(c)) return false;
            return true;
        }
        /// <summary>
        /// Pokud daný znak je numerický (0-9), pak vrací true. Jinak false.
        /// </summary>
        /// <param name="c"></param>
        /// <returns></returns>
        internal static bool IsDigit(char c)
        {
            // Only the ASCII characters '0' through '9' count as digits; other Unicode digits do
            // not.
            return (ToInt(c)) >= 0;
        }
        /// <summary>
        /// Pokud daný text <paramref name="content"/> obsahuje alespoň jeden znak, který je dán v <paramref name="disabledChars"/>, pak vrací true.
        /// Empty, null, nebo žádný takový znak => false.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="disabledChars"></param>
        /// <returns></returns>
        internal static bool ContainAnyOf(string content, string disabledChars)
        {
            if (String.IsNullOrEmpty(content)) return false;
            if (String.IsNullOrEmpty(disabledChars)) return false;
            foreach (char c in content) if (disabledChars.IndexOf(c) >= 0) return true;
            return false;
        }
        /// <summary>
        /// Vrátí číselnou hodnotu dané číslice, nebo -1 pro znak, který není číslicí
        /// </summary>
        /// <param name="digit"></param>
        /// <returns></returns>
        internal static int ToInt(char digit)
        {
            // For example, '7' gives 55 minus 48, which is 7; any character outside '0' through
            // '9' gives -1.
            int n = (digit - ZERO);
            if (n < 0 || n > 9) return -1;
            return n;
        }
        /// <summary>
        /// Rozměr kódu šířka
        /// </summary>
        protected abstract int CodeBufferWidth { get; }
        /// <summary>
        /// Vyresetuje stávající data v bufferu
        /// </summary>
        protected abstract void CodeBufferReset();
        /// <summary>
        /// Hodnota kódu nula
        /// </summary>
        protected const int ZERO = ((int)'0');
        #endregion Pomocné metody, pro všechny potomky
    }
    /// <summary>
    /// Obecná báze pro enkodéry čárových kódů, s datovým typem String
    /// </summary>
    abstract class BarEncoderCommonS : BarEncoderCommon<string, string>, IEncoderEngine
    {
        #region Konstantn칤 hodnoty

        /// <summary>
        /// Start kód
        /// </summary>
        protected const string CODE_START = "[";
        /// <summary>
        /// Stop kód
        /// </summary>
        protected const string CODE_STOP = "]";

        #endregion


        #region Zaplňování bufferu a práce s ním

        /// <summary>
        /// Úložiště pro vkládání znaků a syntetizování celého kódu do CodeMatrix
        /// </summary>
        protected StringBuilder Buffer { get { if (this._Buffer == null) this._Buffer = new StringBuilder(); return this._Buffer; } }
        /// <summary>
        /// Šířka dat v bufferu
        /// </summary>
        protected override int CodeBufferWidth { get { return (this._Buffer == null ? 0 : this._Buffer.Length); } }
        /// <summary>
        /// Reset bufferu
        /// </summary>
        protected override void CodeBufferReset() { this._Buffer = null; }
        /// <summary>
        /// Metoda přidá data daného znaku do <see cref="Buffer"/>, a rovněž si připraví data pro <see cref="CodeLabel"/>. <para/>
        /// Prakticky první fáze přípravy dat před fází II: <see cref="CreateMatrixFromBuffer(string, CodeType, int)"/>.
        /// </summary>
        /// <param name="text"></param>
        protected override void AddDataToBuffer(string text)
        {
            if (text != null)
            {
                // Records the start position and length of this code so that the following
                // AddCharToLabel(char, y, height) can place its character over it.
                this.CodeLabelLastPositionX = this.Buffer.Length;
                this.CodeLabelLastCodeWidth = text.Length;
                this.Buffer.Append(text);
            }
        }
        #endregion

        #region Tvorba barcodu z bufferu

        /// <summary>
        /// Metoda zpracuje data <see cref="Buffer"/> do danného dalšího tvaru <see cref="CodeMatrix"/>. <para/>
        /// Prakticky druhá fáze přípravy dat, po bodě I: <see cref="AddDataToBuffer(string)"/>.
        /// </summary>
        /// <param name="label"></param>
        /// <param name="codeType"></param>
        /// <param name="height"></param>
        protected void CreateMatrixFromBuffer(string label, CodeType codeType, int height)
        {
            this.CreateMatrixFromBuffer(label, codeType, height, 0, 0, 0, 0);
        }
        /// <summary>
        /// Metoda zpracuje data <see cref="Buffer"/> do danného dalšího tvaru <see cref="CodeMatrix"/>. <para/>
        /// Prakticky druhá fáze přípravy dat, po bodě I: <see cref="AddDataToBuffer(string)"/>.
        /// </summary>
        /// <param name="label"></param>
        /// <param name="codeType"></param>
        /// <param name="height"></param>
        /// <param name="borderL"></param>
        /// <param name="borderT"></param>
        /// <param name="borderR"></param>
        /// <param name="borderB"></param>
        protected void CreateMatrixFromBuffer(string label, CodeType codeType, int height, int borderL, int borderT, int borderR, int borderB)
        {
            this.CreateMatrixFromBuffer(label, codeType, height, borderL, borderT, borderR, borderB, null);
        }
        /// <summary>
        /// Metoda zpracuje data <see cref="Buffer"/> do danného dalšího tvaru <see cref="CodeMatrix"/>. <para/>
        /// Prakticky druhá fáze přípravy dat, po bodě I: <see cref="AddDataToBuffer(string)"/>.
        /// </summary>
        /// <param name="label"></param>
        /// <param name="codeType"></param>
        /// <param name="height"></param>
        /// <param name="borderL"></param>
        /// <param name="borderT"></param>
        /// <param name="borderR"></param>
        /// <param name="borderB"></param>
        /// <param name="convertor"></param>
        protected void CreateMatrixFromBuffer(string label, CodeType codeType, int height, int borderL, int borderT, int borderR, int borderB, Func<int, int, char, char> convertor)
        {
            char[] data = this.Buffer.ToString().ToCharArray();
            int length = data.Length;
            // The matrix is the data plus the borders on each axis. Border cells are never written
            // inside the loop, so they keep CodeMatrix's initial value.
            int width = borderL + length + borderR;
            int dataHeight = borderT + height + borderB;
            CodeMatrix container = new CodeMatrix(width, dataHeight);
            for (int i = 0; i < length; i++)
            {
                for (int y = 0; y < height; y++)
                {
                    char c = data[i];
                    // The convertor receives the column index without the border offset and the
                    // row within the data height.
                    char en = (convertor == null ? c : convertor(i, y, c));
                    container[borderL + i, borderT + y] = en;
                }
            }
            container.Content = label;
            container.CodeType = "Barcode";
            container.CodeVersion = codeType.ToString();
            // Labels are moved by the left and top borders so that they stay aligned with the bars
            // inside the bordered matrix.
            if (this.CodeLabelExists) container.CodeLabelAddRange(this.CodeLabel, borderL, borderT);
            this.Matrix = container;
        }
        /// <summary>
        /// Převádí znaky bufferu na hodnoty matice ('1' = pruh, '0' = mezera) v závislosti na souřadnici Y.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="dataHeight"></param>
        /// <param name="c"></param>
        /// <returns></returns>
        protected char CodeCharConvertor(int x, int y, int dataHeight, char c)
        {
            // '1' is a bar only above dataHeight, '2' is a bar on every row, and '3' is a bar only
            // from row 10 down. Any other character is a space.
            if (c == '0') return '0';
            if (c == '1') return (y < dataHeight ? '1' : '0');
            if (c == '2') return '1';
            if (c == '3') return (y >= 10 ? '1' : '0');
            return '0';
        }
        #endregion


        #region Pomocné metody, pro všechny potomky
        /// <summary>
        /// Metoda vrací true, pokud daný text obsahuje pouze znaky, které jsou klíči v tabulce <see cref="CodeTable"/>
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        protected bool ContainOnlyCodeTable(string content)
        {
            if (String.IsNullOrEmpty(content)) return false;
            foreach (char c in content) if (!this.CodeTable.ContainsKey(c.ToString())) return false;
            return true;
        }
        /// <summary>
        /// Provádí výpočet kontrolního znaku, nejpoužívanější algoritmus, používá se např. u EAN apod.
        /// </summary>
        /// <param name="code"></param>
        /// <param name="coeffOdd"></param>
        /// <param name="coeffEven"></param>
        /// <param name="order"></param>
        /// <returns></returns>
        protected string GetCheckDigitOddEven(string code, int coeffOdd, int coeffEven, PositionOrder order)
        {
            // For example, a weighted sum of 89 gives 89 % 10 = 9, so the check digit is 1; a sum
            // of 90 gives 0 rather than 10.
            int number = this.GetCheckDigitOddEvenSum(code, coeffOdd, coeffEven, order);
            int check = number % 10;
            if (check > 0) check = 10 - check;
            return check.ToString();
        }
        /// <summary>
        /// Vrací vážený součet číslic pro výpočet kontrolního znaku.
        /// </summary>
        /// <param name="code"></param>
        /// <param name="coeffOdd"></param>
        /// <param name="coeffEven"></param>
        /// <param name="order"></param>
        /// <returns></returns>
        protected int GetCheckDigitOddEvenSum(string code, int coeffOdd, int coeffEven, PositionOrder order)
        {
            int length = code.Length;
            int number = 0;
            for (int i = 0; i < length; i++)
            {
                // The index i decides the weight, so with FromRight the rightmost digit receives
                // coeffOdd.
                int ii = (order == PositionOrder.FromLeft ? i : (length - i - 1));
                int cd = ToInt(code[ii]);
                // Characters that are not digits are skipped but still take up a weight position.
                if (cd < 0) continue;
                number += (cd * (i % 2 == 0 ? coeffOdd : coeffEven));
            }
            return number;
        }
        /// <summary>
        /// Režim čtení ze stringu
        /// </summary>
        protected enum PositionOrder
        {
            /// <summary>
            /// Od první pozice
            /// </summary>
            FromLeft,
            /// <summary>
            /// Od poslední pozice
            /// </summary>
            FromRight
        }
        #endregion

        #region private member (data)
        /// <summary>
        /// Úložiště bufferu pro deklaraci struktury kódu
        /// </summary>
        private StringBuilder _Buffer;
        #endregion
    }
    /// <summary>
    /// Báze pro všechny EAN typy
    /// </summary>
    abstract class EanBase : BarEncoderCommonS, IEncoderEngine
    {
        #region Získávání patternu pro konkrétní typ číselného kódu
        /// <summary>
        /// Připravuje dodané tabulky patternů každého znaku v daném kódu
        /// </summary>
        /// <param name="names"></param>
        protected virtual void PreparePatternTables(params string[] names)
        {
            // Each table is added only once, so repeated calls and overlapping names are harmless.
            // Each array is indexed by a digit from 0 to 9, or by 0 to 3 for SUPP2.
            if (names.Contains(PATT_EAN13) && !this.PatternsDict.ContainsKey(PATT_EAN13)) this.PatternsDict.Add(PATT_EAN13, new string[] { "aaaaaa", "aababb", "aabbab", "aabbba", "abaabb", "abbaab", "abbbaa", "ababab", "ababba", "abbaba" });
            if (names.Contains(PATT_UPCE0) && !this.PatternsDict.ContainsKey(PATT_UPCE0)) this.PatternsDict.Add(PATT_UPCE0, new string[] { "bbbaaa", "bbabaa", "bbaaba", "bbaaab", "babbaa", "baabba", "baaabb", "bababa", "babaab", "baabab" });
            if (names.Contains(PATT_UPCE1) && !this.PatternsDict.ContainsKey(PATT_UPCE1)) this.PatternsDict.Add(PATT_UPCE1, new string[] { "aaabbb", "aababb", "aabbab", "aabbba", "abaabb", "abbaab", "abbbaa", "ababab", "ababba", "abbaba" });
            if (names.Contains(PATT_SUPP2) && !this.PatternsDict.ContainsKey(PATT_SUPP2)) this.PatternsDict.Add(PATT_SUPP2, new string[] { "oo", "oe", "eo", "ee" });
            if (names.Contains(PATT_SUPP5) && !this.PatternsDict.ContainsKey(PATT_SUPP5)) this.PatternsDict.Add(PATT_SUPP5, new string[] { "eeooo", "eoeoo", "eooeo", "eoooe", "oeeoo", "ooeeo", "oooee", "oeoeo", "oeooe", "ooeoe" });
        }
        /// <summary>
        /// Metoda vrací pattern daného znaku
        /// </summary>
        /// <param name="patternName"></param>
        /// <param name="digit"></param>
        /// <returns></returns>
        protected virtual string GetPattern(string patternName, char digit)
        {
            return this.GetPattern(patternName, ToInt(digit));
        }
        /// <summary>
        /// Metoda vrací pattern z daného pole na daný offset
        /// </summary>
        /// <param name="patternName"></param>
        /// <param name="index"></param>
        /// <returns></returns>
        protected virtual string GetPattern(string patternName, int index)
        {
            if (!this.PatternsDict.ContainsKey(patternName)) throw new InvalidOperationException($"Pattern {patternName} does not exists in defined patterns.");
            var patt = this.PatternsDict[patternName];
            if (index < 0 || index >= patt.Length) throw new InvalidOperationException($"Pattern {patternName} does not contain pattern on index {index}.");
            return patt[index];
        }
        /// <summary>
        /// Dictionary definovaných patternů
        /// </summary>
        protected Dictionary<string, string[]> PatternsDict { get { if (this._PatternsDict == null) this._PatternsDict = new Dictionary<string, string[]>(); return this._PatternsDict; } }
        #endregion
        #region Obsah, obecně provede kontrolu daného kódu <paramref name="content"/> z volající metody
        /// <summary>
        /// Zajistí základní kontrolu obsahu <paramref name="content"/> pro daný typ <paramref name="codeName"/>.
        /// Obsah <paramref name="content"/> může být dodán včetně doplňkové části, nebo bez ní; doplněk se odděluje znakem '-'.<br/>
        /// včetně: "1234567-12"<br/>
        /// bez: "1234567"<br/>
        /// Viz <see cref="SplitContent(string, out string, out string)"/>.
        /// Jednotlivé části se kontrolují odděleně. Jsou zde povoleny pouze čísla.
        /// </summary>
        /// <param name="content">Kontrolovaný obsah</param>
        /// <param name="codeName">Název kódu</param>
        /// <param name="lengths">Přípustné délky čísla, povinné</param>
        protected void CheckContent(string content, string codeName, params int[] lengths)
        {
            if (String.IsNullOrEmpty(content)) throw new InvalidProgramException($"{codeName} can not encode empty string.");
         
            // The split happens at the first '-' only; for "123-45-6" the supplement is "45-6" and
            // fails the digit check.
            this.SplitContent(content, out string code, out string supplement);

            if (String.IsNullOrEmpty(code)) throw new InvalidProgramException($"{codeName} can not encode empty string.");

            if (!ContainOnly(code, "0123456789")) throw new InvalidProgramException($"{codeName} can not encode code string \"{code}\", contain invalid character (only numeric are supported).");

            // A trailing '-' gives an empty supplement. ContainOnly rejects an empty string, so
            // "1234567-" throws here.
            if (supplement != null && !ContainOnly(supplement, "0123456789")) throw new InvalidProgramException($"{codeName} can not encode supplement string \"{supplement}\", contain invalid character (only numeric are supported).");

            int length = code.Length;
            // An empty lengths array skips the length check completely.
            if (lengths.Length > 0 && !lengths.Any(l => (l == length)))
            {
                string msg = "";
                foreach (int l in lengths) msg += "," + l;
                throw new InvalidProgramException($"{codeName} can not encode code string \"{code}\", length is {length}, must be any of: {msg.Substring(1)}.");
            }

            if (supplement != null && supplement.Length != 2 && supplement.Length != 5)
            {
                throw new InvalidProgramException($"{codeName} can not encode supplement string \"{supplement}\", length is {supplement.Length}, must be exact 2 or 5.");
            }
        }
        /// <summary>
        /// Metoda vrací kontrolní číslici podle EAN algoritmu pro prvních <paramref name="length"/> cifer kódu <paramref name="code"/>.
        /// Využívá metodu <see cref="BarEncoderCommonS.GetCheckDigitOddEven(string, int, int, BarEncoderCommonS.PositionOrder)"/>.
        /// </summary>
        /// <param name="code"></param>
        /// <param name="length"></param>
        /// <returns></returns>
        protected string GetCheckDigitEan(string code, int length)
        {
            var l = code.Length;
            if (l < length) throw new InvalidProgramException($"{this.EncoderType} can not calculate check digit for code \"{code}\", length must be {length} or more.");

            // Weights 3 and 1 are applied starting from the right. For example, "12" gives 2*3 +
            // 1*1 = 7, so the check digit is 3.
            return base.GetCheckDigitOddEven(code.Substring(0, length), 3, 1, PositionOrder.FromRight);
        }
        /// <summary>
        /// Metoda analyzuje vstupní data <paramref name="content"/>, pokusí se je rozdělit na dvě složky: kód a supplement, oba řetězce <paramref name="code"/>, <paramref name="supplement"/>. <para/>
        /// Způsob rozdělení je dán tím, zda vstupní data obsahují oddělovač '-'.<br/>
        /// Pokud obsahují, pak rozdělují dle něj do výstupních parametrů.<br/>
        /// Pokud neobsahují, pak je <paramref name="code"/> = <paramref name="content"/> a <paramref name="supplement"/> je null.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="code"></param>
        /// <param name="supplement"></param>
        protected void SplitContent(string content, out string code, out string supplement)
        {
            code = "";
            supplement = null;
            // For empty input the code is "" and the supplement is null, which callers treat as
            // having no supplement.
            if (String.IsNullOrEmpty(content)) return;

            int delimiterIndex = content.IndexOf('-');
            if (delimiterIndex < 0)
            {   // Nebyl dodán delimitační znak, takže za kód beru celý dodaný obsah, a supplement neexistuje.
                // Například při dodání EAN = "01234567890"
                code = content;
            }
            else
            {   //  Dodaný text obsahuje separátor '-', takže jej rozpadám na kód a supplement:
                // Například při dodání EAN = "012345-60"
                if (delimiterIndex == 0)
                {   // Delimiter je na první pozici => code je empty a supplement je zbytek textu
                    code = "";
                    supplement = content.Substring(1);
                }
                else if (delimiterIndex == (content.Length - 1))
                {   // Delimiter je na poslední pozici => supplement je empty a code je dodaný text bez poslední pozice
                    code = content.Substring(0, delimiterIndex);
                    supplement = "";
                }
                else
                {   // Delimiter je někde uprostřed dodaného textu, rozdělím text do dvou výstupních složek (bez delimiteru):
                    code = content.Substring(0, delimiterIndex);
                    supplement = content.Substring(delimiterIndex + 1);
                }
            }
        }
        /// <summary>
        /// Kóduje supplement
        /// </summary>
        /// <param name="supplement"></param>
        /// <param name="codeType"></param>
        protected void EncodeSupplement(string supplement, CodeType codeType)
        {
            if (String.IsNullOrEmpty(supplement)) return;

            // Adds a gap of eight spaces and then the start pattern. The stop pattern "»" is never
            // added here.
            this.AddCodeToBuffer("~");
            this.AddCodeToBuffer("«");
            int len = supplement.Length;
            string patt = this.EncodeSupplementGetPattern(supplement);
            for (int i = 0; i < len; i++)
            {
                char c = supplement[i];
                char p = patt[i];
                this.AddCodeToBuffer(c.ToString() + p.ToString());
                // Label characters come from the last digit code added. The divider on the next
                // line is added after the label, so positions stay correct.
                if(this.DrawLabel) this.AddCharToLabel(c, 2, 8);
                // A divider goes only between digits, never after the last one.
                if (i < (len - 1)) this.AddCodeToBuffer("×");
            }
        }
        /// <summary>
        /// Určuje pattern pro kód <paramref name="supplement"/>
        /// </summary>
        /// <param name="supplement"></param>
        /// <returns></returns>
        private string EncodeSupplementGetPattern(string supplement)
        {
            string pattName = null;
            int index = 0;
            if (supplement.Length == 2)
            {
                if (!int.TryParse(supplement, out int number)) throw new InvalidProgramException($"{this.EncoderType} can not encode supplement string \"{supplement}\", contain invalid character (only numeric are supported).");
                pattName = PATT_SUPP2;
                // For a 2-digit supplement the pattern index is the value mod 4; for example, "34"
                // gives index 2.
                index = number % 4;
            }
            else if (supplement.Length == 5)
            {
                pattName = PATT_SUPP5;
                // For 5 digits the weights are 3 and 9 from the left, and the index is the sum mod
                // 10. For example, "52495" gives 15+18+12+81+15 = 141, so the index is 1.
                int checksum = base.GetCheckDigitOddEvenSum(supplement, 3, 9, PositionOrder.FromLeft);
                index = checksum % 10;
            }
            else
            {
                throw new InvalidProgramException($"{this.EncoderType} can not encode supplement string \"{supplement}\", length is {supplement.Length}, must be exact 2 or 5.");
            }
            return this.GetPattern(pattName, index);
        }
        /// <summary>
        /// Metoda vrací dictionary pro tabulku kódů EAN.
        /// Pokud dodaný <paramref name="partA"/> => code "0x" to "9x", kde x = "a"<br/>
        /// Pokud dodaný <paramref name="partB"/> => code "0x" to "9x", kde x = "b"<br/>
        /// Pokud dodaný <paramref name="partC"/> => code "0x" to "9x", kde x = "c"<br/>
        /// code "~" = TriplePad<br/>
        /// code "«" = supplement start<br/>
        /// code "×" = supplement divider<br/>
        /// code "»" = supplement end<br/>
        /// code "|" = divider<br/>
        /// </summary>
        /// <returns></returns>
        protected Dictionary<string, string> GetEanCodeTable(bool partA, bool partB, bool partC, bool supplement, bool separator)
        {
            var codeTable = new Dictionary<string, string>();

            if (partA)
            {
                codeTable.Add("0a", "0001101");
                codeTable.Add("1a", "0011001");
                codeTable.Add("2a", "0010011");
                codeTable.Add("3a", "0111101");
                codeTable.Add("4a", "0100011");
                codeTable.Add("5a", "0110001");
                codeTable.Add("6a", "0101111");
                codeTable.Add("7a", "0111011");
                codeTable.Add("8a", "0110111");
                codeTable.Add("9a", "0001011");
            }
            if (partB)
            {
                codeTable.Add("0b", "0100111");
                codeTable.Add("1b", "0110011");
                codeTable.Add("2b", "0011011");
                codeTable.Add("3b", "0100001");
                codeTable.Add("4b", "0011101");
                codeTable.Add("5b", "0111001");
                codeTable.Add("6b", "0000101");
                codeTable.Add("7b", "0010001");
                codeTable.Add("8b", "0001001");
                codeTable.Add("9b", "0010111");
            }
            if (partC)
            {
                codeTable.Add("0c", "1110010");
                codeTable.Add("1c", "1100110");
                codeTable.Add("2c", "1101100");
                codeTable.Add("3c", "1000010");
                codeTable.Add("4c", "1011100");
                codeTable.Add("5c", "1001110");
                codeTable.Add("6c", "1010000");
                codeTable.Add("7c", "1000100");
                codeTable.Add("8c", "1001000");
                codeTable.Add("9c", "1110100");
            }
            if (supplement)
            {
                // Supplement digit codes are useful only together with their parity tables, so
                // both are prepared here.
                this.PreparePatternTables(PATT_SUPP2, PATT_SUPP5);
                codeTable.Add("0o", "0003303");
                codeTable.Add("1o", "0033003");
                codeTable.Add("2o", "0030033");
                codeTable.Add("3o", "0333303");
                codeTable.Add("4o", "0300033");
                codeTable.Add("5o", "0330003");
                codeTable.Add("6o", "0303333");
                codeTable.Add("7o", "0333033");
                codeTable.Add("8o", "0330333");
                codeTable.Add("9o", "0003033");

                codeTable.Add("0e", "0300333");
                codeTable.Add("1e", "0330033");
                codeTable.Add("2e", "0033033");
                codeTable.Add("3e", "0300003");
                codeTable.Add("4e", "0033303");
                codeTable.Add("5e", "0333003");
                codeTable.Add("6e", "0000303");
                codeTable.Add("7e", "0030003");
                codeTable.Add("8e", "0003003");
                codeTable.Add("9e", "0030333");

                // Dictionary.Add throws on a duplicate key, so each part flag must not overlap
                // another key.
                codeTable.Add("~", "00000000");
                codeTable.Add("«", "3033");		// Supplement start
                codeTable.Add("×", "03");       // divider mezi číslicemi Supplement
                codeTable.Add("»", "03");       // Supplement End
            }
            if (separator)
            {
                codeTable.Add("[", "202");      // (No quiet zone added)   For UPC-E and UPC-A no extra quiet zone required 
                codeTable.Add("|", "02020");    // Middle: Divider         EAN, UPC...MIDDLE pattern 
                codeTable.Add("]", "202");      // (No quiet zone added)   For UPC-E and UPC-A no extra quiet zone required 
            }

            return codeTable;
        }
        #endregion

        #region Konstanty
        /// <summary>
        /// Interní delimiter použitý pouze v tabulce <see cref="CodeTable"/>
        /// </summary>
        protected const string CODE_DIVIDER = "|";
        /// <summary>
        /// Mezera mezi kódem a Supplement, hodnota "~"
        /// </summary>
        protected const string SUPPLEMENT_SPACE = "~";
        /// <summary>
        /// Začátek kódu Supplement, hodnota "«".
        /// </summary>
        protected const string SUPPLEMENT_START = "«";
        /// <summary>
        /// Oddělovač v kódu Supplement, hodnota "×"
        /// </summary>
        protected const string SUPPLEMENT_DIVIDER = "×";
        /// <summary>
        /// Konec kódu Supplement, hodnota "»"
        /// </summary>
        protected const string SUPPLEMENT_STOP = "»";
        /// <summary>
        /// Pattern pro EAN13
        /// </summary>
        protected const string PATT_EAN13 = "EAN13";
        /// <summary>
        /// UPC pattern A, part II, defaultní definice 0 (zcela běžný)
        /// </summary>
        protected const string PATT_UPCE0 = "UPCE0";
        /// <summary>
        /// UPC pattern B, part II, definice pro číslici 1
        /// </summary>
        protected const string PATT_UPCE1 = "UPCE1";
        /// <summary>
        /// Pattern pro Supplement dvou cifer
        /// </summary>
        protected const string PATT_SUPP2 = "SUPP2";
        /// <summary>
        /// Pattern pro Supplement pěti cifer
        /// </summary>
        protected const string PATT_SUPP5 = "SUPP5";
        #endregion
        #region Soukromá data
        /// <summary>
        /// Dictionary definovaných patternů
        /// </summary>
        private Dictionary<string, string[]> _PatternsDict;
        #endregion
    }
}
