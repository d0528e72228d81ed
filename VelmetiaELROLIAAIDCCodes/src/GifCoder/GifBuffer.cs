using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Buffer, obsahující kompletní vstupní data pro jeden soubor GIF, servírující pro čtení vstupní hodnoty
    /// </summary>
    internal class GifBuffer
    {
        /// <summary>
        /// Načte soubor do this bufferu
        /// </summary>
        /// <param name="fileName"></param>
        public GifBuffer(string fileName)
        {
            // The whole file is held in memory; items keep only offsets into this array.
            this._Data = File.ReadAllBytes(fileName);
            this._Length = _Data.Length;
            this._Pointer = 0;
            this._Stack = new Stack<int>();
        }
        /// <summary>
        /// Načte data ze streamu do this bufferu
        /// </summary>
        /// <param name="stream"></param>
        public GifBuffer(Stream stream)
        {
            using (var ms = new MemoryStream())
            {
                stream.CopyTo(ms);
                this._Data = ms.ToArray();
            }
            this._Length = _Data.Length;
            this._Pointer = 0;
            this._Stack = new Stack<int>();
        }
        /// <summary>
        /// Aktuální pozice pro čtení dalšího prvku z <see cref="_Data"/>.
        /// </summary>
        internal int Pointer { get { return (_Pointer < 0 ? 0 : _Pointer); } set { _Pointer = (value < 0 ? 0 : value); } }
        /// <summary>
        /// Délka <see cref="_Data"/> celkem
        /// </summary>
        internal int Length { get { return _Length; } }
        /// <summary>
        /// Aktuální délka zbývající <see cref="_Data"/> pro čtení, od <see cref="Pointer"/> po <see cref="Length"/>.
        /// </summary>
        internal int Remaining { get { return _Length - this.Pointer; } }
        /// <summary>
        /// Pokud <see cref="Pointer"/> je v rozsahu <c>0 &lt;= pointer &lt; Length</c>.
        /// </summary>
        internal bool HasData { get { return (this._Pointer >= 0 && this._Pointer < this._Length); } }
        /// <summary>
        /// Uschová si aktuální pozici <see cref="Pointer"/> stranou v this.<see cref="_Stack"/>
        /// </summary>
        internal void PointerPush()
        {
            this._Stack.Push(this.Pointer);
        }
        /// <summary>
        /// Obnoví <see cref="Pointer"/> z <see cref="_Stack"/>
        /// </summary>
        internal void PointerPop()
        {
            // Throws if no matching PointerPush was made.
            this.Pointer = this._Stack.Pop();
        }
        /// <summary>
        /// Přesune pozici <see cref="Pointer"/> o daný pohyb
        /// </summary>
        /// <param name="offset"></param>
        internal void Skip(int offset)
        {
            this.Pointer += offset;
        }
        /// <summary>
        /// Vrací <see cref="IDisposable"/> reprezentující blok pracující s aktuálním bufferem, v němž se bez závislosti na okolí změní <c>Pointer</c>,
        /// a na konci scopu se <c>Pointer</c> zase vrátí na původní.
        /// </summary>
        /// <returns></returns>
        internal IDisposable CreateLocalScope()
        {
            return new LocalScope(this);
        }
        /// <summary>
        /// Overload <see cref="Match(int?[])"/>
        /// </summary>
        /// <param name="pattern"></param>
        /// <returns></returns>
        internal bool Match(string pattern)
        {
            if (pattern == null) return false;
            var rawPattern = pattern.ToCharArray().ToList().ConvertAll(c => (int?)c).ToArray();
            return this.Match(rawPattern);
        }
        /// <summary>
        /// Vyhledá, zda data na aktuální pozici <see cref="Pointer"/> odpovídají dané <paramref name="pattern"/>.
        /// <para>
        /// Pokud na pozici buffer <see cref="Remaining"/> pro čtení je kratší než <paramref name="pattern"/>, pak metoda vrací false.
        /// </para>
        /// <para>
        /// Pokud odpovídající hodnota v <paramref name="pattern"/> je = NULL, pak neřeší.
        /// </para>
        /// </summary>
        /// <param name="pattern"></param>
        /// <returns></returns>
        internal bool Match(params int?[] pattern)
        {
            int patternLength = pattern.Length;
            // A pattern longer than the remaining data never matches, which also keeps the index
            // below from leaving the array.
            if (patternLength > this.Remaining) return false;

            int p = this._Pointer;
            for (int i = 0; i < patternLength; i++)
            {   // Hodnoty NULL v pattern se neporovnávají:
                // Null entries are wildcards, used for variable bytes such as the flags and delay
                // of a control block.
                if (pattern[i].HasValue && pattern[i].Value != this._Data[p + i]) return false;
            }
            return true;
        }
        /// <summary>
        /// Načte a vrací string o dané délce s posunem pozice <see cref="Pointer"/>.
        /// <para>
        /// Načítá jednotlivé byty <see cref="GetNextOne()"/>, tedy jednoduchá Ascii metoda.
        /// </para>
        /// </summary>
        /// <param name="length"></param>
        /// <returns></returns>
        internal string GetString(int length)
        {
            string result = "";
            for (int i = 0; i < length; i++)
            {
                if (!this.HasData) break;
                // Each byte becomes one char of the same code, so bytes 128 to 255 map to Latin-1
                // code points.
                result += ((char)this.GetNextOne()).ToString();
            }
            return result;
        }
        /// <summary>
        /// Načte a vrací integer daný počtem bytů <paramref name="length"/>.
        /// <para>
        /// Skládá byty jako Little-Endian, tedy <c>B1 + B2 * 256 + B3 * 256^2 + B4 * 256^3</c>.
        /// Pokud není přečten požadovaný počet bytů, je vrácena pouze celkem přečtená část.
        /// </para>
        /// </summary>
        /// <param name="length">Počet bytů k načtení. Standardně se zadává 1, 2, nebo 3 </param>
        /// <returns></returns>
        internal int GetInt(int length)
        {
            int result = 0;
            int fact = 1;
            for (int i = 0; i < length; i++)
            {
                // Running out of data returns only the part read so far instead of throwing.
                if (!this.HasData) break;
                result += fact * this.GetNextOne();
                // Stops after four bytes, because a fifth factor would overflow int.
                if (fact > 16777215) break; // více než 4 byty se do Int nevejdou
                fact *= 256;
            }
            return result;
        }
        /// <summary>
        /// Načte a vrací jeden prvek z aktuální pozice <see cref="Pointer"/> a zvyšuje ji o jedničku.
        /// </summary>
        /// <returns></returns>
        internal int GetNextOne()
        {
            // -1 marks end of data; callers such as GetColor check Remaining first so this does
            // not reach a colour.
            if (!this.HasData) return -1;
            return this._Data[this._Pointer++];
        }
        /// <summary>
        /// Načte další požadovaný počet bytes do daného stream, od pozice <see cref="Pointer"/>, nejvýše však do konce dat.
        /// Pozici <see cref="Pointer"/> posouvá o počet načtených bytes.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="length"></param>
        internal void GetBytes(Stream stream, int length)
        {
            int remaining = this.Remaining;
            // Copies at most what is left, unlike ToStream below, which throws on a short buffer.
            int len = length < remaining ? length : remaining;
            stream.Write(this._Data, this.Pointer, len);
            this.Skip(len);
        }
        /// <summary>
        /// Načte a vrací barvu z aktuální pozice <see cref="Pointer"/>.
        /// </summary>
        /// <returns></returns>
        internal Color GetColor()
        {
            Color result = Color.Empty;
            // With fewer than 3 bytes left the pointer is not moved and Color.Empty is returned.
            if (this.Remaining >= 3)
            {
                int r = this.GetNextOne();
                int g = this.GetNextOne();
                int b = this.GetNextOne();
                result = Color.FromArgb(r, g, b);
            }
            return result;
        }
        /// <summary>
        /// Zapíše další daný počet bytes z aktuální pozice <see cref="Pointer"/> do daného stream, a pozici posune za ně.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="length"></param>
        internal void ToStream(Stream stream, int length)
        {
            if (length > this.Remaining) throw new InvalidDataException("Can not put data from buffer to stream: requested length = " + length.ToString() + "; remaining data length in buffer = " + this.Remaining.ToString());
            stream.Write(this._Data, this.Pointer, length);
            this.Pointer += length;
        }

        /// <summary>
        /// Lokální scope pracující s bufferem, řeší restore <see cref="GifBuffer.Pointer"/> na konci používání tohoto scopu
        /// </summary>
        protected class LocalScope : IDisposable
        {
            private GifBuffer _Buffer;
            private int _Pointer;
            /// <summary>Konstruktor</summary>
            /// <param name="buffer"></param>
            public LocalScope(GifBuffer buffer)
            {
                this._Buffer = buffer;
                this._Pointer = buffer.Pointer;                 // Zapamatuji si výchozí pozici bufferu
            }
            void IDisposable.Dispose()
            {
                // Dispose runs once in effect; the buffer reference is cleared, so a second call
                // does nothing.
                if (this._Buffer != null) this._Buffer.Pointer = this._Pointer;         // Obnovím původní pozici bufferu
                this._Buffer = null;                            // Instanci uvolním
            }
        }        
        /// <summary>
        /// Data v byte-array, ze kterých tvořím prvky <see cref="GifFrame"/>
        /// </summary>
        private byte[] _Data;
        /// <summary>
        /// Délka dat v <see cref="_Data"/>
        /// </summary>
        private int _Length;
        /// <summary>
        /// Aktuální pozice <see cref="_Data"/>, platná pro čtení dalšího prvku
        /// </summary>
        private int _Pointer;
        /// <summary>
        /// Stack pro uschování pozice <see cref="Pointer"/>
        /// </summary>
        private Stack<int> _Stack;


    }
}
