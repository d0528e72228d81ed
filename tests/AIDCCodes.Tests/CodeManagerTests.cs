/*
 * Encodes text through CodeManager into bitmaps, SVG buffers and files, then checks each result by
 * decoding it with the ZXing reader or by parsing the SVG markup, so every test is a round trip
 * from text to image and back. Read limits the reader to one expected format, and Svg turns an SVG
 * buffer into a string for regular expressions. Further tests cover the QR message builders, the
 * CodeControl painting path, rewriting a GIF, and encoder lookup, which includes an encoder type
 * declared in this class.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Velmetia.ELROLIA.AIDCCodes;
using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;
using Velmetia.ELROLIA.AIDCCodes.QrCode;
using Xunit;
using ZXing;

public class CodeManagerTests
{
    /// <summary>
    /// Allowing only the expected format keeps the reader from reporting another symbology. Decode
    /// returns null when it finds nothing, so callers use ?.Text and a failed read fails the
    /// equality check instead of throwing.
    /// </summary>
    static Result Read(Bitmap bitmap, BarcodeFormat format)
    {
        var reader = new BarcodeReader { Options = { PossibleFormats = new[] { format }, TryHarder = true } };
        return reader.Decode(bitmap);
    }

    [Fact]
    public void QrCodeReadsBack()
    {
        string content = "https://example.com/faktura/2024-001";
        // The encoder is chosen by its name as a string here, while other tests pass a CodeType
        // value.
        using (var bitmap = CodeManager.EncodeToBitmap(content, 4, "QrCode"))
            Assert.Equal(content, Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
    }

    [Fact]
    public void QrCodeReadsBackAcrossVersionsAndLevels()
    {
        // Lengths that need versions from 1 up to beyond 7 (with version information), at every level.
        foreach (ErrorCorrectionLevel level in Enum.GetValues(typeof(ErrorCorrectionLevel)))
            foreach (int length in new[] { 5, 40, 120, 300 })
            {
                // Letters frame the digit run so that uppercase, digits and lowercase share one
                // content. The length is the digit count plus 5, so 300 digits give 305
                // characters.
                string content = "AB" + new string('7', length) + "xyz";
                // This overload takes a CodeType and a QrCodeSetting, which carries the error
                // correction level of the current iteration.
                using (var bitmap = CodeManager.EncodeToBitmap(content, 3, (CodeType)CodeType.QrCode, new QrCodeSetting { ErrorLevel = level }))
                    Assert.Equal(content, Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
            }
    }

    [Fact]
    public void QrCodeCarriesCzechText()
    {
        // Czech letters outside ASCII check that the characters come back as the same string.
        string content = "Příliš žluťoučký kůň";
        using (var bitmap = CodeManager.EncodeToBitmap(content, 4, "QrCode"))
            Assert.Equal(content, Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
    }

    [Fact]
    public void Code128ReadsBack()
    {
        using (var bitmap = CodeManager.EncodeToBitmap("FENIX-2024-001", 3, "Code128"))
            Assert.Equal("FENIX-2024-001", Read(bitmap, BarcodeFormat.CODE_128)?.Text);
    }

    [Fact]
    public void Pdf417ReadsBack()
    {
        string content = "Faktura 2024-001, castka 1234.50 CZK";
        using (var bitmap = CodeManager.EncodeToBitmap(content, 3, "Pdf417"))
            Assert.Equal(content, Read(bitmap, BarcodeFormat.PDF_417)?.Text);
    }

    [Fact]
    public void OneDimensionalCodesReadBackWithTheirSpecialCharacters()
    {
        // One reader serves all three symbologies, so it sets no format filter.
        // ReturnCodabarStartEnd keeps the start and stop letters B and C in the text, and
        // UseCode39ExtendedMode maps Code 39 shift pairs back to lowercase letters and symbols
        // such as $ and %.
        var reader = new BarcodeReader { Options = { TryHarder = true, ReturnCodabarStartEnd = true, UseCode39ExtendedMode = true } };
        using (var bitmap = CodeManager.EncodeToBitmap("B123+45C", 3, "Codabar"))
            Assert.Equal("B123+45C", reader.Decode(bitmap)?.Text);
        using (var bitmap = CodeManager.EncodeToBitmap("Cena $5 + 10%/ks", 3, "Code39Ext"))
            Assert.Equal("Cena $5 + 10%/ks", reader.Decode(bitmap)?.Text);
        // UPC-E is read from a white page, as its reader wants more quiet zone after the end guard than the image has.
        using (var bitmap = CodeManager.EncodeToBitmap("01234565", 3, "UPC_E"))
        using (var page = new Bitmap(bitmap.Width + 60, bitmap.Height))
        {
            // The copy is drawn 30 pixels from the left on a page 60 pixels wider, which leaves 30
            // white pixels on each side.
            using (var graphics = Graphics.FromImage(page))
            {
                // A new Bitmap starts as transparent black, so the page is cleared to white to
                // give a light quiet zone.
                graphics.Clear(Color.White);
                graphics.DrawImage(bitmap, 30, 0, bitmap.Width, bitmap.Height);
            }
            Assert.Equal("01234565", reader.Decode(page)?.Text);
        }
    }

    /// <summary>
    /// Decodes the returned buffer as UTF-8 so tests can match SVG elements with regular
    /// expressions.
    /// </summary>
    static string Svg(string content, CodeType codeType) =>
        System.Text.Encoding.UTF8.GetString(CodeManager.EncodeToBuffer(content, codeType, 0, 0, ImageType.Svg));

    [Fact]
    public void Standard2of5BarsCarryTheDigits()
    {
        // Bars only: wide bars weigh 1, 2, 4, 7 and parity; 4 + 7 stands for 0. Start and stop have three bars each.
        var bars = Regex.Matches(Svg("0123456789", CodeType.Standard2of5), "<rect x=\"\\d+\" y=\"\\d+\" width=\"(\\d+)\" height=\"\\d+\" />")
            .Cast<Match>().Select(m => int.Parse(m.Groups[1].Value)).ToList();
        // The narrowest bar is taken as the narrow element, so the test needs no module size from
        // the encoder.
        int narrow = bars.Min();
        // Drops the three start bars and the three stop bars. A bar counts as wide when it is
        // wider than 1.5 narrow bars: with a narrow width of 3, 3 * 3 / 2 = 4, so widths of 5 and
        // up are wide.
        var wide = bars.Skip(3).Take(bars.Count - 6).Select(w => w > narrow * 3 / 2).ToList();
        string digits = "";
        // Each digit spans five bars, hence the step of 5.
        for (int i = 0; i < wide.Count; i += 5)
        {
            // Adds the weights of the wide bars among the first four, which ignores the parity
            // bar. For digit 3 the bars weighing 1 and 2 are wide, and 1 + 2 = 3.
            int value = new[] { 1, 2, 4, 7 }.Where((weight, k) => wide[i + k]).Sum();
            // A sum of 11 can only come from 4 + 7, which stands for 0.
            digits += value == 11 ? 0 : value;
        }
        Assert.Equal("0123456789", digits);
    }

    [Fact]
    public void Code11AddsTheCheckDigitWeightedFromTheRight()
    {
        // 3*1 + 2*2 + 1*3 = 10, which is written as '-'.
        var label = Regex.Matches(Svg("123", CodeType.Code11), "<text [^>]*>([^<]*)</text>").Cast<Match>().Select(m => m.Groups[1].Value);
        // Joins every text element so the whole label, including the appended check character, is
        // compared at once.
        Assert.Equal("123-", string.Concat(label));
    }

    [Fact]
    public void SvgLabelWithAnAmpersandIsWellFormedXml()
    {
        // XDocument.Load throws on an unescaped ampersand, so this test fails before its assertion
        // if the label is not escaped.
        string svg = Svg("R&D-7", CodeType.Code128);
        // DtdProcessing.Ignore lets a DOCTYPE pass, because the default setting, Prohibit, would
        // throw on one.
        var settings = new System.Xml.XmlReaderSettings { DtdProcessing = System.Xml.DtdProcessing.Ignore };
        using (var xml = System.Xml.XmlReader.Create(new StringReader(svg), settings))
        {
            var document = System.Xml.Linq.XDocument.Load(xml);
            // Element values come back unescaped, so they equal the raw content only when the
            // markup escaped it exactly once.
            Assert.Equal("R&D-7", string.Concat(document.Descendants().Where(e => e.Name.LocalName == "text").Select(e => e.Value)));
        }
    }

    [Fact]
    public void EncodeToFileWritesTheImageAndReportsAMissingTarget()
    {
        // A GUID in the file name keeps repeated or parallel runs from colliding in the temp
        // directory.
        string file = Path.Combine(Path.GetTempPath(), "AIDCCodesTests" + Guid.NewGuid().ToString("N") + ".png");
        // EncodeToFile reports success as a null or empty string and failure as a message; it does
        // not throw.
        Assert.True(string.IsNullOrEmpty(CodeManager.EncodeToFile("8591234567893", "EAN13", 3, file)));
        // The Bitmap is disposed before File.Delete because GDI+ keeps the file locked while the
        // image is open.
        using (var bitmap = new Bitmap(file))
            Assert.Equal("8591234567893", Read(bitmap, BarcodeFormat.EAN_13)?.Text);
        File.Delete(file);
        Assert.False(string.IsNullOrEmpty(CodeManager.EncodeToFile("8591234567893", "EAN13", 3, "")));
    }

    [Fact]
    public void SvgTurnedAQuarterKeepsEveryModuleInsideTheImage()
    {
        string svg = System.Text.Encoding.UTF8.GetString(CodeManager.EncodeToBuffer("8591234567893", CodeType.EAN13, 0, 0, ImageType.Svg, CodeOrientation.Rotate1));
        var size = Regex.Match(svg, "<svg width=\"(\\d+)\" height=\"(\\d+)\"");
        int width = int.Parse(size.Groups[1].Value), height = int.Parse(size.Groups[2].Value);
        Assert.True(height > width);
        // The modules are read through the group's transform, as a viewer places them.
        var turn = Regex.Match(svg, "<g transform=\"matrix\\(([-\\d ]+)\\)\"");
        // When the SVG has no transform group, the identity matrix is used and rectangle
        // coordinates are taken as they stand.
        int[] m = turn.Success ? turn.Groups[1].Value.Split(' ').Select(int.Parse).ToArray() : new[] { 1, 0, 0, 1, 0, 0 };
        var modules = Regex.Matches(svg, "<rect x=\"(-?\\d+)\" y=\"(-?\\d+)\" width=\"(\\d+)\" height=\"(\\d+)\" />").Cast<Match>().ToList();
        Assert.NotEmpty(modules);
        foreach (var r in modules)
        {
            int x = int.Parse(r.Groups[1].Value), y = int.Parse(r.Groups[2].Value);
            // Checking two opposite corners is enough for quarter turns and flips, since such maps
            // send the rectangle's extremes to those corners.
            foreach (var corner in new[] { new Point(x, y), new Point(x + int.Parse(r.Groups[3].Value), y + int.Parse(r.Groups[4].Value)) })
            {
                // Applies SVG matrix(a b c d e f) as x' = a·x + c·y + e and y' = b·x + d·y + f.
                // With matrix(0 1 -1 0 40 0), the corner (10,5) lands at (35,10).
                int px = m[0] * corner.X + m[2] * corner.Y + m[4], py = m[1] * corner.X + m[3] * corner.Y + m[5];
                Assert.InRange(px, 0, width);
                Assert.InRange(py, 0, height);
            }
        }
    }

    [Fact]
    public void SpdPaymentEndsWithItsCrc32()
    {
        // The amount 480.5 is written with two decimals as 480.50. The fields appear in the order
        // ACC, AM, CC, and the CRC32 field comes last.
        var spd = new QrMessageCzBankSpdCommon { AccountIBAN = "CZ5855000000001265098001", Amount = 480.5m, CurrencyCode = "CZK", UseCrc32 = true };
        Assert.Equal("SPD*1.0*ACC:CZ5855000000001265098001*AM:480.50*CC:CZK*CRC32:94903D76", spd.QrContent);
    }

    [Fact]
    public void SpdPaymentRefusesAnOverlongMessage()
    {
        // Setting an overlong Message does not throw; the FormatException comes only when
        // QrContent is read.
        var spd = new QrMessageCzBankSpdCommon { AccountIBAN = "CZ5855000000001265098001", Message = new string('x', 61) };
        Assert.Throws<System.FormatException>(() => spd.QrContent);
    }

    [Fact]
    public void QrCodeCarriesCzechTextFillingTheVersion()
    {
        // 271 UTF-8 bytes fill version 10-L (274 data bytes) only if the 4-byte ECI header is counted.
        string content = "ř" + new string('a', 269);
        using (var bitmap = CodeManager.EncodeToBitmap(content, 3, (CodeType)CodeType.QrCode, new QrCodeSetting { ErrorLevel = ErrorCorrectionLevel.Low }))
            Assert.Equal(content, Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
    }

    [Fact]
    public void QrMessagesAreReadAsLocationAndContact()
    {
        // Decimal values are written as given, with dot separators, and the altitude is the third
        // coordinate.
        var geo = new QrMessageGpsLocation { GpsLatitude = 49.19522m, GpsLongitude = 16.60796m, GpsAltitude = 237m };
        Assert.Equal("geo:49.19522,16.60796,237", geo.QrContent);

        var contact = new QrMessageContactInfo { ContactFormat = QrMessageContactFormat.VCard2, FirstName = "Jan", LastName = "Novák", PhoneNumber1 = "+420 777 123 456", EMail = "jan@example.com" };
        // ZXing's ResultParser reads the payload the way a scanning app would. The cast throws if
        // the text is not recognised as an address book entry.
        var card = (ZXing.Client.Result.AddressBookParsedResult)ZXing.Client.Result.ResultParser.parseResult(new Result(contact.QrContent, null, null, BarcodeFormat.QR_CODE));
        Assert.Equal("Jan Novák", card.Names.Single());
        // The spaces in the given phone number do not appear in the parsed result.
        Assert.Equal("+420777123456", card.PhoneNumbers.Single());
        Assert.Equal("jan@example.com", card.Emails.Single());
    }

    [Fact]
    public void CodeControlShowsTheCode()
    {
        // DrawToBitmap renders the control as it would appear on screen, so this checks the
        // painting path and not only CodeManager.
        using (var control = new CodeControl { Width = 240, Height = 240, CodeType = CodeType.QrCode, Text = "Fenix 2024" })
        using (var bitmap = new Bitmap(240, 240))
        {
            control.DrawToBitmap(bitmap, new Rectangle(0, 0, 240, 240));
            Assert.Equal("Fenix 2024", Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
        }
    }

    [Fact]
    public void GifWithNewLzwBytesKeepsItsImage()
    {
        // GDI+ writes the GIF, so the file comes from an encoder other than the one under test.
        var data = new MemoryStream();
        using (var bitmap = new Bitmap(4, 4))
        {
            using (var graphics = Graphics.FromImage(bitmap))
                graphics.Clear(Color.Red);
            bitmap.Save(data, System.Drawing.Imaging.ImageFormat.Gif);
        }
        // Rewinds after Save so Gif.Create reads from the start of the stream.
        data.Position = 0;
        var gif = Velmetia.ELROLIA.AIDCCodes.GifCoder.Gif.Create(data);
        var pixels = gif.FrameList[0].PixelArray;
        // ToArray yields a new array with equal contents. Assigning it through the setter must
        // still write back the original file byte for byte.
        pixels.LzwBytes = pixels.LzwBytes.ToArray();

        // The same bytes, set anew, must give the same file.
        var saved = new MemoryStream();
        gif.Write(saved);
        Assert.Equal(data.ToArray(), saved.ToArray());
    }

    [Fact]
    public void CanEncodeKnowsTheEncodersAndTheImageFormats()
    {
        // An unknown encoder name returns false rather than throwing.
        Assert.True(CodeManager.CanEncode("QrCode"));
        Assert.False(CodeManager.CanEncode("Neznamy"));
        Assert.Contains("png", CodeManager.AvailableImageFormats);
    }

    // The name of this test assembly holds ".aidccode", so its encoder below is loaded as a plug-in.
    public class DotEncoder : IEncoderEngine
    {
        /// <summary>
        /// The implicit conversion from string to CodeType registers this encoder under the name
        /// Tecka. Its other members are empty because the test only asks whether the name is known.
        /// </summary>
        public System.Collections.Generic.IEnumerable<CodeType> EncoderForTypes => new CodeType[] { "Tecka" };
        public void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel) { }
        public string DefaultCodeSetting => "";
        public CodeLabel Label => null;
        public CodeMatrix Matrix => null;
    }

    [Fact]
    public void EncoderOfAPluginBesideTheAssemblyIsLoaded()
    {
        // True only when plug-in loading has picked up DotEncoder from this assembly.
        Assert.True(CodeManager.CanEncode("Tecka"));
    }
}
