using System.Drawing;
using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Třída obsahující "Prvek Image Descriptor" ze struktury <see cref="GifFrame"/>.
    /// Tento Prvek (<see cref="GifItem"/>) existuje pro animovaný GIF, i pro statický GIF.
    /// <para>
    /// Tato třída je z namespace <see cref="GifCoder"/>.
    /// </para>
    /// </summary>
    public class GifImageDescriptor : GifItem
    {
        public GifImageDescriptor(GifFrame frame)
            : base(frame.Gif)
        {
            this.Frame = frame;
        }

        /// <summary>
        /// Načte a vrací instanci z aktuálního bufferu
        /// </summary>
        /// <param name="frame"></param>
        /// <returns></returns>
        internal static GifImageDescriptor Create(GifFrame frame)
        {
            GifImageDescriptor result = new GifImageDescriptor(frame);
            result.Read();
            return result;
        }
        /// <summary>
        /// Parent Frame buffer obsahující instanci tohoto objektu
        /// </summary>
        public GifFrame Frame { get; private set; }
        /// <summary>
        /// <see cref="Rectangle"/> obsahující aktuální obrázek frame
        /// </summary>
        public Rectangle ImageBounds { get; private set; }
        /// <summary>
        /// Příznak, zda existuje lokální Color Table
        /// </summary>
        public bool HasLocalColorTable { get; private set; }
        /// <summary>
        /// Příznak, zda obraz je Interlaced (tj. řádky obrazu jsou uloženy prokládaně)
        /// </summary>
        public bool IsInterlaced { get; private set; }
        /// <summary>
        /// Příznak, zda Color Table je setříděna
        /// </summary>
        public bool IsSorted { get; set; }
        /// <summary>
        /// Indikátor velikosti lokální Color Table. Reálný počet je 2 ^ (<see cref="SizeOfLocalColorTable"/> + 1)
        /// </summary>
        public int SizeOfLocalColorTable { get; set; }
        /// <summary>
        /// Přočet 2 ^ (<see cref="SizeOfLocalColorTable"/> + 1)
        /// </summary>
        public int LocalPaletteColorCount {
            // Returns 0 when there is no local table, so callers can use the count directly as the
            // number of palette entries to skip.
            get { return (this.HasLocalColorTable && this.SizeOfLocalColorTable >= 0 && this.SizeOfLocalColorTable < 8 ? (1 << (1 + this.SizeOfLocalColorTable)) : 0); }
        }

        /// <summary>
        /// Metoda vrátí true, pokud v předaném GIF objektu je na aktuální pozici přítomný Prvek <see cref="GifImageDescriptor"/>.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static bool Match(GifBuffer buffer)
        {
            // The descriptor is 10 bytes including the 0x2C separator; only the separator is
            // compared, the rest is parsed blindly.
            return (buffer.Remaining > 10 &&
                    buffer.Match(0x2C));
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice
        /// </summary>
        internal override void Read()
        {
            if (!Match(this.Buffer)) throw new InvalidDataException("Can not read GraphicControlExtension of GIF file, data are wrong.");

            // Skips the 0x2C separator so the next four reads get left, top, width and height.
            this.Buffer.Skip(1);

            int x = this.Buffer.GetInt(2);
            int y = this.Buffer.GetInt(2);
            int w = this.Buffer.GetInt(2);
            int h = this.Buffer.GetInt(2);
            this.ImageBounds = new Rectangle(x, y, w, h);

            int flags = this.Buffer.GetInt(1);
            this.HasLocalColorTable = ((flags & 0x80) != 0);
            this.IsInterlaced = ((flags & 0x40) != 0);
            this.IsSorted = ((flags & 0x20) != 0);
            // Only the size field is kept; the real table size is derived in
            // LocalPaletteColorCount, for example 3 gives 1 << 4 = 16 colours.
            this.SizeOfLocalColorTable = flags & 0x07;
        }
        /// <summary>
        /// Zapíše obsah this do daného Stream
        /// </summary>
        /// <param name="stream"></param>
        internal override void Write(Stream stream)
        {
            this.ToStream(stream, 0x2C, 1);
            this.ToStream(stream, this.ImageBounds.Left, 2);
            this.ToStream(stream, this.ImageBounds.Top, 2);
            this.ToStream(stream, this.ImageBounds.Width, 2);
            this.ToStream(stream, this.ImageBounds.Height, 2);
            // The & binds tighter than |, so only the size field is masked to three bits, matching
            // the layout read back in Read.
            int flags = (this.HasLocalColorTable ? 0x80 : 0) |
                        (this.IsInterlaced ? 0x40 : 0) |
                        (this.IsSorted ? 0x20 : 0) |
                        this.SizeOfLocalColorTable & 0x07;
            this.ToStream(stream, flags, 1);
        }
    }
}
