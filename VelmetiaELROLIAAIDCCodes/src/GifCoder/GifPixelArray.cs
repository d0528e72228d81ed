using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Třída obsahující "Prvek pole pixelů" ze struktury <see cref="GifFrame"/>.
    /// Tento Prvek (<see cref="GifItem"/>) existuje pro animovaný GIF, i pro statický GIF.
    /// <para>
    /// Tato třída je z namespace <see cref="GifCoder"/>.
    /// </para>
    /// </summary>
    public class GifPixelArray : GifItem
    {
        public GifPixelArray(GifFrame frame)
            : base(frame.Gif)
        {
            this.Frame = frame;
        }

        /// <summary>
        /// Načte a vrací instanci z aktuálního bufferu
        /// </summary>
        /// <param name="frame"></param>
        /// <returns></returns>
        internal static GifPixelArray Create(GifFrame frame)
        {
            GifPixelArray result = new GifPixelArray(frame);
            result.Read();
            return result;
        }
        /// <summary>
        /// Parent Frame buffer obsahující instanci tohoto objektu
        /// </summary>
        public GifFrame Frame { get; private set; }
        /// <summary>
        /// Počáteční hodnota "číslice" <see cref="LzwBytes"/>.
        /// </summary>
        public int LzwInitialSize { get; private set; }
        /// <summary>
        /// Délka prvku <see cref="LzwBytes"/>.
        /// Může být <c>-1</c>, pokud <see cref="LzwBytes"/> byly nastaveny explicitně.
        /// </summary>
        public int LzwLength { get { return (this.OriginalLength.HasValue ? this.OriginalLength.Value : -1); } }
        /// <summary>
        /// Komprimovaný byte-array
        /// </summary>
        public byte[] LzwBytes
        {
            // Lazy load relies on OriginalPointer; BufferLocalScope throws if the item was never
            // fixed to the buffer.
            get { if (this._LzwBytes == null) this._ReadLzwBytes(); return this._LzwBytes; }
            // Setting bytes clears OriginalLength, making LzwLength -1, and Write then encodes
            // the new bytes instead of copying the original ones.
            set { this._LzwBytes = value; this.OriginalLength = null; }
        }
        private byte[] _LzwBytes;

        /// <summary>
        /// Metoda vrátí true, pokud v předaném GIF objektu je na aktuální pozici přítomný Prvek <see cref="GifPixelArray"/>.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static bool Match(GifBuffer buffer)
        {
            // No signature exists for image data, so any position with more than 3 bytes left is
            // accepted.
            return (buffer.Remaining > 3);
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice
        /// </summary>
        internal override void Read()
        {
            if (!Match(this.Buffer)) throw new InvalidDataException("Can not read PixelArray of GIF file, data are wrong.");

            // Řízení jako ValueBuffer, ale nikoliv jako LazyBuffer:
            //  V této metodě Read do "this" načítáme jen jednoznačné a potřebné hodnoty s konstantní délkou.
            // Read() (this metoda) nenačítá větší obsah Byte-Arraye
            this.FixToBuffer();
            // The LZW minimum code size byte precedes the sub-blocks and is counted in the stored
            // length.
            this.LzwInitialSize = this.Buffer.GetInt(1);
            // false only skips the sub-blocks to measure them; the bytes are loaded on first
            // access to LzwBytes.
            this._LzwBytes = this._ProcessLzwBytes(false);
            this.StoreOriginalLength();
        }
        /// <summary>
        /// Zapíše obsah this do daného Stream
        /// </summary>
        /// <param name="stream"></param>
        internal override void Write(Stream stream)
        {   // Zpětný zápis do streamu: "pomocí bufferu":
            // Unedited bytes are copied from the buffer; the scope moves the pointer there and
            // restores it afterwards.
            using (this.BufferLocalScope())
            {
                int length = this.LzwLength;
                if (length >= 0)
                    this.Buffer.ToStream(stream, length);
                else
                {   // Editované LzwBytes se zapíšou ručně, v blocích nejvýše 255 bytů, ukončeno 0
                    var lzwBytes = this.LzwBytes;
                    this.ToStream(stream, this.LzwInitialSize, 1);
                    for (int i = 0; i < lzwBytes.Length; i += 0xFF)
                    {
                        int blockLength = (lzwBytes.Length - i < 0xFF ? lzwBytes.Length - i : 0xFF);
                        this.ToStream(stream, blockLength, 1);
                        stream.Write(lzwBytes, i, blockLength);
                    }
                    this.ToStream(stream, 0x00, 1);
                }
            }
        }
        /// <summary>
        /// Načte byte-array pixelů ze struktury <see cref="GifPixelArray"/>.
        /// </summary>
        private void _ReadLzwBytes()
        {
            //  Načítáme všechna data do pole "byte" v aplikační paměti.
            // Podle potřeby to umožňuje libovolný přístup do struktury dat
            using (this.BufferLocalScope())
            {
                this.Buffer.Skip(1);
                this._LzwBytes = this._ProcessLzwBytes(true);
            }
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice. 
        /// Tento prvek obsahuje bloky nejvýše 255 bytů, ukončeno 0, a tyto byty jsou v komprimovaném tvaru <see cref="LzwBytes"/>.
        /// </summary>
        private byte[] _ProcessLzwBytes(bool getContent)
        {
            var buffer = this.Buffer;
            byte[] lzwBytes = null;

            using (var ms = new MemoryStream())
            {
                while (buffer.Remaining > 0)
                {   //  Pozice na délku bloku: 1 až 255, nebo 0 = konec
                    int length = buffer.GetInt(1);          //  1B          -    Length of LZW block to read, or 0 for end of array
                    if (length == 0) break;
                    // A declared block longer than the remaining data is truncated instead of
                    // failing.
                    if (buffer.Remaining < length) length = buffer.Remaining;
                    if (getContent)
                        buffer.GetBytes(ms, length);        //  {Length}B   -    LZW bytes, no delimiters
                    else
                        buffer.Skip(length);
                }
                // With getContent false the method returns null, which is what keeps _LzwBytes
                // unloaded after Read.
                if (getContent) lzwBytes = ms.ToArray();
            }

            return lzwBytes;
        }
    }
}
