/*
 * Describes QR versions 1 to 40. QVersions splits two tables, one entry per version with columns
 * for levels L, M, Q and H, and builds a QVersion from each entry. Each QVersion works out its
 * total codeword count and its Reed-Solomon block sets. It also holds the coordinates of the
 * finder, separator, alignment, timing, format and version areas, so a matrix builder can place
 * them. Version-info matrices exist only after PrepareVersionInfo is called; IsPreparedVersionInfo
 * reports whether that has happened.
 */
using System;
using System.Collections.Generic;
using System.Text;

using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    #region Třídy QVersions, QVersion, QEcBlockSet = verze QR kódu 1..40 a jejich bloky Reed-Solomon
    internal class QVersions : Table
    {
        // Počet EC bytů v jednom bloku a počet bloků, pro verze 1..40, úrovně L;M;Q;H (ISO/IEC 18004 tab. 9):
        private const string EcPerBlock =
            "7,10,13,17;10,16,22,28;15,26,18,22;20,18,26,16;26,24,18,22;18,16,24,28;20,18,18,26;24,22,22,26;30,22,20,24;18,26,24,28;" +
            "20,30,28,24;24,22,26,28;26,22,24,22;30,24,20,24;22,24,30,24;24,28,24,30;28,28,28,28;30,26,28,28;28,26,26,26;28,26,30,28;" +
            "28,26,28,30;28,28,30,24;30,28,30,30;30,28,30,30;26,28,30,30;28,28,28,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;" +
            "30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30;30,28,30,30";
        private const string BlockCounts =
            "1,1,1,1;1,1,1,1;1,1,2,2;1,2,2,4;1,2,4,4;2,4,4,4;2,4,6,5;2,4,6,6;2,5,8,8;4,5,8,8;" +
            "4,5,8,11;4,8,10,11;4,9,12,16;4,9,16,16;6,10,12,18;6,10,17,16;6,11,16,19;6,13,18,21;7,14,21,25;8,16,20,25;" +
            "8,17,23,25;9,17,23,34;9,18,25,30;10,20,27,32;12,21,29,35;12,23,34,37;12,25,34,40;13,26,35,42;14,28,38,45;15,29,40,48;" +
            "16,31,43,51;17,33,45,54;18,35,48,57;19,37,51,60;19,38,53,63;20,40,56,66;21,43,59,70;22,45,62,74;24,47,65,77;25,49,68,81";

        internal QVersions()
        {
            // Both strings hold 40 entries, so version v reads entry v - 1, and each entry is
            // split on commas into the four levels.
            string[] ec = EcPerBlock.Split(';');
            string[] blocks = BlockCounts.Split(';');
            this.VersionList = new List<QVersion>();
            for (int v = 1; v <= 40; v++)
                this.VersionList.Add(new QVersion(v, this.Parse(ec[v - 1], ','), this.Parse(blocks[v - 1], ',')));
        }
        internal List<QVersion> VersionList { get; private set; }
    }

    internal class QEcBlockSet
    {
        internal QEcBlockSet(int numBlocks, int ecCodewordsPerBlock)
        {
            this.NumBlocks = numBlocks;
            // Example: version 1 at level L has 1 block of 7 EC codewords, giving 7.
            this.TotalECCodewords = numBlocks * ecCodewordsPerBlock;
        }
        internal int NumBlocks { get; private set; }
        internal int TotalECCodewords { get; private set; }
    }

    internal class QVersion
    {
        private readonly QEcBlockSet[] _EcBlockSets = new QEcBlockSet[4];

        internal QVersion(int versionNumber, int[] ecPerBlock, int[] blockCounts)
        {
            this.VersionNumber = versionNumber;
            for (int i = 0; i < 4; i++)
                this._EcBlockSets[i] = new QEcBlockSet(blockCounts[i], ecPerBlock[i]);

            int size = this.DimensionForVersion;
            int numAlign = (versionNumber == 1 ? 0 : versionNumber / 7 + 2);
            // Moduly mimo pevné obrazce, děleno 8:
            int modules = (16 * versionNumber + 128) * versionNumber + 64;
            // Removes the alignment patterns. For version 2, numAlign is 2, so (50 - 10) * 2 - 55
            // = 25 is subtracted from 384, leaving 359, and integer division gives 44 codewords
            // with 7 remainder bits dropped.
            if (numAlign > 0) modules -= (25 * numAlign - 10) * numAlign - 55;
            // Versions 7 and up lose 36 modules to the two 18-bit version-info blocks.
            if (versionNumber >= 7) modules -= 36;
            this.TotalCodewords = modules / 8;

            this.MatrixDetectionCenterCoords = new[] { new Coord(3, 3), new Coord(size - 4, 3), new Coord(3, size - 4) };
            this.MatrixHorizontalSeparatorCoords = new[] { new Coord(0, 7), new Coord(size - 8, 7), new Coord(0, size - 8) };
            this.MatrixVerticalSeparatorCoords = new[] { new Coord(7, 0), new Coord(size - 8, 0), new Coord(7, size - 7) };
            // This is the single module at column 8, row size - 8, beside the lower-left finder.
            this.MatrixLeftBottomPointCoord = new Coord(8, size - 8);

            // Středy vyrovnávacích obrazců: všechny kombinace pozic, překryv s pozičními obrazci vyloučí volajcí.
            var centers = new List<Coord>();
            if (numAlign > 0)
            {
                // The step is the spacing between alignment centers, and version 32 is set
                // directly to 26. For version 7, numAlign is 3 and size is 45, so the step is (28
                // + 6 + 1) / 4 * 2 = 16, giving positions 6, 22 and 38.
                int step = (versionNumber == 32 ? 26 : (versionNumber * 4 + numAlign * 2 + 1) / (numAlign * 2 - 2) * 2);
                int[] pos = new int[numAlign];
                pos[0] = 6;
                // The positions are filled backwards from size - 7 by the step, while the first
                // position stays fixed at 6.
                for (int i = numAlign - 1, p = size - 7; i >= 1; i--, p -= step) pos[i] = p;
                foreach (int x in pos)
                    foreach (int y in pos)
                        centers.Add(new Coord(x, y));
            }
            this.MatrixAdjustmentCenterCoords = centers.ToArray();

            var timing = new StringBuilder();
            // The timing strip spans size - 16 alternating modules starting dark; version 1 gives
            // 10101. The vertical copy holds the same bits separated by ';'.
            for (int i = 0; i < size - 16; i++) timing.Append(i % 2 == 0 ? '1' : '0');
            this.MatrixHorizontalTimingCoord = new Coord(8, 6);
            this.MatrixHorizontalTimingMatrix = new CodeMatrix(timing.ToString());
            this.MatrixVerticalTimingCoord = new Coord(6, 8);
            this.MatrixVerticalTimingMatrix = new CodeMatrix(String.Join(";", timing.ToString().ToCharArray()));

            // Informace o formátu: bit i (od nejnižšího) na pozice dle ISO/IEC 18004 obr. 25:
            int[] set1 = { 0, 1, 2, 3, 4, 5, 7, 8, 8, 8, 8, 8, 8, 8, 8 };
            this.MatrixTypeInfoSet1Coords = new Coord[15];
            this.MatrixTypeInfoSet2Coords = new Coord[15];
            for (int i = 0; i < 15; i++)
            {
                // The first set runs down column 8 through rows 0 to 8 and then left along row 8,
                // skipping row 6 and column 6, which hold timing patterns.
                this.MatrixTypeInfoSet1Coords[i] = (i < 8 ? new Coord(8, set1[i]) : new Coord(new[] { 7, 5, 4, 3, 2, 1, 0 }[i - 8], 8));
                // The second set runs leftwards along row 8 from the right edge, then down column
                // 8 starting at row size - 7.
                this.MatrixTypeInfoSet2Coords[i] = (i < 8 ? new Coord(size - 1 - i, 8) : new Coord(8, size - 7 + (i - 8)));
            }
            this.MatrixVersionInfoSet1Coord = new Coord(0, size - 11);
            this.MatrixVersionInfoSet2Coord = new Coord(size - 11, 0);
        }

        public override string ToString()
        {
            return "Version " + this.VersionNumber.ToString();
        }

        internal int VersionNumber { get; private set; }
        internal int TotalCodewords { get; private set; }
        internal int DimensionForVersion { get { return 17 + 4 * this.VersionNumber; } }
        internal int QuietZone { get { return 4; } }

        internal QEcBlockSet GetEcBlockSet(ErrorCorrectionLevel level)
        {
            // The enum value indexes the L, M, Q, H columns, so ErrorCorrectionLevel must number
            // them 0 to 3 in that order.
            return this._EcBlockSets[(int)level];
        }
        internal int GetDataByteCountForEcLevel(ErrorCorrectionLevel level)
        {
            // Example: version 1 at level L has 26 - 7 = 19 data bytes.
            return this.TotalCodewords - this.GetEcBlockSet(level).TotalECCodewords;
        }

        internal Coord[] MatrixDetectionCenterCoords { get; private set; }
        internal Coord[] MatrixHorizontalSeparatorCoords { get; private set; }
        internal Coord[] MatrixVerticalSeparatorCoords { get; private set; }
        internal Coord MatrixLeftBottomPointCoord { get; private set; }
        internal Coord[] MatrixAdjustmentCenterCoords { get; private set; }
        internal Coord MatrixHorizontalTimingCoord { get; private set; }
        internal CodeMatrix MatrixHorizontalTimingMatrix { get; private set; }
        internal Coord MatrixVerticalTimingCoord { get; private set; }
        internal CodeMatrix MatrixVerticalTimingMatrix { get; private set; }
        internal Coord[] MatrixTypeInfoSet1Coords { get; private set; }
        internal Coord[] MatrixTypeInfoSet2Coords { get; private set; }

        internal bool IsVersionWithVersionInfo { get { return this.VersionNumber >= 7; } }
        internal bool IsPreparedVersionInfo { get { return this.MatrixVersionInfoSet1 != null; } }
        internal Coord MatrixVersionInfoSet1Coord { get; private set; }
        internal Coord MatrixVersionInfoSet2Coord { get; private set; }
        internal CodeMatrix MatrixVersionInfoSet1 { get; private set; }
        internal CodeMatrix MatrixVersionInfoSet2 { get; private set; }

        /// <summary>
        /// Z 18 bitů informace o verzi (nejvyšší bit první) sestaví matici 6x3 vlevo dole a 3x6 vpravo nahoře.
        /// </summary>
        internal void PrepareVersionInfo(string bits)
        {
            var set1 = new CodeMatrix(6, 3);
            var set2 = new CodeMatrix(3, 6);
            for (int i = 0; i < 6; i++)
                for (int j = 0; j < 3; j++)
                {
                    // The string is most significant bit first, so bit k (i * 3 + j, counted from
                    // the lowest) sits at index 17 - k. The second set is the transpose of the
                    // first.
                    char bit = bits[17 - (i * 3 + j)];
                    set1[i, j] = bit;
                    set2[j, i] = bit;
                }
            this.MatrixVersionInfoSet1 = set1;
            this.MatrixVersionInfoSet2 = set2;
        }
    }
    #endregion
}
