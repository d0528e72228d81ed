using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    #region class QrEncoder : implements IEncoderEngine for QR-code

    /// <summary>
    /// Generátor objektu <see cref="CodeMatrix"/> ze vstupního textu, pro QR kód
    /// </summary>
    internal sealed class QrEncoder : IEncoderEngine, IDisposable
    {
        #region Factorys a listy

        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="Versions"/>.
        /// </summary>
        private static QVersions _Versions;
        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="QModes"/>.
        /// </summary>
        private static QModes _QModes;
        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="QErrorCorrectors"/>.
        /// </summary>
        private static QErrorCorrectors _QErrorCorrectors;
        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="QCharSets"/>.
        /// </summary>
        private static QCharSets _QCharSets;
        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="QPatterns"/>.
        /// </summary>
        private static QPatterns _Patterns;
        /// <summary>
        /// Ukládání defaultní instance.
        /// Singleton implementován přes property <see cref="ReedSolomonEncoder"/>.
        /// </summary>
        private static ReedSolomonEncoder _ReedSolomonEncoder;

        #endregion
        #region Reference na instanci jednotlivých datových elementů

        /// <summary>
        /// Aktuální nastavení kódu
        /// </summary>
        private CodeSettings.QrCodeSetting _Settings;
        /// <summary>
        /// Aktuální chybový korektor
        /// </summary>
        private QErrorCorrector _CurrentQErrorCorrector;
        /// <summary>
        /// Aktuální mód kódování
        /// </summary>
        private QMode _CurrentQMode;
        /// <summary>
        /// Aktuální mód enkódování charsetu
        /// </summary>
        private QMode _CurrentEciMode;
        /// <summary>
        /// Aktuální <see cref="QCharSet"/> pro režim <see cref="QModeType.Byte"/>.
        /// </summary>
        private QCharSet _CurrentQCharSet;
        /// <summary>
        /// Aktuální verze QR kódu (určuje velikost obrazce).
        /// </summary>
        private QVersion _CurrentQVersion;
        /// <summary>
        /// Nativní objekt pro obrazec QRCode
        /// </summary>
        private QCode _QCode;

        #endregion
        #region Konstanty pro sestavování obrazce

        /// <summary>
        /// Typinfo poly
        /// </summary>
        private const int TYPE_INFO_POLY = 1335;

        /// <summary>
        /// Veinfo poly
        /// </summary>
        private const int VERSION_INFO_POLY = 7973;

        /// <summary>
        /// Type info mask
        /// </summary>
        private const int TYPE_INFO_MASK_PATTERN = 21522;

        #endregion
        #region Časovač

        /// <summary>
        /// Compute time spent in task
        /// </summary>
        private Stopwatch _Timer;
        /// <summary>
        /// List informations about time of Encoding
        /// </summary>
        private List<KeyValuePair<string, decimal>> _TimeInfoList;
        /// <summary>
        /// frequency of stopwatch
        /// </summary>
        private decimal _TimeFrequency;

        #endregion
        #region Interface IEncoder

        IEnumerable<CodeType> IEncoderEngine.EncoderForTypes
        {
            get { return new CodeType[] { Velmetia.ELROLIA.AIDCCodes.CodeType.QrCode }; }
        }
        string IEncoderEngine.DefaultCodeSetting { get { return null; } }
        CodeLabel IEncoderEngine.Label { get { return null; } }
        CodeMatrix IEncoderEngine.Matrix { get { return this.Matrix; } }

        void IEncoderEngine.Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            this.AcceptCodeSetting(codeSetting);

            this._CheckContent(content);

            this.Content = content;
            this.Matrix = this._Encode(content);
        }

        /// <summary>
        /// Metoda zajistí akceptaci vstupního nastavení kódu <paramref name="codeSetting"/> a uložení do <see cref="_Settings"/>.
        /// Akceptuje <see cref="CodeSettings.QrCodeSetting"/>, string a null.
        /// </summary>
        /// <param name="codeSetting"></param>
        protected void AcceptCodeSetting(object codeSetting)
        {
            QrCodeSetting settings = null;
            // A string setting is parsed into a new setting object, an existing object is used as
            // given, and anything else, null included, gives default settings.
            if (codeSetting is string)
                settings = new QrCodeSetting((string)codeSetting);
            else if (codeSetting is QrCodeSetting)
                settings = (codeSetting as QrCodeSetting);

            if (settings == null) settings = new QrCodeSetting();

            // AcceptValues is called in every case, so a passed-in setting object is changed by
            // this call.
            settings.AcceptValues();
            this._Settings = settings;
        }

        /// <summary>
        /// Text of barcode.
        /// </summary>
        protected string Content { get; set; }
        /// <summary>
        /// Matrix of QRcode.
        /// </summary>
        protected CodeMatrix Matrix { get; set; }

        /// <summary>
        /// Returns type of encoder for log. Namespace + "." + Name.
        /// </summary>
        protected string EncoderType
        {
            get
            {
                Type t = this.GetType();
                return t.Namespace + "." + t.Name;
            }
        }

        #endregion
        #region Konstruktor a statická inicializace, Dispose

        /// <summary>
        /// Dispose releases QCode and stops the timer; the shared registries stay alive for later
        /// encoders.
        /// </summary>
        void IDisposable.Dispose()
        {
            this._CurrentQErrorCorrector = null;
            this._CurrentQMode = null;
            this._CurrentEciMode = null;
            this._CurrentQCharSet = null;
            this._CurrentQVersion = null;
            if (this._QCode != null)
                ((IDisposable)this._QCode).Dispose();
            this._QCode = null;
            this._DisposeTimeInfo();
        }

        #endregion
        #region Singletony registrů a jednoduchých instancí

        /// <summary>
        /// Singleton instance registru <see cref="QVersions"/>, obsahuje dostupné verze kódu.
        /// </summary>
        internal static QVersions Versions { get { return (_Versions != null ? _Versions : (_Versions = new QVersions())); } }
        /// <summary>
        /// Singleton instance registru <see cref="QModes"/>, obsahuje dostupné módy kódování.
        /// </summary>
        internal static QModes QModes { get { return (_QModes != null ? _QModes : (_QModes = new QModes())); } }
        /// <summary>
        /// Singleton instance registru <see cref="QErrorCorrectors"/>, obsahuje dostupné chybové korektory.
        /// </summary>
        internal static QErrorCorrectors QErrorCorrectors { get { return (_QErrorCorrectors != null ? _QErrorCorrectors : (_QErrorCorrectors = new QErrorCorrectors())); } }
        /// <summary>
        /// Singleton instance registru <see cref="QCharSets"/>, obsahuje dostupné sady znaků pro možný mód <see cref="QModeType.Eci"/>.
        /// </summary>
        internal static QCharSets QCharSets { get { return (_QCharSets != null ? _QCharSets : (_QCharSets = new QCharSets())); } }
        /// <summary>
        /// Singleton instance registru <see cref="QPatterns"/>, obsahuje dostupné patterny.
        /// </summary>
        internal static QPatterns QPatterns { get { return (_Patterns != null ? _Patterns : (_Patterns = new QPatterns())); } }
        /// <summary>
        /// Singleton instance typu <see cref="ReedSolomonEncoder"/>, který provádí kódování Reed-Solomon pro pole <see cref="GF256.QR_CODE_FIELD"/>.
        /// </summary>
        internal static ReedSolomonEncoder ReedSolomonEncoder { get { return (_ReedSolomonEncoder != null ? _ReedSolomonEncoder : (_ReedSolomonEncoder = new ReedSolomonEncoder(GF256.QR_CODE_FIELD))); } }
        #endregion
        #region Hlavní proces kodéru

        /// <summary>
        /// Kontroluje zadaný text
        /// </summary>
        /// <param name="content"></param>
        private void _CheckContent(string content)
        {
            if (content == null) throw new ArgumentNullException("content", "QEncoder: content can not be NULL value.");
        }

        /// <summary>
        /// Encoding process to <see cref="CodeMatrix"/>
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        private CodeMatrix _Encode(string content)
        {
            ErrorCorrectionLevel correctionLevel = this._Settings.CurrentErrorLevel;
            int? matrixPattern = null;      // Patterns 0 .. 7, or null = find optimal between them

            this._InitTimeInfo();

            // 1. Určení chybového korektoru a módu kódování:
            //    Chybový korektor je stejný pro celý kód,
            //    mód se určí podle znaků v textu "content" (případně i se znakovou sadou ECI).
            this._CurrentQErrorCorrector = this.GetErrorCorrectors(correctionLevel);
            // GetMode also sets _CurrentQCharSet and _CurrentEciMode, which the data buffer,
            // header and version description all read later, so it must run before them.
            this._CurrentQMode = this.GetMode(content);                              // <== EciMode - pokud je třeba

            this._AddTimeInfo("Prepare");

            // Z textu "content" (ten je jediný definiční vstup) naplní dataBuffer:
            PatternBuffer dataBuffer = this.CreateDataBuffer(content);

            this._AddTimeInfo("CreateData");

            // Podle objemu dat určí nejmenší vyhovující verzi:
            this._CurrentQVersion = this.GetVersion(dataBuffer);
            // QCode is created only after the version is known, because its data byte and block
            // counts come from the version.
            this._QCode = this.CreateQCode(content);

            this._AddTimeInfo("CreateQCode");

            // 2. Sestaví hlavičku obsahující mód, případně znakovou sadu, a délku obsahu:
            PatternBuffer headerBuffer = this.CreateHeaderBuffer();
            // The length field is appended after the mode header, so the mode indicator comes
            // first and the count follows it.
            this.AddLengthInfo(dataBuffer, content, headerBuffer);

            // Hlavička je na začátku rawBuffer:
            PatternBuffer rawBuffer = headerBuffer + dataBuffer;

            // Doplním terminátor, zarovnání na celé Byty a výplňové Byty:
            this.TerminateBuffer(rawBuffer);

            this._AddTimeInfo("RawDataFinished");

            // Reed-Solomon bytes are computed from the terminated and padded buffer, so
            // TerminateBuffer must run first.
            PatternBuffer ecBuffer = this.CreateEcInterleavedBuffer(rawBuffer);

            this._AddTimeInfo("EC");

            // 3. Z ecBuffer vytvořím matici s nejnižší penalizací (anebo s danou maskou 0-7), uloží se do QCode:
            this.PrepareOptimalMatrix(content, ecBuffer, matrixPattern);

            this._AddTimeInfo("Matrixes");
            // 4. Výstup:
            CodeMatrix result = this._CreateFinalMatrix();

            return result;
        }

        /// <summary>
        /// Gets error corrector by correction level.
        /// </summary>
        /// <param name="correctionLevel"></param>
        /// <returns></returns>
        private QErrorCorrector GetErrorCorrectors(CodeSettings.ErrorCorrectionLevel correctionLevel)
        {
            // An error level without a corrector falls back to Medium; Medium must therefore
            // always be present in the dictionary.
            if (!QErrorCorrectors.QErrorDict.TryGetValue(correctionLevel, out QErrorCorrector result))
                // Pokud neexistuje korektor pro zadanou úroveň, použije se úroveň Medium:
                result = QErrorCorrectors.QErrorDict[Velmetia.ELROLIA.AIDCCodes.CodeSettings.ErrorCorrectionLevel.Medium];
            return result;
        }
        /// <summary>
        /// Najde režim kódování pro daný text. Pokud text obsahuje znaky mimo ASCII, nastaví <see cref="_CurrentQCharSet"/>
        /// a <see cref="_CurrentEciMode"/> = mód <see cref="QModeType.Eci"/>, a vrátí mód <see cref="QModeType.Byte"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        private QMode GetMode(string content)
        {
            this._CurrentQCharSet = null;
            this._CurrentEciMode = null;
            if (content == null) throw new ArgumentNullException("content", "QEncoder.GetMode() can not detect mode for content = NULL.");

            // Pro prázdný content vrátím BYTE mód:
            if (content.Length == 0) return QModes.QModeDict[QModeType.Byte];

            // Pro dodaný content sestavit list kandidátních Mode, a sadu CharSets.
            List<QMode> qmodeList = new List<QMode>() { QModes.QModeDict[QModeType.Byte], QModes.QModeDict[QModeType.Alphanumeric], QModes.QModeDict[QModeType.Numeric] };
            List<QCharSet> usableSets = QCharSets.GetCharSetList();
            bool hasOther = false;
            foreach (char c in content)
            {
                // ASCII characters narrow the modes only, and characters above 127 narrow the
                // character sets only.
                if (c < 128)
                {
                    qmodeList.RemoveAll(mode => !mode.CanEncode(c));
                }
                else
                {   // V textu existuje znak mimo ASCII:
                    hasOther = true; // BYTE mód pak musí použít jinou znakovou sadu (Eci), ponechám jen sady, které znak umí zakódovat
                    usableSets.RemoveAll(set => !set.CanEncode(c));
                }
                // Pokud nezbyl žádný mód ani žádná vhodná znaková sada:
                if (qmodeList.Count == 0 && usableSets.Count == 0) throw new ArgumentOutOfRangeException("content", "Code contain characters, which can not be encoded with any one Mode and/or CharacterSet. Content: \"" + content + "\".");
            }
            // Pro extended znaky je nutno použít BYTE mód a nastavit znakovou sadu:
            if (hasOther)
            {
                if (usableSets.Count == 0) throw new ArgumentOutOfRangeException("content", "Code contain characters, which can not be encoded with any one CharacterSet. Content: \"" + content + "\".");
                this._CurrentEciMode = QModes.QModeDict[QModeType.Eci];
                // The first set that encodes all non-ASCII characters is used; the order of
                // GetCharSetList decides which set wins.
                this._CurrentQCharSet = usableSets[0];
                return QModes.QModeDict[QModeType.Byte];
            }
            if (qmodeList.Count == 0) throw new ArgumentOutOfRangeException("content", "Code contain characters, which can not be encoded with any one Mode. Content: \"" + content + "\".");
            // For example, digits only leave Numeric last in the list, letters with digits leave
            // Alphanumeric, and anything else leaves Byte.
            return qmodeList[qmodeList.Count - 1];
        }

        /// <summary>
        /// Vrací buffer se znaky datové části QR-kódu (bez řídících hlaviček).
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        private PatternBuffer CreateDataBuffer(string content)
        {
            PatternBuffer result = new PatternBuffer();
            this._CurrentQMode.EncodeDataToBuffer(content, this._CurrentQCharSet, result);
            return result;
        }

        /// <summary>
        /// Look for a proper version. Vrací nejmenší verzi, do které se vejde zadaný objem dat.
        /// </summary>
        /// <param name="dataBuffer"></param>
        /// <returns></returns>
        private QVersion GetVersion(PatternBuffer dataBuffer)
        {
            // Množství dat pro výpočet: přidávají se 3 Byty na hlavičku (4 Byty se znakovou sadou)
            int sizeInByte = dataBuffer.SizeInByte + (this._CurrentEciMode != null ? 4 : 3);
            ErrorCorrectionLevel errorCorrectionLevel = this._CurrentQErrorCorrector.Level;
            // Verze se procházejí od nejmenší:
            foreach (QVersion versionItem in Versions.VersionList)
            {
                // Kapacita dat dané verze pro danou úroveň korekce:
                int dataByteCount = versionItem.GetDataByteCountForEcLevel(errorCorrectionLevel);
                // Versions are tried from the smallest, so the first one whose data capacity at
                // this error level holds the data plus header is returned.
                if (dataByteCount >= sizeInByte)
                    return versionItem;
            }

            // Reaching this point means even the largest version is too small for the content.
            throw new ArgumentOutOfRangeException("dataBuffer", "Content for QR code is too big to encode. Buffer length=" + dataBuffer.SizeInByte.ToString() + " Byte.");
        }

        /// <summary>
        /// Create QCode
        /// </summary>
        /// <param name="content"></param>
        /// <returns></returns>
        private QCode CreateQCode(string content)
        {
            QCode code = new QCode(content, this._CurrentQVersion, this._CurrentQErrorCorrector, this._CurrentQMode);
            return code;
        }

        /// <summary>
        /// Vrací buffer se znaky řídících hlaviček pro QR-kód.
        /// </summary>
        /// <returns></returns>
        private PatternBuffer CreateHeaderBuffer()
        {
            PatternBuffer headerBuffer = new PatternBuffer();
            // The ECI header and the character set designator are written only for Byte mode with
            // a character set chosen by GetMode; they must precede the mode header.
            if (this._CurrentQMode.Mode == QModeType.Byte && this._CurrentQCharSet != null && this._CurrentEciMode != null)
            {
                this._CurrentEciMode.EncodeHeaderToBuffer(headerBuffer);
                this._CurrentQCharSet.EncodeHeaderToBuffer(headerBuffer);
            }
            this._CurrentQMode.EncodeHeaderToBuffer(headerBuffer);
            return headerBuffer;
        }

        /// <summary>
        /// Add length of code data to <paramref name="headerBuffer"/>. <paramref name="dataBuffer"/> is source to calculate length in Byte mode.
        /// </summary>
        /// <param name="dataBuffer"></param>
        /// <param name="content"></param>
        /// <param name="headerBuffer"></param>
        private void AddLengthInfo(PatternBuffer dataBuffer, string content, PatternBuffer headerBuffer)
        {
            var mode = this._CurrentQMode;
            // Byte mode counts encoded bytes, so a non-ASCII character in a multi-byte character
            // set counts more than once; other modes count characters.
            int count = (mode.Mode == QModeType.Byte ? dataBuffer.SizeInByte : content.Length);
            int characterCountBits = mode.GetCharacterCountBitsForVersion(this._CurrentQVersion);

            // Vytvoří pattern délky o počtu bitů daném verzí a módem:
            string lengthBuffer = PatternBuffer.CreatePattern(count, characterCountBits, "QVersion.AddLengthInfo(): current number of letters (=" + count + ") is too big to fit into " + characterCountBits + " bits.");

            // Uložit za typ režimu do hlavičky:
            headerBuffer.Append(lengthBuffer);
        }

        /// <summary>
        /// Doplní <paramref name="buffer"/> terminátorem, zarovnáním a výplňovými Byty, aby bylo dosaženo <see cref="QCode.NumDataBytes"/>.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        private void TerminateBuffer(PatternBuffer buffer)
        {
            int usedBits = buffer.Size;
            int bytesToUseMax = this._QCode.NumDataBytes;
            int totalBits = bytesToUseMax * 8;
            int remainingBits = totalBits - usedBits;

            // A negative remainder means header and data together exceed the data capacity of the
            // chosen version.
            if (remainingBits < 0) throw new InvalidOperationException("Size of buffer (" + usedBits + " bits) exceeding capacity of current version #" + this._CurrentQVersion.VersionNumber + " (" + totalBits + " bits).");
            if (remainingBits == 0) return;

            // Terminátor má nejvýše 4 bity:
            int terminatorSize = (remainingBits >= 4 ? 4 : (int)remainingBits);
            // Terminátor jako poslední znaky:
            buffer.Append(0, terminatorSize);
            remainingBits -= terminatorSize;
            if (remainingBits == 0) return;             // konec.

            // Zarovnáme na celé Byty:
            int notAligned = buffer.NotAlignedBiteCount;
            // Zero bits are added until the bit count is a multiple of 8, so the pad bytes below
            // start on a byte boundary.
            if (notAligned > 0)
            {
                buffer.Append(0, notAligned);
                remainingBits -= notAligned;
                if (remainingBits == 0) return;             // konec.
            }
            if (buffer.NotAlignedBiteCount != 0) throw new InvalidOperationException("Aligning buffer to whole Byte failed, NotAlignedBiteCount=" + buffer.NotAlignedBiteCount + " bits, after aligning.");

            // zbývající prázdná místa v buffru doplnit Byty $EC a $11
            bool isEc = true;
            // Pad bytes alternate starting with $EC, for example 3 free bytes become $EC $11 $EC.
            while (buffer.SizeInByte < bytesToUseMax)
            {
                buffer.Append((isEc ? 236 : 17), 8);       // $EC nebo $11
                isEc = (!isEc);
            }
            // The final size must equal NumDataBytes times 8 exactly, because block splitting
            // reads the buffer by that byte count.
            if (buffer.Size != totalBits) throw new InvalidOperationException("Terminate buffer failed, buffer.Size=" + buffer.Size + " bits, reqiured size=" + totalBits + " bits.");
        }

        private PatternBuffer CreateEcInterleavedBuffer(PatternBuffer buffer)
        {
            // Blocks take consecutive slices of the data buffer in block order; the interleaving
            // below then mixes them byte by byte.
            List<QRsBlock> blocks = this._PrepareQRsBlocks(buffer);

            // Nejprve prokládaná data ze všech bloků, pak prokládané EC Byty ze všech bloků:
            PatternBuffer result = new PatternBuffer();
            // Data bytes of all blocks are written first and all EC bytes after them; swapping the
            // two calls would change the symbol layout.
            this._EncodeInterleavedToBuffer(blocks, this._QCode.RsBlockDataBytesMax, block => block.Data, result);
            this._EncodeInterleavedToBuffer(blocks, this._QCode.RsBlockEcBytesMax, block => block.Ec, result);
            return result;
        }

        /// <summary>
        /// Převede zdrojový buffer <paramref name="buffer"/> na interní blokové pole, pro které se následně kódují Reed-Solomon <see cref="QRsBlock.Ec"/> prvky.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        private List<QRsBlock> _PrepareQRsBlocks(PatternBuffer buffer)
        {
            int dataBytesPosition = 0;
            var qRsBlocks = new List<QRsBlock>();
            for (int blockNumber = 0; blockNumber < this._QCode.NumRSBlocks; blockNumber++)
            {
                QCodeRsBlockData blockInfo = this._QCode.GetRsBlockInfo(blockNumber);

                // Data bloku:
                int dataBytesLength = blockInfo.BytesInBlockData;
                QRsBlock block = new QRsBlock(blockNumber, dataBytesPosition, blockInfo);
                // dataBytesPosition advances by each block's own data length, so blocks of
                // different sizes still take adjacent, non-overlapping slices.
                block.Data = buffer.ToByteArray(dataBytesPosition, dataBytesLength);

                int ecBytesCount = blockInfo.BytesInBlockEC;
                int totalBytesCount = dataBytesLength + ecBytesCount;
                // The array holds data followed by room for the EC bytes; the encoder fills the
                // tail and the EC part is copied out of it.
                int[] toEncode = new int[totalBytesCount];
                Array.Copy(block.Data, 0, toEncode, 0, dataBytesLength);

                // Add: EC for Block[i] using Reed-Solomon encoder:
                var encoder = ReedSolomonEncoder ?? new ReedSolomonEncoder(GF256.QR_CODE_FIELD);
                encoder.encode(toEncode, ecBytesCount);
                int[] ec = new int[ecBytesCount];
                Array.Copy(toEncode, dataBytesLength, ec, 0, ecBytesCount);
                block.Ec = ec;

                qRsBlocks.Add(block);
                dataBytesPosition += dataBytesLength;
            }
            return qRsBlocks;
        }

        /// <summary>
        /// Do <paramref name="buffer"/> ukládá prokládaně prvky z pole získaného pomocí <paramref name="dataSelector"/> z prvků z listu <paramref name="blocks"/>.
        /// </summary>
        /// <param name="blocks"></param>
        /// <param name="maxLength"></param>
        /// <param name="dataSelector"></param>
        /// <param name="buffer"></param>
        private void _EncodeInterleavedToBuffer(List<QRsBlock> blocks, int maxLength, Func<QRsBlock, int[]> dataSelector, PatternBuffer buffer)
        {
            // Ukládám prvek [i] ze všech bloků, pak prvek [i+1]:
            for (int i = 0; i < maxLength; i++)
            {
                // Když prvek [i] daného bloku existuje, pak buffer doplním jeho hodnotou; jinak se přejde na další blok.
                foreach (QRsBlock block in blocks)
                {
                    int[] source = dataSelector(block);
                    // Shorter blocks have no byte at the last index and are simply skipped there.
                    if (i < source.Length)
                        buffer.Append(source[i], 8);
                }
            }
        }

        /// <summary>
        /// Find the matrix with lowest penalty.
        /// This method will store into QCode the QMatrixInfo with the matrix having lowest penalty score.
        /// When useMatrixPattern is null, it will find the matrix with lowest penalty.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="buffer"></param>
        /// <param name="useMatrixPattern"></param>
        private void PrepareOptimalMatrix(string content, PatternBuffer buffer, int? useMatrixPattern)
        {
            List<QMatrixInfo> qMatrixInfos = new List<QMatrixInfo>();

            // A given mask number builds only that one matrix; otherwise all eight masks are built
            // and scored.
            if (useMatrixPattern.HasValue)
            {
                int patternNumber = useMatrixPattern.Value;
                QMatrixInfo matrixInfo = this._CreateMatrixInfo(content, patternNumber, buffer);
                qMatrixInfos.Add(matrixInfo);
            }
            else
            {
                for (int patternNumber = 0; patternNumber < 8; patternNumber++)
                {
                    QMatrixInfo matrixInfo = this._CreateMatrixInfo(content, patternNumber, buffer);
                    qMatrixInfos.Add(matrixInfo);
                }
                // Seřazení matic dle penalizace:
                qMatrixInfos.Sort((a, b) => a.Penalty.CompareTo(b.Penalty));
            }
            // Nakonec QRcode obsahuje nejlepší "QMatrixInfo".
            this._QCode.MatrixInfo = qMatrixInfos[0];
        }

        /// <summary>
        /// Returns a matrix from current <see cref="_QCode"/>, with quietZone
        /// </summary>
        /// <returns></returns>
        private CodeMatrix _CreateFinalMatrix()
        {
            QVersion version = this._CurrentQVersion;
            CodeMatrix src = this._QCode.Matrix;

            // Okraj kolem matice:
            int quiet = version.QuietZone;

            // Matice obrazce plus okraje quiet:
            CodeMatrix result = new CodeMatrix(src.Width + 2 * quiet, src.Height + 2 * quiet);
            // Data z QCode.Matrix vložím dovnitř:
            result.Set(quiet, quiet, src, true);

            this._ApplyLogoFile(result);
            return result;
        }

        /// <summary>
        /// Pokud je v <see cref="_Settings"/> definován soubor s logem, pak jej načte a vloží do matice.
        /// </summary>
        /// <param name="matrix"></param>
        private void _ApplyLogoFile(CodeMatrix matrix)
        {
            // A logo that cannot be loaded is ignored, and the matrix is returned without it.
            if (!this._Settings.HasLogoFile) return;
            try
            {
                matrix.LogoImage = Image.FromFile(this._Settings.LogoFile);
            }
            catch { }
        }
        /// <summary>
        /// Creates a <see cref="QMatrixInfo"/>.
        /// </summary>
        /// <param name="content">Text obsahu</param>
        /// <param name="pattern"></param>
        /// <param name="buffer"></param>
        /// <returns></returns>
        private QMatrixInfo _CreateMatrixInfo(string content, int pattern, PatternBuffer buffer)
        {
            // Every mask gets its own matrix, so the eight candidates never share written cells.
            QMatrixInfo result = new QMatrixInfo(pattern, this._QCode.MatrixWidth);

            // Popisné informace:
            this._FillMatrixDescriptions(result, content);

            // Pevné obrazce (poziční, separátory, adjust, timing), podle pozic z verze:
            this._FillMatrixBasic(result);

            // Format information depends on the mask, so it is written for each candidate matrix
            // separately.
            this._FillMatrixType(result);

            // Informace o verzi (pro verze, které ji obsahují):
            this._FillMatrixVersion(result);

            this._AddTimeInfo("Matrix #" + pattern.ToString() + " Fill Formats");

            // Data se zapisují po dvojicích sloupců střídavě nahoru a dolů, obsazená místa se přeskakují:
            this._FillMatrixData(result, buffer);

            this._AddTimeInfo("Matrix #" + pattern.ToString() + " Fill Data");

            // The penalty is computed on the masked matrix, so it reflects exactly what would be
            // printed.
            this._CalculatePenalty(result);

            this._AddTimeInfo("Matrix #" + pattern.ToString() + " Penalized");

            return result;
        }

        /// <summary>
        /// Naplní matici informací <paramref name="matrixInfo"/> obsahem <paramref name="content"/>, typem kódu 
        /// a popisem verze, masky a módu <see cref="QMode.Mode"/>.
        /// </summary>
        /// <param name="matrixInfo"></param>
        /// <param name="content"></param>
        private void _FillMatrixDescriptions(QMatrixInfo matrixInfo, string content)
        {
            matrixInfo.Matrix.Content = content;            // Toto je originální zadaný text
            matrixInfo.Matrix.CodeType = "QRcode";
            matrixInfo.Matrix.CodeVersion = this._CurrentQVersion.VersionNumber.ToString() + "." + matrixInfo.MatrixPattern.ToString() + ": " + this._CurrentQMode.Mode.ToString() + (this._CurrentQCharSet == null ? "" : " (" + this._CurrentQCharSet.Names[0] + ")");
        }

        /// <summary>
        /// Fills matrix by fixed patterns: big corners, separators, adjustment patterns, timing lines and other fixed points of code matrix
        /// </summary>
        /// <param name="matrixInfo"></param>
        private void _FillMatrixBasic(QMatrixInfo matrixInfo)
        {
            CodeMatrix matrix = matrixInfo.Matrix;
            QVersion version = this._CurrentQVersion;
            QPattern pattern = QPatterns.PatternDict[QPatternType.PositionDetection];

            // Velké poziční obrazce:
            foreach (Coord coord in version.MatrixDetectionCenterCoords)
                matrix.Set(coord.X - 3, coord.Y - 3, pattern.Matrix);

            pattern = QPatterns.PatternDict[QPatternType.HorizontalSeparation];
            // Separátory kolem pozičních obrazců:
            foreach (Coord coord in version.MatrixHorizontalSeparatorCoords)
                matrix.Set(coord, pattern.Matrix);

            pattern = QPatterns.PatternDict[QPatternType.VerticalSeparation];
            foreach (Coord coord in version.MatrixVerticalSeparatorCoords)
                matrix.Set(coord, pattern.Matrix);

            // Bod vlevo dole:
            matrix[version.MatrixLeftBottomPointCoord] = '1';

            // Vyrovnávací obrazce (adjust), podle pozic z verze:
            pattern = QPatterns.PatternDict[QPatternType.PositionAdjustment];
            foreach (Coord coord in version.MatrixAdjustmentCenterCoords)
                // Vykreslím pouze pokud pole v matici je volné, bez jakékoli definice:
                if (matrix.IsEmptyPoint(coord.X, coord.Y))
                    matrix.Set(coord.X - 2, coord.Y - 2, pattern.Matrix);

            // Doplnit střídavou řadu černých a bílých bodů (timing):
            matrix.Set(version.MatrixHorizontalTimingCoord, version.MatrixHorizontalTimingMatrix);
            matrix.Set(version.MatrixVerticalTimingCoord, version.MatrixVerticalTimingMatrix);
        }

        /// <summary>
        /// Vyplní do matice <paramref name="matrixInfo"/> v její hodnotě <see cref="QMatrixInfo.Matrix"/> 
        /// na pozice <see cref="QVersion.MatrixTypeInfoSet1Coords"/> a <see cref="QVersion.MatrixTypeInfoSet2Coords"/> 
        /// tutéž informaci z buffru <see cref="_CreateEcPatternBuffer(int)"/>.
        /// </summary>
        /// <param name="matrixInfo"></param>
        private void _FillMatrixType(QMatrixInfo matrixInfo)
        {
            QVersion version = this._CurrentQVersion;
            CodeMatrix matrix = matrixInfo.Matrix;
            PatternBuffer ecPatternBuffer = this._CreateEcPatternBuffer(matrixInfo.MatrixPattern);
            // Bit 0 of the written pattern goes to coordinate 14 of each set and so on, so both
            // copies carry the same bits in reverse index order; the coordinate lists must each
            // have 15 entries.
            for (int i = 0; i < 15; i++)
            {
                matrix[version.MatrixTypeInfoSet1Coords[i]] = ecPatternBuffer[14 - i];
                matrix[version.MatrixTypeInfoSet2Coords[i]] = ecPatternBuffer[14 - i];
            }
        }
        /// <summary>
        /// Creates a 15-bit pattern buffer for current ErrorCorrecionLevel (from <see cref="_CurrentQErrorCorrector"/>) and <paramref name="matrixPattern"/>.
        /// </summary>
        /// <param name="matrixPattern"></param>
        /// <returns></returns>
        private PatternBuffer _CreateEcPatternBuffer(int matrixPattern)
        {
            PatternBuffer result = new PatternBuffer();
            // 5 bitů: úroveň korekce a maska:
            int both = ((this._CurrentQErrorCorrector.Bits << 3) | (matrixPattern & 0x7));
            // The five bits are written first and the ten check bits after them, which the Size
            // check below relies on adding up to 15.
            result.Append(both, 5);
            // A dále 10 bitů BCH kódu počítaných z těch 5 bitů:
            int bch = _CalculateBCHCode(both, TYPE_INFO_POLY);
            result.Append(bch, 10);

            if (result.Size != 15) throw new InvalidProgramException("CreateEcPatternBuffer() produce buffer with Size != 15.");

            // Výsledek se XORuje s maskou TYPE_INFO_MASK_PATTERN:
            PatternBuffer mask = new PatternBuffer();
            mask.Append(TYPE_INFO_MASK_PATTERN, 15);
            if (mask.Size != 15) throw new InvalidProgramException("CreateEcPatternBuffer() produce maskBuffer with Size != 15.");

            // The 15-bit XOR mask is applied to the whole pattern, check bits included, so it must
            // be built with exactly the same width.
            return (result ^ mask);
        }

        /// <summary>
        /// Vyplní do matice <paramref name="matrixInfo"/> v její hodnotě <see cref="QMatrixInfo.Matrix"/> 
        /// na pozice <see cref="QVersion.MatrixVersionInfoSet1Coord"/> a <see cref="QVersion.MatrixVersionInfoSet2Coord"/>, 
        /// matici z <see cref="QVersion.MatrixVersionInfoSet1"/> a matici z <see cref="QVersion.MatrixVersionInfoSet2"/>.
        /// </summary>
        /// <param name="matrixInfo"></param>
        private void _FillMatrixVersion(QMatrixInfo matrixInfo)
        {
            QVersion version = this._CurrentQVersion;
            if (!version.IsVersionWithVersionInfo) return;

            this._PrepareMatrixVersionInfo();

            CodeMatrix matrix = matrixInfo.Matrix;
            matrix.Set(version.MatrixVersionInfoSet1Coord, version.MatrixVersionInfoSet1);
            matrix.Set(version.MatrixVersionInfoSet2Coord, version.MatrixVersionInfoSet2);
        }
        /// <summary>
        /// Pokud aktuální verze (<see cref="_CurrentQVersion"/>) nemá připravenou informaci o verzi,
        /// pak zajistí její <see cref="QVersion.PrepareVersionInfo(string)"/>:
        /// </summary>
        private void _PrepareMatrixVersionInfo()
        {
            QVersion version = this._CurrentQVersion;
            // Version info depends only on the version number, so it is built once per version
            // object and then reused for every mask and every later encode that picks the same
            // version.
            if (!version.IsPreparedVersionInfo)
            {
                PatternBuffer buffer = new PatternBuffer();

                // 6 bitů s číslem verze:
                buffer.Append(version.VersionNumber, 6);

                // A dále 12 bitů počítaných z těch 6 bitů nahoře, s poly=VERSION_INFO_POLY:
                int bch = _CalculateBCHCode(version.VersionNumber, VERSION_INFO_POLY);
                buffer.Append(bch, 12);

                version.PrepareVersionInfo(buffer.BufferString);
            }
        }

        /// <summary>
        /// Do matice <paramref name="matrixInfo"/> vyplní data z <paramref name="buffer"/> do volných pozic, s aplikací masky.
        /// </summary>
        /// <param name="matrixInfo"></param>
        /// <param name="buffer"></param>
        private void _FillMatrixData(QMatrixInfo matrixInfo, PatternBuffer buffer)
        {
            CodeMatrix matrix = matrixInfo.Matrix;
            int bitIndex = 0;
            // Směr zápisu do matice: -1 = nahoru, +1 = dolů; začíná se nahoru:
            int direction = -1;
            // Sloupce QR kódu se procházejí po dvojicích zprava doleva:
            int x = matrix.Width - 1;
            // y1 starts at the bottom row and the first column pair is walked upward.
            int y1 = matrix.Height - 1;
            // The loop stops once x reaches 0; the last pair handled uses columns 1 and 0.
            while (x > 0)
            {
                // Vynechává se sloupec 6:
                if (x == 6)
                    x -= 1;

                // Průchod dvojicí sloupců ve svislém směru:
                while ((y1 >= 0) && (y1 < matrix.Height))
                {
                    // Dvojice na tomtéž Y, sloupce x a x-1:
                    for (int j = 0; j < 2; j++)
                        this._FillMatrixDataOne(matrixInfo, buffer, ref bitIndex, (x - j), y1);
                    // Posun Y o 1 nahoru, dolů:
                    y1 += direction;
                }
                // Změna směru:
                direction = -direction;

                // After a pair is finished y1 lies one step outside the matrix; moving back by the
                // reversed direction puts it on the edge row where the next pair starts.
                x -= 2;
                // Vrácení Y zpět do matice:
                y1 += direction;
            }

            // Every buffer bit must land in a free cell; fewer free cells than bits means the
            // fixed patterns and the chosen version do not agree.
            if (bitIndex != buffer.Size)
                throw new InvalidProgramException("QEncoder._FillMatrixData(): Not all bits of QR code was written to matrix, remaining: " + (buffer.Size - bitIndex) + " bits.");
        }
        /// <summary>
        /// Do matice <paramref name="matrixInfo"/> do jejího obsahu <see cref="QMatrixInfo.Matrix"/>, na pozici souřadnic matice <paramref name="x"/> a <paramref name="y"/>
        /// vyplní z <paramref name="buffer"/> na pozici <paramref name="bitIndex"/> odpovídající znak, pokud je buňka volná.
        /// </summary>
        /// <param name="matrixInfo"></param>
        /// <param name="buffer"></param>
        /// <param name="bitIndex"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        private void _FillMatrixDataOne(QMatrixInfo matrixInfo, PatternBuffer buffer, ref int bitIndex, int x, int y)
        {
            // Buňka matice je již obsazená:
            if (matrixInfo.Matrix[x, y] != ' ') return;
            // Buňku třeba zapsat:
            char value;
            if (bitIndex < buffer.Size)
            {
                value = buffer[bitIndex];
                bitIndex++;
            }
            else
            {   // Když buffer už skončil, doplníme '0':
                value = '0';
            }
            // Změnit value podle masky:
            if (matrixInfo.MatrixPattern != -1)
                if (QrEncoder.IsDataBitMasked(matrixInfo.MatrixPattern, x, y))
                    value = (value == '0' ? '1' : '0');
            matrixInfo.Matrix[x, y] = value;
        }

        /// <summary>
        /// Metoda vrací true, když na dané souřadnici v dané masce <paramref name="matrixPattern"/> má být hodnota bitu invertována.
        /// </summary>
        /// <param name="matrixPattern"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        internal static bool IsDataBitMasked(int matrixPattern, int x, int y)
        {
            /*
             * Masky   Pozice vybrány v závislosti na tom, zda výsledek je TRUE
             * 000: (x + y) mod 2 == 0
             * 001: y mod 2 == 0
             * 010: x mod 3 == 0
             * 011: (x + y) mod 3 == 0
             * 100: (x/3 + y/2) mod 2 == 0
             * 101: xy mod 2 + xy mod 3 == 0
             * 110: (xy mod 2 + xy mod 3) mod 2 == 0
             * 111: ((x + y) mod 2 + xy mod 3) mod 2 == 0
             */
            int pattern;
            // Each mask is written so that the cell is inverted when the expression is 0; for
            // example mask 2 inverts columns 0, 3, 6 and so on, and mask 0 inverts cells where x +
            // y is even.
            switch (matrixPattern)
            {
                case 0:
                    pattern = (y + x) & 0x1;
                    break;
                case 1:
                    pattern = y & 0x1;
                    break;
                case 2:
                    pattern = x % 3;
                    break;
                case 3:
                    pattern = (y + x) % 3;
                    break;
                case 4:
                    pattern = ((y >> 1) + x / 3) & 0x1;
                    break;
                case 5:
                    // For mask 5 the sum of xy mod 2 and xy mod 3 is 0 only when xy is a multiple
                    // of 6, for example x = 2, y = 3.
                    int temp = y * x;
                    pattern = (temp & 0x1) + temp % 3;
                    break;
                case 6:
                    temp = y * x;
                    pattern = ((temp & 0x1) + temp % 3) & 0x1;
                    break;
                case 7:
                    temp = y * x;
                    pattern = (temp % 3 + ((y + x) & 0x1)) & 0x1;
                    break;
                default:
                    // Only masks 0 to 7 exist, so any other number is rejected here rather than
                    // producing an unmasked matrix.
                    throw new ArgumentException("Invalid mask pattern: " + matrixPattern, "matrixPattern");
            }
            return (pattern == 0);
        }
        /// <summary>
        /// Calculates BCH code of <paramref name="value"/> for given <paramref name="polynom"/>.
        /// </summary>
        /// <param name="value"></param>
        /// <param name="polynom"></param>
        /// <returns></returns>
        private static int _CalculateBCHCode(int value, int polynom)
        {
            // The value is shifted up by the degree of the polynomial, then the polynomial is
            // XORed in below each highest set bit until fewer bits remain than the polynomial has;
            // the remainder is the check value.
            int result = value;
            // _FindMSBBit returns the number of significant bits, so for a polynomial of n bits
            // the shift is n - 1 and the result fits in n - 1 bits.
            int msb = _FindMSBBit(polynom);
            result <<= (msb - 1);
            while (_FindMSBBit(result) >= msb)
            {
                // Each XOR aligns the top bit of the polynomial with the top bit of the result and
                // clears it, so the loop ends after at most as many steps as the result has bits.
                result ^= polynom << (_FindMSBBit(result) - msb);
            }
            return result;
        }
        /// <summary>
        /// Vrací pozici nejvyššího nastaveného bitu hodnoty (počet platných bitů).
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        private static int _FindMSBBit(int value)
        {
            // Example: 1 gives 1, 5 (binary 101) gives 3, 0 gives 0; a negative value would never
            // reach 0 under the arithmetic shift, so only non-negative values may be passed.
            int number = 0;
            int bits = value;
            while (bits != 0)
            {
                bits >>= 1;
                number++;
            }
            return number;
        }

        #endregion
        #region Kalkulace penalizace

        /// <summary>
        /// Přiřazení '<paramref name="matrixInfo"/>.Penalty' na základě matice <paramref name="matrixInfo"/> v <see cref="QMatrixInfo.Matrix"/>.
        /// </summary>
        /// <param name="matrixInfo"></param>
        private void _CalculatePenalty(QMatrixInfo matrixInfo)
        {
            // The penalty is a sum of run, block, finder-like and balance scores;
            // PrepareOptimalMatrix keeps the lowest total, so every mask must be scored by the
            // same rules for the comparison to hold.
            CodeMatrix matrix = matrixInfo.Matrix;
            int penalty = 0;

            // Řádky, sloupce:
            int blackPoints;
            // Both calls overwrite blackPoints, and each pass counts every cell once, so the value
            // that reaches _CalculatePenalty4 is the black cell count from the column pass alone,
            // not a doubled total.
            int p1 = this._CalculatePenalty1(matrix, CodeMatrix.ScanCellsOrder.Rows, out blackPoints) + 
                     this._CalculatePenalty1(matrix, CodeMatrix.ScanCellsOrder.Columns, out blackPoints);

            int p5 = this._CalculatePenalty4(matrix, blackPoints);

            penalty += p1 + p5;
            matrix.ForEach((x, y) =>
            {
                // Bloky 2x2:
                int p2 = this._CalculatePenalty2(matrix, x, y);
                // Vzorky 1011101:
                int p3 = this._CalculatePenalty3(matrix, x, y);

                penalty += p2 + p3 + p5;
            });

            matrixInfo.Penalty = penalty;
        }

        /// <summary>
        /// Kalkulace penalizace1 v řádcích nebo ve sloupcích (přepínač <paramref name="scanOrder"/>), současně počítá <paramref name="blackPoints"/>.
        /// </summary>
        /// <param name="matrix"></param>
        /// <param name="scanOrder"></param>
        /// <param name="blackPoints">Out: počet černých buněk v matici.</param>
        /// <returns></returns>
        private int _CalculatePenalty1(CodeMatrix matrix, CodeMatrix.ScanCellsOrder scanOrder, out int blackPoints)
        {
            int penalty = 0;
            int dpCount = 0;

            char empty = ' ';
            char last = empty;
            int steadyCount = 0;

            // Runs are counted within one row or one column only; the second callback runs at the
            // end of each line and clears the run, so a run never continues across a line break.
            matrix.ForEach(scanOrder,
                (x, y) =>
                {   // Pro jednu buňku:
                    char value = matrix[x, y];
                    // Počet shodných po sobě jdoucích buněk:
                    if (last != empty && value == last)
                    {
                        steadyCount++;
                        // Run scoring example: a run of 7 equal cells scores 3 at the 5th cell and
                        // 1 each at the 6th and 7th, so 5 in total.
                        if (steadyCount == 5) penalty += 3;             // Penaltizace 5 shodných je +3
                        else if (steadyCount > 5) penalty += 1;         // Penaltizace n shodných je +1
                    }
                    else
                    {
                        last = value;
                        steadyCount = 1;
                    }
                    // Černé buňky:
                    if (value == '1') dpCount++;
                },
                (y) =>
                {   // Uděláno jedno kolo: reset počítadel:
                    last = empty;
                    steadyCount = 0;
                });

            blackPoints = dpCount;

            return penalty;
        }
        /// <summary>
        /// Spočítá penalizaci2 pro konstantní blok 2x2, jehož levý horní roh je na [x, y]. Je třeba volat za každou buňku matice.
        /// </summary>
        /// <param name="matrix"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns></returns>
        private int _CalculatePenalty2(CodeMatrix matrix, int x, int y)
        {
            // The block reads cells x + 1 and y + 1, so the bound keeps those reads inside the
            // matrix.
            if (x < matrix.Width - 2 && y < matrix.Height -2)
            {
                // A 2x2 block whose four cells are equal scores 3; cells are compared as
                // characters, so a cell the fill left unset counts as a value of its own.
                char value = matrix[x, y];     // Hledám stejnou hodnotu v sousedních buňkách bloku 2x2
                if (matrix[x + 1, y] == value && matrix[x, y + 1] == value && matrix[x + 1, y + 1] == value)
                    return 3;
            }
            return 0;
        }
        /// <summary>
        /// Spočítá penalizaci3 pro vzorky začínající v buňce [x, y] v matici <paramref name="matrix"/>, vodorovně i svisle.
        /// </summary>
        /// <param name="matrix"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns></returns>
        private int _CalculatePenalty3(CodeMatrix matrix, int x, int y)
        {
            // Every pattern checked here is 11 cells long, from x (or y) to x + 10; the extra 40
            // is added only when four more light cells follow the first pattern.
            int penalty = 0;

            /* horizontal */
            int xlen = matrix.Width;
            // The index bound keeps every read of x + 10 inside the row; the inner bound does the
            // same for reads up to x + 14.
            if (x < xlen - 11)
            {
                if (matrix[x, y] == '0'
                   && matrix[x + 1, y] == '0'
                   && matrix[x + 2, y] == '0'
                   && matrix[x + 3, y] == '0'
                   && matrix[x + 4, y] == '1'
                   && matrix[x + 5, y] == '0'
                   && matrix[x + 6, y] == '1'
                   && matrix[x + 7, y] == '1'
                   && matrix[x + 8, y] == '1'
                   && matrix[x + 9, y] == '0'
                   && matrix[x + 10, y] == '1')
                {
                    penalty += 40;
                    if (x < xlen - 15)
                        if (matrix[x + 11, y] == '0'
                            && matrix[x + 12, y] == '0'
                            && matrix[x + 13, y] == '0'
                            && matrix[x + 14, y] == '0')
                            penalty += 40;
                }
                if (matrix[x, y] == '1'
                   && matrix[x + 1, y] == '0'
                   && matrix[x + 2, y] == '1'
                   && matrix[x + 3, y] == '1'
                   && matrix[x + 4, y] == '1'
                   && matrix[x + 5, y] == '0'
                   && matrix[x + 6, y] == '1'
                   && matrix[x + 7, y] == '0'
                   && matrix[x + 8, y] == '0'
                   && matrix[x + 9, y] == '0'
                   && matrix[x + 10, y] == '0')
                {
                    penalty += 40;
                }
            }

            /* vertical */
            int ylen = matrix.Height;
            if (y < ylen - 11)
            {
                if (matrix[x, y] == '0'
                   && matrix[x, y + 1] == '0'
                   && matrix[x, y + 2] == '0'
                   && matrix[x, y + 3] == '0'
                   && matrix[x, y + 4] == '1'
                   && matrix[x, y + 5] == '0'
                   && matrix[x, y + 6] == '1'
                   && matrix[x, y + 7] == '1'
                   && matrix[x, y + 8] == '1'
                   && matrix[x, y + 9] == '0'
                   && matrix[x, y + 10] == '1')
                {
                    penalty += 40;
                    if (y < ylen - 15)
                        if (matrix[x, y + 11] == '0'
                            && matrix[x, y + 12] == '0'
                            && matrix[x, y + 13] == '0'
                            && matrix[x, y + 14] == '0'
                            )
                            penalty += 40;
                }

                if (matrix[x, y] == '1'
                   && matrix[x, y + 1] == '0'
                   && matrix[x, y + 2] == '1'
                   && matrix[x, y + 3] == '1'
                   && matrix[x, y + 4] == '1'
                   && matrix[x, y + 5] == '0'
                   && matrix[x, y + 6] == '1'
                   && matrix[x, y + 7] == '0'
                   && matrix[x, y + 8] == '0'
                   && matrix[x, y + 9] == '0'
                   && matrix[x, y + 10] == '0')
                {
                    penalty += 40;
                }
            }
            return penalty;
        }
        /// <summary>
        /// Spočítá penalizaci podle poměru černých buněk v matici.
        /// </summary>
        /// <param name="matrix"></param>
        /// <param name="blackPoints"></param>
        /// <returns></returns>
        private int _CalculatePenalty4(CodeMatrix matrix, int blackPoints)
        {
            // Decimal keeps the ratio exact, so masks with nearly equal black counts are not
            // separated by rounding.
            var ratio = ((decimal)blackPoints) / (decimal)(matrix.Width * matrix.Height);
            // The score is 200 times the distance from one half, cut toward zero; for example 441
            // black cells in a 29 x 29 matrix (841 cells) give a ratio of about 0.524 and a score
            // of 4.
            int result = (int)(200 * Math.Abs(ratio - 50.0M / 100));
            return result;
        }

        /// <summary>
        /// Initialize of barcode timer.
        /// </summary>
        private void _InitTimeInfo()
        {
            this._TimeFrequency = (decimal)Stopwatch.Frequency;
            this._TimeInfoList = new List<KeyValuePair<string, decimal>>();
            this._Timer = Stopwatch.StartNew();
        }
        /// <summary>
        /// Add info about time consumption.
        /// </summary>
        /// <param name="name"></param>
        private void _AddTimeInfo(string name)
        {
            var elapsedTicks = this._Timer.ElapsedTicks;
            // The time is stored in microseconds with two decimals; for example 25 000 ticks at a
            // frequency of 10 000 000 is 2 500 microseconds.
            decimal time = Math.Round(1000000 * (decimal)elapsedTicks / this._TimeFrequency, 2);
            this._TimeInfoList.Add(new KeyValuePair<string, decimal>(name, time));
            // The timer is restarted after each entry, so every entry holds the time since the
            // previous one, not since the start.
            this._Timer.Restart();
        }
        /// <summary>
        /// Kill time info.
        /// </summary>
        private void _DisposeTimeInfo()
        {
            if (this._Timer != null)
                this._Timer.Stop();
            this._Timer = null;
        }
        #endregion
    }
    #endregion
}
