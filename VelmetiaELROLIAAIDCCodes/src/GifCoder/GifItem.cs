using System;
using System.Drawing;
using System.IO;
using System.Text;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Abstract předek pro záznam GIF formátu v <see cref="GifFrame"/>
    /// </summary>
    public abstract class GifItem
    {
        /// <summary>
        /// Konstruktor pro dědícího potomka
        /// </summary>
        /// <param name="owner"></param>
        public GifItem(Gif owner)
        {
            this.Gif = owner;
        }
        /// <summary>
        /// Načte svá data ze struktury GIF dat
        /// </summary>
        internal abstract void Read();
        /// <summary>
        /// Zapíše svá data do daného stream, včetně data původně načtená, ale i data nově edituovaná
        /// </summary>
        /// <param name="stream"></param>
        internal abstract void Write(Stream stream);
        /// <summary>
        /// Vrací string reprezentující Hex string aktuální objektu. 
        /// SLouží pro rychlou orientaci ve struktuře.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // The hex view comes from Write, so it shows what would be saved, including edits, not
            // the raw input.
            string text = this.GetType().Name + ": " + this.CreateHex(" ", ";   ", null);
            return text;
        }
        /// <summary>
        /// Vrací string reprezentující Hex string aktuální objektu. 
        /// SLouží pro rychlou orientaci ve struktuře.
        /// </summary>
        /// <param name="byteDelimiter">Oddělovač mezi bytes. Typicky <c>" "</c></param>
        /// <param name="rowsDelimiter">Oddělovač mezi řádky Hex. Obvykle <c>"\r\n"</c></param>
        /// <returns></returns>
        public string ToString(string byteDelimiter, string rowsDelimiter)
        {
            string text = this.CreateHex(byteDelimiter, rowsDelimiter, null);
            return text;
        }
        /// <summary>
        /// Vrací string reprezentující Hex string aktuální objektu. 
        /// SLouží pro rychlou orientaci ve struktuře.
        /// </summary>
        /// <param name="byteDelimiter">Oddělovač mezi bytes. Typicky <c>" "</c></param>
        /// <param name="rowsDelimiter">Oddělovač mezi řádky Hex. Obvykle <c>"\r\n"</c></param>
        /// <param name="maxLines">Maximální počet řádků. Třeba "10" = jen prvních 160 bytes. Zadejte null = celý this</param>
        /// <returns></returns>
        public string ToString(string byteDelimiter, string rowsDelimiter, int? maxLines)
        {
            string text = this.CreateHex(byteDelimiter, rowsDelimiter, maxLines);
            return text;
        }
        /// <summary>
        /// Vrací string reprezentující Hex string aktuální objektu. 
        /// SLouží pro rychlou orientaci ve struktuře.
        /// </summary>
        /// <param name="di">Oddělovač mezi bytes. Typicky <c>" "</c></param>
        /// <param name="dl">Oddělovač mezi řádky Hex. Obvykle <c>"\r\n"</c></param>
        /// <param name="maxLines">Maximální počet řádků. Třeba "10" = jen prvních 160 bytes. Zadejte null = celý this</param>
        /// <returns></returns>
        private string CreateHex(string di, string dl, int? maxLines)
        {
            StringBuilder sb = new StringBuilder();
            using (MemoryStream ms = new MemoryStream())
            {
                this.Write(ms);
                // GetBuffer can be longer than the written data, so only the first ms.Length bytes
                // are printed.
                var data = ms.GetBuffer();
                int length = (int)ms.Length;

                bool done = true;
                int lineNr = 0;

                for (int i = 0; i < length; i++)
                {
                    if ((i % 16) == 0) lineNr++;            // Přičíst počet řádků
                    // Lines are 16 bytes each; maxLines 10 stops after 160 bytes.
                    if (maxLines.HasValue && maxLines.Value < lineNr) break;    // Pokud zadám maximální povolený počet řádků, pak když je třeba 10 a aktuální řádek je větší, pak skončit cyklus, i když data nemám celá
                    // The row delimiter follows every 16th byte and the final byte, the byte
                    // delimiter follows all others.
                    done = ((i % 16) == 15 || i == (length - 1));
                    sb.Append(data[i].ToString("X2") + (done ? dl : di));
                }
                return sb.ToString();
            }
        }
        /// <summary>
        /// Reference na <see cref="GifCoder.Gif"/>, který je nositelem this = AutoProperty
        /// </summary>
        public Gif Gif { get; private set; }
        /// <summary>
        /// Buffer obsahující data, které je třeba editovat
        /// </summary>
        internal GifBuffer Buffer { get { return this.Gif.Buffer; } }
        /// <summary>
        /// Předpis, že záznam this spojen s konkrétním bufferem, bude načítat data z daného bufferu a v jeho aktuální pozici.
        /// <para>
        /// Volání této metody uloží aktuální pozici v Bufferu do <see cref="OriginalPointer"/>.
        /// Od té chvíle je this závislý na bufferu. To umožňuje pozdější načítání dat bez zbytečného načítání do explicitní struktury property.
        /// </para>
        /// </summary>
        protected void FixToBuffer()
        {
            // Records where this item starts; lazy reads and copy-back writes all seek back to
            // this position.
            this.OriginalPointer = this.Buffer.Pointer;
        }
        /// <summary>
        /// Připraví <see cref="OriginalLength"/> ze souřadnic na Bufferu, na který se vztahují properties <see cref="OriginalPointer"/> a <see cref="IsFixedToBuffer"/>.
        /// </summary>
        protected void StoreOriginalLength()
        {
            // Must be called after the item has been fully read, because the length is the current
            // pointer minus the start; for example start 100 and end 130 give 30.
            this.OriginalLength = (!this.IsFixedToBuffer ? (int?)null : (int?)(this.Buffer.Pointer - this.OriginalPointer));
        }
        /// <summary>
        /// Pokud this není spojen s bufferem (je <see cref="IsFixedToBuffer"/> = false), 
        /// pak hodnota zde je <c>null</c> = this dosud nebyl spojen s jeho aktuálním bufferem.
        /// <para>
        /// Jinak obsahuje hodnotu Buffer.Pointer platnou v době volání <see cref="FixToBuffer"/>.
        /// </para>
        /// </summary>
        protected int? OriginalPointer { get; private set; }
        /// <summary>
        /// <para>
        /// <c>Null</c> když this není spojen s konkrétním obsahem bufferu, nebo když jeho data byla editována.
        /// </para>
        /// <para>
        /// Kladné <c>Int</c> když this je spojen s konkrétním obsahem bufferu v pozici <see cref="OriginalPointer"/>. 
        /// Instance this reprezentuje konkrétní data ve vstupním bufferu o této délce.
        /// Uchováním Délky <see cref="OriginalLength"/> umožním zpětný zápis <see cref="Write(Stream)"/>
        /// např. <see cref="GifImageComment.Write(Stream)"/>.
        /// </para>
        /// </summary>
        protected int? OriginalLength { get; set; }
        /// <summary>
        /// True pokud this je spojen s konkrétním bufferem (a má <see cref="OriginalPointer"/>).
        /// </summary>
        protected bool IsFixedToBuffer { get { return this.OriginalPointer.HasValue; } }
        /// <summary>
        /// Metoda nastaví <see cref="GifItem.Buffer"/> na pozici prvku, ze kterého původně byl načten. Stav Bufferu PŘED touto operací uschová, 
        /// pro pozdější použití <see cref="BufferRestore"/>.
        /// </summary>
        protected void BufferToOriginalPointer()
        {
            if (!this.IsFixedToBuffer) throw new InvalidOperationException("Can not seek buffer to OriginalPointer, item is not fixed to buffer (has not OriginalPointer).");
            // Pairs with BufferRestore; every call must be matched by one pop or the pointer stack
            // grows.
            this.Buffer.PointerPush();
            this.Buffer.Pointer = this.OriginalPointer.Value;
        }
        /// <summary>
        /// Obnoví stav <see cref="GifItem.Buffer"/> před převedením na <see cref="OriginalPointer"/>.
        /// </summary>
        protected void BufferRestore()
        {
            this.Buffer.PointerPop();
        }
        /// <summary>
        /// Připraví blok pro načítání ze <see cref="GifItem.Buffer"/>, kde:<br/>
        /// - se na jeho počátku pozice přesune na <see cref="OriginalPointer"/>,<br/>
        /// - na konci scopu se <c>Pointer</c> v <c>Buffer</c> obnoví.
        /// </summary>
        /// <returns></returns>
        protected IDisposable BufferLocalScope()
        {
            if (!this.IsFixedToBuffer) throw new InvalidOperationException("Can not create local buffer scope, item is not fixed to buffer (has not OriginalPointer).");
            // The scope captures the current pointer before the move, so disposing restores the
            // caller's position, not the item's start.
            IDisposable result = this.Buffer.CreateLocalScope();
            this.Buffer.Pointer = this.OriginalPointer.Value;
            return result;
        }
        /// <summary>
        /// Do daného Stream vloží jednotlivé znaky textu jako byty; znaky mimo rozsah 0-255 jako <c>0x00</c>.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="value"></param>
        protected void ToStream(Stream stream, string value)
        {
            string txt = value;
            for (int i = 0; i < txt.Length; i++)
            {
                var ch = txt[i];
                int val = (int)ch;
                // Characters outside 0 to 255 are written as 0x00, so the byte count always equals
                // the string length.
                if (val >= 0 && val < 256)
                    stream.WriteByte((byte)val);
                else
                    stream.WriteByte((byte)0x00);
            }
        }
        /// <summary>
        /// Do daného Stream vloží daný počet bytes z <paramref name="value"/>, a to v pořadí LittleEndian, od Low-Byte.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="value"></param>
        /// <param name="length"></param>
        protected void ToStream(Stream stream, int value, int length)
        {
            int value2 = value;
            for (int i = 0; i < length; i++)
            {
                // Little-endian: 0x1234 with length 2 writes 34 12; bits beyond length bytes are
                // dropped.
                int value3 = value2 & 0xFF;
                stream.WriteByte((byte)value3);
                value2 >>= 8;
            }
        }
        /// <summary>
        /// Do daného Stream vloží tři byty RGB z <paramref name="value"/>; bez Alpha.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="value"></param>
        protected void ToStream(Stream stream, Color value)
        {
            stream.WriteByte(value.R);                          //  1B          RColor
            stream.WriteByte(value.G);                          //  1B          GColor
            stream.WriteByte(value.B);                          //  1B          BColor
        }
    }
}
