using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Encoder -  jeho metoda <see cref="Encode(string, CodeType, object, bool?)"/> slouží ke generování <see cref="CodeMatrix"/>
    /// </summary>
    internal sealed class CodeEncoder : IDisposable
    {
        /// <summary>
        /// Metoda převádí dané Content (podklad) na daný druh Code, a vrací jeho matici
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        /// <returns></returns>
        internal static CodeMatrix Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            return _RunEncode(content, codeType, codeSetting, drawLabel, null, null);
        }
        /// <summary>
        /// Metoda převádí dané Content (podklad) na daný druh Code, a vrací jeho matici
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        /// <param name="logoImageFile"></param>
        /// <param name="logoRelativeSize"></param>
        /// <returns></returns>
        internal static CodeMatrix Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel, string logoImageFile, decimal? logoRelativeSize)
        {
            return _RunEncode(content, codeType, codeSetting, drawLabel, logoImageFile, logoRelativeSize);
        }
        /// <summary>
        /// Vrací true, pokud pro daný název kódu existuje encoder <see cref="IEncoderEngine"/>
        /// </summary>
        /// <param name="codeName"></param>
        /// <returns></returns>
        internal static bool CanEncode(string codeName)
        {
            string codeSetting;
            // Uses "None" as the default, so an unknown name gives false instead of an exception.
            var codeType = GetCodeType(codeName, (CodeType)"None", out codeSetting);
            if (codeType == (CodeType)"None") return false;
            return CanEncode(codeType);
        }
        /// <summary>
        /// Vrací true, pokud pro daný druh kódu existuje encoder <see cref="IEncoderEngine"/>
        /// </summary>
        /// <param name="codeType"></param>
        /// <returns></returns>
        internal static bool CanEncode(CodeType codeType)
        {
            string encoderInfo;
            string encoderDefaultSetting;
            return _ExistsEncoderEngine(codeType, out encoderInfo, out encoderDefaultSetting);
        }
        /// <summary>
        /// Vrací true, pokud pro daný druh kódu existuje encoder <see cref="IEncoderEngine"/>, a vrací jeho popis a výchozí nastavení
        /// </summary>
        /// <param name="codeType"></param>
        /// <param name="encoderInfo"></param>
        /// <param name="encoderDefaultSetting"></param>
        /// <returns></returns>
        internal static bool CanEncode(CodeType codeType, out string encoderInfo, out string encoderDefaultSetting)
        {
            return _ExistsEncoderEngine(codeType, out encoderInfo, out encoderDefaultSetting);
        }
        /// <summary>
        /// Metoda vrací <see cref="CodeType"/>, pro které lze vypočítat <see cref="CodeMatrix"/>
        /// </summary>
        /// <returns></returns>
        internal static IEnumerable<CodeType> GetCodeTypesWithEncoder()
        {
            return _EncoderEngines.Keys;
        }
        /// <summary>
        /// Metoda převádí dané Content (podklad) na daný druh Code a vrací jeho matici
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        /// <param name="logoImageFile"></param>
        /// <param name="logoRelativeSize"></param>
        /// <returns></returns>
        private static CodeMatrix _RunEncode(string content, CodeType codeType, object codeSetting, bool? drawLabel, string logoImageFile, decimal? logoRelativeSize)
        {
            CodeMatrix matrix = null;
            using (var encoder = new CodeEncoder(codeType))
            {
                encoder._Encode(content, codeType, codeSetting, drawLabel);
                matrix = encoder.Matrix;
                // The logo is attached while the encoder is still alive; the matrix is returned
                // after the encoder is disposed.
                _AddLogo(matrix, logoImageFile, logoRelativeSize);
            }
            return matrix;
        }
        /// <summary>
        /// Metoda, která přidá daný obrázek do centra matrix
        /// </summary>
        /// <param name="matrix"></param>
        /// <param name="logoImageFile"></param>
        /// <param name="logoRelativeSize"></param>
        private static void _AddLogo(CodeMatrix matrix, string logoImageFile, decimal? logoRelativeSize)
        {
            if (String.IsNullOrEmpty(logoImageFile)) return;
            // A missing file is ignored and the code is produced without a logo.
            if (!File.Exists(logoImageFile)) return;

            try
            {
                matrix.LogoImage = Image.FromFile(logoImageFile);
                if (logoRelativeSize.HasValue)
                {
                    // The size is clamped to 0.02 to 0.8 of the matrix; for example 0.3 gives a
                    // square from 0.35 to 0.65.
                    float s = (float)(logoRelativeSize.Value < 0.02m ? 0.02m : (logoRelativeSize.Value > 0.8m ? 0.8m : logoRelativeSize.Value));
                    // Offset that centres the square: (1 - 0.3) / 2 = 0.35.
                    float d = (1f - s) / 2f;

                    matrix.LogoBounds = new RectangleF(d, d, s, s);
                }
            }
            catch
            { }
        }
        /// <summary>
        /// Metoda vrací <see cref="CodeType"/> podle <paramref name="codeName"/> :<br/>
        /// Z daného <paramref name="codeName"/> bere část zleva do znaku ',' nebo ';' nebo ':' nebo '=' nebo mezery, a pokud pro ni existuje encoder,
        /// pak tento druh vrací jako výsledek.
        /// </summary>
        /// <param name="codeName">Text pro hledání</param>
        /// <param name="defaultValue">Default hodnota pro případ, že daný text neodpovídá žádnému podporovanému druhu</param>
        /// <param name="codeSetting">Další text za oddělovačem</param>
        /// <returns></returns>
        internal static CodeType GetCodeType(string codeName, CodeType? defaultValue, out string codeSetting)
        {
            codeSetting = null;
            if (String.IsNullOrEmpty(codeName))
            {
                if (defaultValue.HasValue) return defaultValue.Value;
                throw new ArgumentNullException("codeName", "Parameter \"codeName\" is empty.");
            }

            int p = codeName.IndexOfAny(new char[] { ',', ';', ':', '=', ' ' });
            // A separator at index 0 leaves the whole text as the name.
            string name = (p <= 0 ? codeName : codeName.Substring(0, p));
            // Setting text is taken only when the separator is after index 1 and is not the last
            // character; for example "QR;H" gives "H", but "Q;H" gives none.
            if (p > 1 && p < (codeName.Length - 1)) codeSetting = codeName.Substring(p + 1);

            CodeType codeType = (CodeType)name;
            if (_EncoderEngines.ContainsKey(codeType)) return codeType;
            if (defaultValue.HasValue) return defaultValue.Value;
            throw new ArgumentException("Value of \"codeName\" = " + codeName + " is not recognized as supported Code type.", "codeName");
        }
        private CodeEncoder(CodeType codeType)
        {
            this._InitTimeInfo();
            // The cached shared engine is used, so its Matrix holds the latest result and
            // concurrent encodes of one type would share state.
            this._IEncoderEngine = GetEncoderEngine(codeType, true);
        }
        /// <summary>
        /// Uvolňuje prostor z <see cref="_DisposeTimeInfo"/>
        /// </summary>
        void IDisposable.Dispose()
        {
            this._DisposeTimeInfo();
        }
        /// <summary>
        /// Zajišťuje jeden <see cref="IEncoderEngine.Encode(string, CodeType, object, bool?)"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="drawLabel"></param>
        private void _Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel)
        {
            this._Timer.Start();

            this._IEncoderEngine.Encode(content, codeType, codeSetting, drawLabel);

            this._Timer.Stop();
            this._AddTimeInfo("Encoding value " + content);
        }
        /// <summary>
        /// Prvek (po návratu) obsahuje matici bodu vygenerovaného kódu
        /// </summary>
        internal CodeMatrix Matrix { get { return _IEncoderEngine.Matrix; } }
        /// <summary>
        /// Vrací true, pokud v nabidce modulů je dodán modul pro daný druh Barcode.
        /// </summary>
        /// <param name="codeType"></param>
        /// <param name="encoderInfo"></param>
        /// <param name="encoderDefaultSetting"></param>
        /// <returns></returns>
        private static bool _ExistsEncoderEngine(CodeType codeType, out string encoderInfo, out string encoderDefaultSetting)
        {
            encoderInfo = null;
            encoderDefaultSetting = null;
            IEncoderEngine IBarcodeEngine;
            if (_EncoderEngines.TryGetValue(codeType, out IBarcodeEngine))
            {
                // A null engine counts as not available instead of throwing as in
                // GetEncoderEngine.
                if (IBarcodeEngine == null) return false;
                var ibType = IBarcodeEngine.GetType();
                encoderInfo = ibType.Namespace + "." + ibType.Name;
                encoderDefaultSetting = IBarcodeEngine.DefaultCodeSetting;
                return true;
            }
            return false;
        }
        /// <summary>
        /// Metoda vrací požadovaný engine, v jednom exempláři <c>static</c> nebo novou instanci.
        /// </summary>
        /// <param name="codeType"></param>
        /// <param name="cached"></param>
        /// <returns></returns>
        private static IEncoderEngine GetEncoderEngine(CodeType codeType, bool cached)
        {
            IEncoderEngine IBarcodeEngine;
            if (_EncoderEngines.TryGetValue(codeType, out IBarcodeEngine))
            {
                if (IBarcodeEngine == null) throw new InvalidProgramException("Encoder for CodeType=" + codeType.ToString() + " is NULL in current assembly.");
                if (cached) return IBarcodeEngine;
                Type iBarcodeEngineType = IBarcodeEngine.GetType();
                // Needs a public parameterless constructor on the engine type.
                IEncoderEngine result = (Activator.CreateInstance(iBarcodeEngineType) as IEncoderEngine);
                if (result == null) throw new InvalidProgramException("Encoder for CodeType=" + codeType.ToString() + " (" + iBarcodeEngineType.Namespace + "." + iBarcodeEngineType.Name + ") is not created.");
                return result;
            }
            throw new InvalidProgramException("Encoder for CodeType=" + codeType.ToString() + " does not exists in current assembly.");
        }
        private static Dictionary<CodeType, IEncoderEngine> _CreateEncodeEngineDict()
        {
            var result = new Dictionary<CodeType, IEncoderEngine>();

            string errors = "";
            // The executing assembly is scanned first, so its engines win over add-ons for the
            // same code type.
            _FillEncodeEngineDict(Assembly.GetExecutingAssembly(), result, ref errors);

            try
            {   // Pokus o nalezení dodatečně instalovaných assemblies, které mohou obsahovat doplněné třídy IEncoderEngine:
                var fileList = _GetAidcExternDllFileList();
                foreach (var file in fileList)
                    _FillEncodeEngineDict(file, result, ref errors);
            }
            catch (Exception ex)
            {   // Chyby z přidání assembly s externí funkčností nebudu tolik řešit:
                errors += "An error occurred when searching encoders: " + ex.Message + Environment.NewLine;
            }

            // Loading errors are only shown with a debugger attached; otherwise they are dropped
            // silently.
            if (errors.Length > 0 && Debugger.IsAttached)
                MessageBox.Show(errors, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);

            return result;
        }
        /// <summary>
        /// Metoda prohledá umístění aktuálního assembly, vrátí seznam souborů <c>"*.AidcCodes*.dll"</c> s vynecháním aktuálního assembly.
        /// Jedna z těchto dll assemblies by mohla obsahovat dodatečně instalované třídy.
        /// </summary>
        /// <returns></returns>
        private static List<string> _GetAidcExternDllFileList()
        {
            var result = new List<string>();

            // Aktuální soubor:
            string currFile = Assembly.GetExecutingAssembly().Location;
            // Adresář aktuálního souboru:
            string path = Path.GetDirectoryName(currFile);
            // Soubory "*.dll" v tomto adresáři:
            string[] files = Directory.GetFiles(path, "*.dll");
            foreach (string file in files)
            {
                // Skipping the current assembly avoids registering its engines twice.
                if (String.Equals(file, currFile, StringComparison.InvariantCultureIgnoreCase)) continue;   // Aktuální assembly je již zpracován
                string fileName = Path.GetFileName(file);
                // Matching is case-insensitive and by substring, so any dll whose name contains
                // ".aidccode" is loaded.
                if (fileName.ToLower().Contains(".aidccode"))
                {
                    result.Add(file);
                }
            }
            // Sorted order makes the first-registered engine for a shared code type stable between
            // runs.
            if (result.Count > 1) result.Sort();         // pokud bude více souborů, budou zpracovány v setříděném pořadí

            return result;
        }
        /// <summary>
        /// Metoda načte assembly dodaný daným souborem (může to být jiný assembly), 
        /// a hledá tam třídy implementující IEncoderEngine.
        /// </summary>
        /// <param name="file"></param>
        /// <param name="encoderDict"></param>
        /// <param name="errors"></param>
        private static void _FillEncodeEngineDict(string file, Dictionary<CodeType, IEncoderEngine> encoderDict, ref string errors)
        {
            try
            {
                // LoadFile loads each path as its own assembly, so a library found twice on disk
                // yields separate type identities.
                var assembly = Assembly.LoadFile(file);
                _FillEncodeEngineDict(assembly, encoderDict, ref errors);
            }
            catch (Exception ex)
            {
                errors += $"An error occurred when loading assembly \"{Path.GetFileName(file)}\" : {ex.Message + Environment.NewLine}";
            }
        }
        /// <summary>
        /// Metoda získá Types z daného assembly, vyfiltruje konkrétní (not interface/abstract) třídy s implementací 
        /// <see cref="IEncoderEngine"/>.
        /// Tyto třídy přidá do zadané Dictionary <paramref name="encoderDict"/>.
        /// </summary>
        /// <param name="assembly"></param>
        /// <param name="encoderDict"></param>
        /// <param name="errors"></param>
        private static void _FillEncodeEngineDict(Assembly assembly, Dictionary<CodeType, IEncoderEngine> encoderDict, ref string errors)
        {
            string assemblyName = Path.GetFileName(assembly.Location);
            Type iBarcodeType = typeof(IEncoderEngine);
            Type[] types = null;
            try
            {
                types = assembly.GetTypes();
            }
            catch (Exception ex)
            {
                errors += $"An error occurred when loading types from assembly \"{assemblyName}\" : {ex.Message + Environment.NewLine}";
                types = new Type[0];
            }
            foreach (Type type in types)
            {
                // Only types that implement IEncoderEngine directly or through a base are
                // accepted; interfaces and abstract classes are excluded.
                if (type.IsClass && !type.IsAbstract && type.GetInterfaces().Any(i => (i == iBarcodeType)))
                {
                    try
                    {
                        IEncoderEngine ibarcodeEngine = (Activator.CreateInstance(type) as IEncoderEngine);
                        if (ibarcodeEngine != null)
                        {
                            foreach (var codeType in ibarcodeEngine.EncoderForTypes)
                            {
                                // The first engine found for a code type is kept; later duplicates
                                // are ignored without error.
                                if (!encoderDict.ContainsKey(codeType)) encoderDict.Add(codeType, ibarcodeEngine);
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        errors += $"An error occurred when creating instance of type \"{type.Namespace}.{type.Name}\" from assembly \"{assemblyName}\" : {ex.Message + Environment.NewLine}";
                    }
                }
            }
        }
        /// <summary>
        /// Property zajistí potřebnou Dictionary
        /// </summary>
        private static Dictionary<CodeType, IEncoderEngine> _EncoderEngines { get { if (__EncoderEngines == null) __EncoderEngines = _CreateEncodeEngineDict(); return __EncoderEngines; } }
        private static Dictionary<CodeType, IEncoderEngine> __EncoderEngines;
        /// <summary>
        /// Řeším čas
        /// </summary>
        private void _InitTimeInfo()
        {
            this._TimeFrequency = (decimal)Stopwatch.Frequency;
            this._TimeInfoList = new List<KeyValuePair<string, decimal>>();
            this._Timer = Stopwatch.StartNew();
        }
        /// <summary>
        /// Přidá další aktuálně změřený záznam do <see cref="_TimeInfoList"/>.
        /// </summary>
        /// <param name="name"></param>
        private void _AddTimeInfo(string name)
        {
            long currTicks = this._Timer.ElapsedTicks;
            // Converts ticks to microseconds; for example 5,000 ticks at a frequency of 10,000,000
            // give 500.00.
            decimal currMicros = Math.Round(1000000m * (decimal)currTicks / this._TimeFrequency, 2);
            this._TimeInfoList.Add(new KeyValuePair<string, decimal>(name, currMicros));

            // Restart makes each entry measure only the interval since the previous entry.
            this._Timer.Restart();
        }
        /// <summary>
        /// Stopuje a uvolní prvky této třídy
        /// </summary>
        private void _DisposeTimeInfo()
        {
            this._Timer.Stop();
            // The timer is set to null, so no timing method may be called after Dispose.
            this._Timer = null;
        }
        /// <summary>
        /// Engine pro provedení <see cref="IEncoderEngine.Encode(string, CodeType, object, bool?)"/>
        /// </summary>
        private IEncoderEngine _IEncoderEngine;
        /// <summary>
        /// Aktivní Stopwatch, v Dispose je <c>Null</c>.
        /// </summary>
        private Stopwatch _Timer;
        /// <summary>
        /// Seznam změřených časů v mikrosekundách
        /// </summary>
        private List<KeyValuePair<string, decimal>> _TimeInfoList;
        /// <summary>
        /// Frekvence Stopwatch (ticks za sekundu)
        /// </summary>
        private decimal _TimeFrequency;

    }
}
