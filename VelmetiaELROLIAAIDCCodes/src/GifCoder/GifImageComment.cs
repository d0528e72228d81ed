using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
    /// <summary>
    /// Třída obsahující "Prvek <b>Komentáře</b> obrazu" ze struktury <see cref="GifFrame"/>.
    /// Tento Prvek (<see cref="GifItem"/>) existuje pro animovaný GIF, i pro statický GIF.
    /// <para>
    /// Tato třída je z namespace <see cref="GifCoder"/>.
    /// </para>
    /// </summary>
    public class GifImageComment : GifItem
    {
        public GifImageComment(GifFrame frame)
            : base(frame.Gif)
        {
            this.Frame = frame;
        }

        /// <summary>
        /// Načte a vrací instanci z aktuálního bufferu
        /// </summary>
        /// <param name="frame"></param>
        /// <returns></returns>
        internal static GifImageComment Create(GifFrame frame)
        {
            GifImageComment result = new GifImageComment(frame);
            result.Read();
            return result;
        }
        /// <summary>
        /// Parent Frame buffer obsahující instanci tohoto objektu
        /// </summary>
        public GifFrame Frame { get; private set; }
        /// <summary>
        /// Text komentáře
        /// </summary>
        public string Comment
        {
            get { if (this._Comment == null) this._ReadComment(); return this._Comment; }
            // Clearing OriginalLength makes Write encode the new text instead of copying the
            // original bytes.
            set { this._Comment = value; this.OriginalLength = null; }
        }
        private string _Comment;

        /// <summary>
        /// Metoda vrátí true, pokud v předaném GIF objektu je na aktuální pozici přítomný Prvek <see cref="GifImageComment"/>.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static bool Match(GifBuffer buffer)
        {
            return (buffer.Remaining > 3 &&
                    buffer.Match(0x21, 0xFE));
        }
        /// <summary>
        /// Provede načtení dat ze vstupního bufferu, kde je aktuální pozice
        /// </summary>
        internal override void Read()
        {
            if (!Match(this.Buffer)) throw new InvalidDataException("Can not read ImageComment of GIF file, data are wrong.");

            // Řízení jako ValueBuffer, ale nikoliv jako LazyBuffer:
            //  V této metodě Read do "this" načítáme jen jednoznačné a potřebné hodnoty s konstantní délkou.
            // Read() (this metoda) nenačítá větší obsah Stringy:
            this.FixToBuffer();
            // Passing false walks the sub-blocks only to find their end; _Comment stays null so
            // the text is read lazily on first access.
            this._Comment = this._ProcessComment(false);
            // Must follow _ProcessComment, because the length is the distance the pointer moved
            // past the whole comment block.
            this.StoreOriginalLength();
        }
        /// <summary>
        /// Zapíše obsah this do daného Stream
        /// </summary>
        /// <param name="stream"></param>
        internal override void Write(Stream stream)
        {
            // An unedited comment is copied byte for byte from the buffer, so its sub-block layout
            // and characters stay exactly as read.
            if (this.OriginalLength.HasValue)
            {   // Zpětný zápis do streamu: "pomocí bufferu"
                using (this.BufferLocalScope())
                {
                    this.Buffer.ToStream(stream, this.OriginalLength.Value);
                }
            }
            else if (this._Comment != null)
            {   // Editovaný Comment v this se zapíše ručně
                this.ToStream(stream, 0x21, 1);
                this.ToStream(stream, 0xFE, 1);
                string txt = this.Comment;
                while (txt != null && txt.Length > 0)
                {
                    // Sub-blocks are capped at 254 characters; a 300-character text is written as
                    // blocks of 254 and 46.
                    int length = (txt.Length < 0xFE ? txt.Length : 0xFE);
                    this.ToStream(stream, length, 1);
                    var chars = txt.Substring(0, length);
                    foreach (var c in chars)
                    {
                        // Characters above 127 are written as 127, so non-ASCII text does not
                        // round-trip.
                        int value = (c > 127 ? 127 : c);
                        this.ToStream(stream, value, 1);
                    }
                    txt = txt.Substring(length);
                }
                // Zero-length sub-block ends the extension; an empty text therefore produces only
                // 21 FE 00.
                this.ToStream(stream, 0x00, 1);
            }
        }
        /// <summary>
        /// Načte text záznamu
        /// </summary>
        private void _ReadComment()
        {
            //  COMMENT Extension
            // -------------------
            // Optional field.
            // Starts with 21 FE.
            // String is stored as ASCII. The first byte indicates the length of character data. <= 254.
            using (this.BufferLocalScope())
            {
                this._Comment = this._ProcessComment(true);
            }
        }
        /// <summary>
        /// Metoda zpracuje sekvenci záznamu Comments ve standardu GIF formátu
        /// </summary>
        /// <param name="getContent">Zadejte true k načtení dat do this</param>
        /// <returns></returns>
        private string _ProcessComment(bool getContent)
        {
            var buffer = this.Buffer;
            string comment = "";

            buffer.Skip(2);                             // Pozice = na GifExtensions.Comment.Length
            // Stops at the zero terminator or the end of data, so a truncated file ends the loop
            // instead of throwing.
            while (buffer.Remaining > 0)
            {   //  GifExtensions.Comment.Length : 1B          -    Length of Comment text to read
                int length = buffer.GetInt(1);
                if (length == 0) break;
                // A sub-block declared longer than the remaining data is cut to what is left.
                if (buffer.Remaining < length) length = buffer.Remaining;
                if (getContent)
                    comment += buffer.GetString(length);     //  GifExtensions.Comment.Text   : {Length}B    -    Text
                else
                    buffer.Skip(length);
            }

            return (getContent ? comment : null);
        }
    }
}
