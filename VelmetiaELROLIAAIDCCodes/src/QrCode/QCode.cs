using Velmetia.ELROLIA.AIDCCodes.Common;
using System;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Jeden kód QR. Mimo jiné obsahuje RS informace, maskování a další.
    /// Po dokončení práce je zdejší soubor Matrix podkladem pro výsledný zobrazení.
    /// </summary>
    internal class QCode : IDisposable
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="content"></param>
        /// <param name="qVersion"></param>
        /// <param name="qErrorCorrector"></param>
        /// <param name="qMode"></param>
        internal QCode(string content, QVersion qVersion, QErrorCorrector qErrorCorrector, QMode qMode)
        {
            this.Content = content;
            this.QVersion = qVersion;
            // QEcBlockSet is taken from qVersion for the corrector's level before _CalculateInfo
            // runs, and NumTotalBytes reads this.QVersion. All four assignments must therefore
            // come before the call, or _CalculateInfo throws NullReferenceException.
            this.QEcBlockSet = qVersion.GetEcBlockSet(qErrorCorrector.Level);
            this.QErrorCorrector = qErrorCorrector;
            this.QMode = qMode;
            this._CalculateInfo();
        }
        /// <summary>
        /// Z dosud obsaženích dat spočítá informace o blocích RS pro zadaný obsah this.Content, souborech this.QVersion, QEcBlockSet, QErrorCorrector.
        /// </summary>
        private void _CalculateInfo()
        {
            this.NumRSBlocks = this.QEcBlockSet.NumBlocks;
            this.NumDataBytes = this.QVersion.TotalCodewords - this.QEcBlockSet.TotalECCodewords;

            int totalBytes = this.NumTotalBytes;            // Q
            int totalDataBytes = this.NumDataBytes;         // Q
            int numBlocks = this.NumRSBlocks;               // C

            // This splits Q total codewords over C blocks. C-P blocks get k codewords and P blocks
            // get k+1. Example: Q=134, C=4, data j=62 gives P=2, k=33, m=15. Group 1 is 2 blocks
            // of 33 bytes (15 data, 18 EC) and group 2 is 2 blocks of 34 bytes (16 data, 18 EC).
            // That totals 2*15+2*16=62 data bytes. NumBlocks of zero throws DivideByZeroException
            // here.
            int p11 = (totalBytes % numBlocks);             // P
            int p10 = (numBlocks - p11);                    // C-P
            int p21 = totalBytes / numBlocks;               // k = Q / C  
            int p20 = p21 + 1;                              // k+1
            int p41 = totalDataBytes / numBlocks;           // m = j / C  
            int p40 = p41 + 1;                              // m+1

            // Data pro skupiny RS blocků:
            QCodeRsBlockData gr1 = new QCodeRsBlockData(1, p10, p21, p41);
            // When P is 0 this group has BlocksCount 0 but still carries per-block sizes of k+1
            // and m+1.
            QCodeRsBlockData gr2 = new QCodeRsBlockData(2, p11, p20, p40);

            // Both groups add one to the total and one to the data per block, so their EC counts
            // agree only because k-m equals (k+1)-(m+1). The throw guards that arithmetic and
            // never depends on the input.
            if (gr1.BytesInBlockEC != gr2.BytesInBlockEC)
                throw new System.InvalidProgramException("QCode._CalculateInfo() error: EC bytes mismatch");
            if (gr1.BlocksCount + gr2.BlocksCount != numBlocks)
                throw new System.InvalidProgramException("QCode._CalculateInfo() error: RS blocks mismatch");
            // (C-P)*k + P*(k+1) = C*k + P = Q always holds. The data-byte sum is not checked here;
            // it equals j only when j % C == P.
            if (gr1.BytesInGroupTotal + gr2.BytesInGroupTotal != totalBytes)
                throw new System.InvalidProgramException("QCode._CalculateInfo() error: Total bytes mismatch");

            this.RsBlockGroup1 = gr1;
            this.RsBlockGroup2 = gr2;
        }
        /// <summary>
        /// Implementace rozhraní IDisposable: do jednotlivých objektů this.XXX uloží null.
        /// Nechá prostor pro Garbage Collector.
        /// </summary>
        void IDisposable.Dispose()
        {
            // After Dispose, NumTotalBytes, NumECBytes, MatrixWidth, the RsBlock*Max properties
            // and GetRsBlockInfo throw NullReferenceException. Matrix and MaskPattern fall back to
            // null and 0.
            this.QVersion = null;
            this.QEcBlockSet = null;
            this.QErrorCorrector = null;
            this.QMode = null;
            this.RsBlockGroup1 = null;
            this.RsBlockGroup2 = null;
            this.MatrixInfo = null;
        }
        /// <summary>
        /// Obsah kódu
        /// </summary>
        internal string Content { get; private set; }
        /// <summary>
        /// Verze QRCódu
        /// </summary>
        internal QVersion QVersion { get; private set; }
        /// <summary>
        /// Blok RS pro konkrétní úroveň opravy.
        /// </summary>
        internal QEcBlockSet QEcBlockSet { get; private set; }
        /// <summary>
        /// Informace o Error Correction.
        /// </summary>
        internal QErrorCorrector QErrorCorrector { get; private set; }
        /// <summary>
        /// Režim tohoto obsahu.
        /// </summary>
        internal QMode QMode { get; private set; }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu.
        /// </summary>
        internal int NumTotalBytes { get { return this.QVersion.TotalCodewords; } }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu pro opravu.
        /// </summary>
        internal int NumECBytes { get { return this.QEcBlockSet.TotalECCodewords; } }
        /// <summary>
        /// Šířka a výška zdejší matice v bodech (čtvercová).
        /// </summary>
        internal int MatrixWidth { get { return this.QVersion.DimensionForVersion; } }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu pro vlastní data.
        /// </summary>
        internal int NumDataBytes { get; private set; }
        /// <summary>
        /// Celkový počet RSBloků ve zdejším kódu pro vlastní data.
        /// </summary>
        internal int NumRSBlocks { get; private set; }
        /// <summary>
        /// Data pro první skupinu RS Bloků
        /// </summary>
        internal QCodeRsBlockData RsBlockGroup1 { get; private set; }
        /// <summary>
        /// Data pro druhou skupinu RS Bloků
        /// </summary>
        internal QCodeRsBlockData RsBlockGroup2 { get; private set; }

        /// <summary>
        /// Počet bytů v jednom maximálním RS bloku.
        /// </summary>
        internal int RsBlockDataBytesMax { get { return (this.RsBlockGroup2.BlocksCount == 0 || this.RsBlockGroup1.BytesInBlockData > this.RsBlockGroup2.BytesInBlockData ? this.RsBlockGroup1.BytesInBlockData : this.RsBlockGroup2.BytesInBlockData); } }
        /// <summary>
        /// Počet bytů EC v jednom maximálním RS bloku.
        /// </summary>
        internal int RsBlockEcBytesMax { get { return (this.RsBlockGroup1.BytesInBlockEC > this.RsBlockGroup2.BytesInBlockEC ? this.RsBlockGroup1.BytesInBlockEC : this.RsBlockGroup2.BytesInBlockEC); } }

        /// <summary>
        /// Vzorek maskování použitý v tomto kódu.
        /// </summary>
        internal int MaskPattern { get { return (this.MatrixInfo == null ? 0 : this.MatrixInfo.MatrixPattern); } }
        /// <summary>
        /// Vizuální matice.
        /// </summary>
        internal Velmetia.ELROLIA.AIDCCodes.Common.CodeMatrix Matrix { get { return (this.MatrixInfo == null ? null : this.MatrixInfo.Matrix); } }
        /// <summary>
        /// Další informace podkladu pro obsah this.Matrix.
        /// </summary>
        internal QMatrixInfo MatrixInfo { get; set; }
        /// <summary>
        /// Metoda vrací data pro RS blok daného indexu.
        /// </summary>
        /// <param name="rsBlockIndex"></param>
        /// <returns></returns>
        internal QCodeRsBlockData GetRsBlockInfo(int rsBlockIndex)
        {
            if (rsBlockIndex < 0) throw new ArgumentOutOfRangeException("rsBlock", "QCode.GetRsBlockInfo(): index rsBlock can not be a negative number.");
            // Block indices run through group 1 first. Indices 0..BlocksCount1-1 map to group 1
            // and BlocksCount1..NumRSBlocks-1 map to group 2. The DataPointer of each QRsBlock
            // must follow the same order.
            if (rsBlockIndex < this.RsBlockGroup1.BlocksCount) return this.RsBlockGroup1;
            else if (rsBlockIndex < this.NumRSBlocks) return this.RsBlockGroup2;
            else throw new ArgumentOutOfRangeException("rsBlock", "QCode.GetRsBlockInfo(): index rsBlock is out of count this.NumRSBlocks.");
        }
    }
    /// <summary>
    /// Data pro jednu skupinu RS
    /// </summary>
    internal class QCodeRsBlockData
    {
        /// <summary>
        /// konstruktor
        /// </summary>
        /// <param name="groupType"></param>
        /// <param name="blocksCount"></param>
        /// <param name="bytesInBlockTotal"></param>
        /// <param name="bytesInBlockData"></param>
        internal QCodeRsBlockData(int groupType, int blocksCount, int bytesInBlockTotal, int bytesInBlockData)
        {
            this.GroupType = groupType;
            this.BlocksCount = blocksCount;
            this.BytesInBlockData = bytesInBlockData;
            // EC bytes are derived as total minus data. Example: total 33 with data 15 gives 18
            // EC.
            this.BytesInBlockEC = bytesInBlockTotal - bytesInBlockData;
        }
        /// <summary>
        /// Jak sebe vidím jako text (pro ladění)
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {   // Tento text se používá jen pro ladící účely, proto není díky jeho jazyku potřeba lokalizovat!
            return "Group " + this.GroupType + ": BlocksCount=" + this.BlocksCount + "; BytesInBlockData=" + this.BytesInBlockData + "; BytesInBlockEC=" + this.BytesInBlockEC;
        }
        /// <summary>
        /// Index grupy: 1. nebo 2.
        /// </summary>
        internal int GroupType { get; private set; }
        /// <summary>
        /// Počet bloků v této RS grupě.
        /// </summary>
        internal int BlocksCount { get; private set; }
        /// <summary>
        /// Počet bytů dat (pouze Data, bez EC) v 1 RS bloku této RS grupy.
        /// </summary>
        internal int BytesInBlockData { get; private set; }
        /// <summary>
        /// Počet bytů EC (pouze Error Corection, bez Data) v 1 RS bloku této RS grupy.
        /// </summary>
        internal int BytesInBlockEC { get; private set; }
        /// <summary>
        /// Počet bytů dat (Data + EC) v 1 RS bloku této RS grupy.
        /// </summary>
        internal int BytesInBlockTotal { get { return this.BytesInBlockData + this.BytesInBlockEC; } }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu pro data uživatele.
        /// </summary>
        internal int BytesInGroupData { get { return this.BlocksCount * BytesInBlockData; } }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu k dispozici pro EC.
        /// </summary>
        internal int BytesInGroupEC { get { return this.BlocksCount * BytesInBlockEC; } }
        /// <summary>
        /// Celkový počet bajtů ve zdejším kódu.
        /// </summary>
        internal int BytesInGroupTotal { get { return this.BlocksCount * BytesInBlockTotal; } }
    }
    /// <summary>
    /// Jeden RS bloc. Nese svoje data a EC data v polích Data a Ec.
    /// </summary>
    /// <remarks>
    /// Předán mu je jeho index (zařazení do globálního pokladu bytů), pozice jeho dat a informace o bytech.
    /// </remarks>
    internal class QRsBlock
    {
        /// <summary>
        /// Konstruktor, zadaný index bloku, ukazatel na data (index prvního bytu zdejší skupiny dat v poli u QCode), a informace o bytech.
        /// </summary>
        /// <param name="rsBlockIndex"></param>
        /// <param name="dataPointer"></param>
        /// <param name="info"></param>
        internal QRsBlock(int rsBlockIndex, int dataPointer, QCodeRsBlockData info)
        {
            this.RsBlockIndex = rsBlockIndex;
            this.DataPointer = dataPointer;
            this.Info = info;
        }
        /// <summary>
        /// Jak sebe vidím jako text (pro ladění)
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {   // Tento text se používá jen pro ladící účely, proto není díky jeho jazyku potřeba lokalizovat!
            return "QRsBlock[" + this.RsBlockIndex + "]: DataPointer=" + this.DataPointer + "; Info=" + this.Info;
        }
        /// <summary>
        /// Index RS bloku = index v celkovém počtu všech RS Bloků
        /// </summary>
        internal int RsBlockIndex { get; private set; }
        /// <summary>
        /// Pozice reálných dat v globálním poli dat pro QCode.
        /// </summary>
        internal int DataPointer { get; private set; }
        /// <summary>
        /// Informace o RSBloku
        /// </summary>
        internal QCodeRsBlockData Info { get; private set; }
        /// <summary>
        /// Dataové byty tohoto RS bloku. Tato pole nejsou instancována, načítá se z Pointeru do tohoto pole načítá grupa.
        /// </summary>
        internal int[] Data { get; set; }
        /// <summary>
        /// EC byty tohoto RS bloku. Tato pole nejsou instancována, načítá se z Pointeru do tohoto pole načítá grupa.
        /// </summary>
        internal int[] Ec { get; set; }
    }
    /// <summary>
    /// Třída nesoucí informace o matici, maskovacím vzorku a penalizaci, nutné pro to, abychom mohli najít jedinou jedinou pravou matici.
    /// <para/> 
    /// Pro jeden obsah a jeho RS blok existuje několik matic, například 8. 
    /// Díky maskování každé maticu musíme spočítat "penalizaci" = jak moc má ona maskovaná matice velké šance proklouznout skenerem díky snadnému rozlišování černé a bílé pixely.
    /// Vybrána je nejlepší matice = s nejnižší penalizací. 
    /// </summary>
    internal class QMatrixInfo
    {
        /// <summary>
        /// konstruktor
        /// </summary>
        /// <param name="matrixPattern"></param>
        /// <param name="matrixWidth"></param>
        internal QMatrixInfo(int matrixPattern, int matrixWidth)
        {
            this.MatrixPattern = matrixPattern;
            // The matrix is always square, matrixWidth by matrixWidth, and is created for each
            // candidate mask pattern.
            this.Matrix = new Velmetia.ELROLIA.AIDCCodes.Common.CodeMatrix(matrixWidth, matrixWidth);
        }
        /// <summary>
        /// Tato instance obsahuje matici (<see cref="Matrix"/>, s číslem patternu (=index patternu) <see cref="MatrixPattern"/>.
        /// </summary>
        internal int MatrixPattern { get; private set; }
        /// <summary>
        /// Matice pro sken.
        /// </summary>
        internal Velmetia.ELROLIA.AIDCCodes.Common.CodeMatrix Matrix { get; private set; }
        /// <summary>
        /// Hodnota penizace: čím je nižší, tím je maticce vhodnější pro čtení na skeneru.
        /// </summary>
        internal int Penalty { get; set; }
    }
}
