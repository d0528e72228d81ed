using System;
using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Třída obsahující "Prvek Trailer obrazu" ze struktury <see cref="Gif"/>.
    /// Tento Prvek (<see cref="GifItem"/>) existuje pro animovaný GIF, i pro statický GIF, a to jen jeden za celým Gif.
    /// <para>
    /// Tato třída je z namespace <see cref="GifCoder"/>.
    /// </para>
    /// </summary>
    public class GifTrailer : GifItem
    {
        public GifTrailer(Gif gif)
            : base(gif)
        { }

        /// <summary>
        /// Načte a vrací instanci z aktuálního bufferu
        /// </summary>
        /// <param name="gif"></param>
        /// <returns></returns>
        internal static GifTrailer Create(Gif gif)
        {
            GifTrailer result = new GifTrailer(gif);
            result.Read();
            return result;
        }

        /// <summary>
        /// Příznak, zda Prvek <see cref="GifTrailer"/> existuje na aktuální pozici v předané buffer struktuře.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static bool Match(GifBuffer buffer)
        {
            // The trailer is the single byte ';' (0x3B) that ends the file.
            return (buffer.Remaining > 0 &&
                    buffer.Match((int)';'));
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice
        /// </summary>
        internal override void Read()
        {
            if (!Match(this.Buffer)) throw new InvalidDataException("Can not read Trailer of GIF file, data are wrong.");

            this.Buffer.Skip(1);
        }
        /// <summary>
        /// Zapíše obsah this do daného Stream
        /// </summary>
        /// <param name="stream"></param>
        internal override void Write(Stream stream)
        {
            this.ToStream(stream, (int)';', 1);
        }
    }
}
