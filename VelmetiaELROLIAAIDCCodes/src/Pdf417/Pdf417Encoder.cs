/*
 * Turns text into a PDF417 CodeMatrix. ZXing's PDF417Writer does the compaction, error correction
 * and layout, and its bit image is then resampled. Encode maps the settings to ZXing hints,
 * encodes, and copies one pixel per symbol row into a matrix with a two-module quiet zone and rows
 * stretched to the configured height. The result is kept in _Matrix, which stays null until Encode
 * runs; Label is always null, so no text is drawn.
 */
using System.Collections.Generic;

using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;
using ZXing;
using ZXing.PDF417.Internal;

namespace Velmetia.ELROLIA.AIDCCodes.Pdf417
{
    /// <summary>
    /// Generátor objektu <see cref="CodeMatrix"/> ze vstupního textu, pro kód PDF 417.
    /// Vlastní kódování (kompakce, korekce chyb, řádky a sloupce) provádí knihovna ZXing.Net.
    /// </summary>
    internal sealed class Pdf417Encoder : IEncoderEngine
    {
        IEnumerable<CodeType> IEncoderEngine.EncoderForTypes { get { return new CodeType[] { CodeType.Pdf417 }; } }
        string IEncoderEngine.DefaultCodeSetting { get { return Pdf417Setting.DefaultCodeSetting; } }
        CodeLabel IEncoderEngine.Label { get { return null; } }
        CodeMatrix IEncoderEngine.Matrix { get { return this._Matrix; } }
        private CodeMatrix _Matrix;

        void IEncoderEngine.Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            // A string setting is parsed into a Pdf417Setting and a Pdf417Setting is used as is;
            // anything else, or null, falls back to default settings.
            Pdf417Setting settings = (codeSetting is string ? new Pdf417Setting((string)codeSetting) : codeSetting as Pdf417Setting) ?? new Pdf417Setting();
            settings.AcceptValues();

            var hints = new Dictionary<EncodeHintType, object>();
            hints[EncodeHintType.MARGIN] = 0;
            hints[EncodeHintType.ERROR_CORRECTION] = (settings.ErrorLevel ?? 2);
            hints[EncodeHintType.PDF417_COMPACT] = (settings.Truncated ?? false);
            // A fixed width pins the column count and lets rows range from 3 to 90. A fixed height
            // pins the rows and lets columns range from 1 to 30. The aspect ratio is passed to
            // ZXing inverted.
            if (settings.IsFixedRectangle)
                hints[EncodeHintType.PDF417_DIMENSIONS] = new Dimensions(settings.FixedWidth.Value, settings.FixedWidth.Value, settings.FixedHeight.Value, settings.FixedHeight.Value);
            else if (settings.IsFixedWidth)
                hints[EncodeHintType.PDF417_DIMENSIONS] = new Dimensions(settings.FixedWidth.Value, settings.FixedWidth.Value, 3, 90);
            else if (settings.IsFixedHeight)
                hints[EncodeHintType.PDF417_DIMENSIONS] = new Dimensions(1, 30, settings.FixedHeight.Value, settings.FixedHeight.Value);
            else if (settings.HasAspectRatio)
                hints[EncodeHintType.PDF417_IMAGE_ASPECT_RATIO] = (float)(1m / settings.CurrentAspectRatio);

            // ZXing kreslí řádek výšky 4 body; symbol vyšší než širší by otočil, pokud by o výšku nebyl požádán:
            var writer = new ZXing.PDF417.PDF417Writer();
            var bits = writer.encode(content, BarcodeFormat.PDF_417, 1, 1, hints);
            // A PDF417 start pattern opens with eight dark modules and then a light one. A light
            // pixel at (0,0) or a dark one at (8,0) means the output is not in that orientation,
            // so the encode is repeated asking for height 2.
            if (!bits[0, 0] || bits[8, 0])
                bits = writer.encode(content, BarcodeFormat.PDF_417, 1, 2, hints);

            const int quiet = 2;
            // ZXing draws each symbol row 4 pixels high, so only the top pixel of each row is
            // sampled.
            int rows = bits.Height / 4;
            int rowHeight = settings.CurrentRowRelativeHeight;
            var matrix = new CodeMatrix(bits.Width + 2 * quiet, rows * rowHeight + 2 * quiet);
            for (int y = 0; y < matrix.Height; y++)
                for (int x = 0; x < matrix.Width; x++)
                {
                    int bx = x - quiet, row = (y - quiet) / rowHeight;
                    // The y >= quiet test is needed because integer division truncates toward
                    // zero, so top quiet-zone lines would otherwise map to row 0. With rowHeight 3
                    // and 10 rows, the data fills y 2..31 of 34.
                    bool dark = (bx >= 0 && bx < bits.Width && y >= quiet && row < rows && bits[bx, row * 4]);
                    matrix[x, y] = (dark ? '1' : '0');
                }
            matrix.Content = content;
            matrix.CodeType = CodeType.Pdf417;
            matrix.CodeVersion = rows.ToString() + " rows";
            this._Matrix = matrix;
        }
    }
}
