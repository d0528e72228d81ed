/*
 * Builds a lookup of the QR encoding modes, keyed by QModeType. Each entry holds a name, a 4-bit
 * mode indicator and the widths of the character-count field for three version ranges, which the
 * inherited Parse reads from a semicolon list.
 */
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Režimy kódování QR
    /// </summary>
    internal enum QModeType
    {
        Numeric,
        Alphanumeric,
        Byte,
        Eci
    }

    #region Třída QModes = registr režimů kódování
    internal class QModes : Table
    {
        internal QModes()
        {
            this.QModeDict = new Dictionary<QModeType, QMode>();
            // Indikátor režimu (4 bity) a počty bitů délky pro verze 1..9, 10..26, 27..40:
            this.QModeDict.Add(QModeType.Numeric, new QMode(QModeType.Numeric, "Numeric", 1, this.Parse("10;12;14")));
            this.QModeDict.Add(QModeType.Alphanumeric, new QMode(QModeType.Alphanumeric, "Alphanumeric", 2, this.Parse("9;11;13")));
            this.QModeDict.Add(QModeType.Byte, new QMode(QModeType.Byte, "Byte", 4, this.Parse("8;16;16")));
            // Eci gets zero widths because an ECI segment carries no character count.
            this.QModeDict.Add(QModeType.Eci, new QMode(QModeType.Eci, "Eci", 7, this.Parse("0;0;0")));
        }
        internal Dictionary<QModeType, QMode> QModeDict { get; private set; }
    }
    #endregion
}
