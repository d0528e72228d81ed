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
    static Result Read(Bitmap bitmap, BarcodeFormat format)
    {
        var reader = new BarcodeReader { Options = { PossibleFormats = new[] { format }, TryHarder = true } };
        return reader.Decode(bitmap);
    }

    [Fact]
    public void QrCodeReadsBack()
    {
        string content = "https://example.com/faktura/2024-001";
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
                string content = "AB" + new string('7', length) + "xyz";
                using (var bitmap = CodeManager.EncodeToBitmap(content, 3, (CodeType)CodeType.QrCode, new QrCodeSetting { ErrorLevel = level }))
                    Assert.Equal(content, Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
            }
    }

    [Fact]
    public void QrCodeCarriesCzechText()
    {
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
    public void EncodeToFileWritesTheImageAndReportsAMissingTarget()
    {
        string file = Path.Combine(Path.GetTempPath(), "AIDCCodesTests" + Guid.NewGuid().ToString("N") + ".png");
        Assert.True(string.IsNullOrEmpty(CodeManager.EncodeToFile("8591234567893", "EAN13", 3, file)));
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
        int[] m = turn.Success ? turn.Groups[1].Value.Split(' ').Select(int.Parse).ToArray() : new[] { 1, 0, 0, 1, 0, 0 };
        var modules = Regex.Matches(svg, "<rect x=\"(-?\\d+)\" y=\"(-?\\d+)\" width=\"(\\d+)\" height=\"(\\d+)\" />").Cast<Match>().ToList();
        Assert.NotEmpty(modules);
        foreach (var r in modules)
        {
            int x = int.Parse(r.Groups[1].Value), y = int.Parse(r.Groups[2].Value);
            foreach (var corner in new[] { new Point(x, y), new Point(x + int.Parse(r.Groups[3].Value), y + int.Parse(r.Groups[4].Value)) })
            {
                int px = m[0] * corner.X + m[2] * corner.Y + m[4], py = m[1] * corner.X + m[3] * corner.Y + m[5];
                Assert.InRange(px, 0, width);
                Assert.InRange(py, 0, height);
            }
        }
    }

    [Fact]
    public void SpdPaymentEndsWithItsCrc32()
    {
        var spd = new QrMessageCzBankSpdCommon { AccountIBAN = "CZ5855000000001265098001", Amount = 480.5m, CurrencyCode = "CZK", UseCrc32 = true };
        Assert.Equal("SPD*1.0*ACC:CZ5855000000001265098001*AM:480.50*CC:CZK*CRC32:94903D76", spd.QrContent);
    }

    [Fact]
    public void CodeControlShowsTheCode()
    {
        using (var control = new CodeControl { Width = 240, Height = 240, CodeType = CodeType.QrCode, Text = "Fenix 2024" })
        using (var bitmap = new Bitmap(240, 240))
        {
            control.DrawToBitmap(bitmap, new Rectangle(0, 0, 240, 240));
            Assert.Equal("Fenix 2024", Read(bitmap, BarcodeFormat.QR_CODE)?.Text);
        }
    }

    [Fact]
    public void CanEncodeKnowsTheEncodersAndTheImageFormats()
    {
        Assert.True(CodeManager.CanEncode("QrCode"));
        Assert.False(CodeManager.CanEncode("Neznamy"));
        Assert.Contains("png", CodeManager.AvailableImageFormats);
    }

    // The name of this test assembly holds ".aidccode", so its encoder below is loaded as a plug-in.
    public class DotEncoder : IEncoderEngine
    {
        public System.Collections.Generic.IEnumerable<CodeType> EncoderForTypes => new CodeType[] { "Tecka" };
        public void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel) { }
        public string DefaultCodeSetting => "";
        public CodeLabel Label => null;
        public CodeMatrix Matrix => null;
    }

    [Fact]
    public void EncoderOfAPluginBesideTheAssemblyIsLoaded()
    {
        Assert.True(CodeManager.CanEncode("Tecka"));
    }
}
