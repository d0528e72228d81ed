using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Třída obsahující "Prvek Grafického <b>ř</b>ídícího <b>r</b>ozší<b>ř</b>ení" ze struktury <see cref="GifFrame"/>.
    /// Tento Prvek (<see cref="GifItem"/>) existuje pro animovaný GIF, i pro statický GIF.
    /// <para>
    /// Tato třída je z namespace <see cref="GifCoder"/>.
    /// </para>
    /// </summary>
    public class GifGraphicControlExtension : GifItem
    {
        /// <summary>
        /// Items are always built against the frame's owning Gif, so this item reads from and
        /// writes to that Gif's shared buffer.
        /// </summary>
        public GifGraphicControlExtension(GifFrame frame)
            : base(frame.Gif)
        {
            this.Frame = frame;
        }

        /// <summary>
        /// Načte a vrací instanci z aktuálního bufferu
        /// </summary>
        /// <param name="frame"></param>
        /// <returns></returns>
        internal static GifGraphicControlExtension Create(GifFrame frame)
        {
            GifGraphicControlExtension result = new GifGraphicControlExtension(frame);
            result.Read();
            return result;
        }
        /// <summary>
        /// Parent Frame buffer obsahující instanci tohoto objektu
        /// </summary>
        public GifFrame Frame { get; private set; }
        /// <summary>
        /// Hodnota 'disposalMethod' :<br/>
        /// 0 - Unspecified.<br/>
        /// 1 - Keep the decoder in place within this animation sequence. Graphic is left in place.<br/>
        /// 2 - Restore to background color. The area used by the graphic takes is set to the background color of the gif image <see cref="Gif.GlobalBackColor"/>.<br/>
        /// 3 - Restore to previous. The decoder is told to restore to the previously rendered frame.
        /// </summary>
        public int DisposalMethod { get; set; }
        /// <summary>
        /// Příznak, zda existuje User Input.
        /// </summary>
        public bool HasUserInput { get; set; }
        /// <summary>
        /// Příznak, zda existuje Transparent Color.
        /// </summary>
        public bool HasTransparentColor { get; set; }
        /// <summary>
        /// Delay v milisekundách. V rámci této hodnoty se provede animační krok na další frame.
        /// </summary>
        public int DelayTimeMiliseconds { get; set; }
        /// <summary>
        /// Index pro Transparent Color.
        /// </summary>
        public int TransparentColorIndex { get; set; }

        /// <summary>
        /// Metoda vrátí true, pokud v předaném GIF objektu je na aktuální pozici přítomný Prvek <see cref="GifGraphicControlExtension"/>.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static bool Match(GifBuffer buffer)
        {
            return (buffer.Remaining > 8 &&
                    buffer.Match(0x21, 0xF9, 0x04, null, null, null, null, 0x00));
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice
        /// </summary>
        internal override void Read()
        {
            // Match requires the fixed block size 4 and a zero terminator at offset 7, so a block
            // with any other layout is rejected rather than misread.
            if (!Match(this.Buffer)) throw new InvalidDataException("Can not read GraphicControlExtension of GIF file, data are wrong.");

            // Skips the introducer 0x21, the label 0xF9 and the block size byte, leaving the
            // pointer on the packed flags byte.
            this.Buffer.Skip(3);

            int b = this.Buffer.GetInt(1);
            // Disposal method occupies bits 2 to 4 of the packed byte; for example 0x09 gives
            // (0x09 & 0x1C) >> 2 = 2.
            this.DisposalMethod = (b & 0x1C) >> 2;
            this.HasUserInput = ((b & 0x02) != 0);
            this.HasTransparentColor = ((b & 0x01) != 0);
            // Two bytes little-endian, so bytes 0x0A 0x00 give 10; the value is kept exactly as
            // stored, without unit conversion.
            this.DelayTimeMiliseconds = this.Buffer.GetInt(2);
            this.TransparentColorIndex = this.Buffer.GetInt(1);

            // Consumes the zero block terminator already checked by Match.
            this.Buffer.Skip(1);
        }
        /// <summary>
        /// Zapíše obsah this do daného Stream
        /// </summary>
        /// <param name="stream"></param>
        internal override void Write(Stream stream)
        {
            this.ToStream(stream, 0x21, 1);
            this.ToStream(stream, 0xF9, 1);
            this.ToStream(stream, 0x04, 1);

            // Only the low three bits of DisposalMethod survive; a value of 9 is written as 1, so
            // values above 7 do not round-trip.
            int b = ((this.DisposalMethod & 0x07) << 2) |
                    (this.HasUserInput ? 0x02 : 0) |
                    (this.HasTransparentColor ? 0x01 : 0);
            this.ToStream(stream, b, 1);
            this.ToStream(stream, this.DelayTimeMiliseconds, 2);
            this.ToStream(stream, this.TransparentColorIndex, 1);
            // Block terminator; without it the next block would be read as part of this one.
            this.ToStream(stream, 0x00, 1);
        }
    }
}
