using System;
using System.Drawing;
using System.IO;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes
{
    /// <summary>
    /// Správce kódování kódů do bitmapy, souboru nebo bufferu.
    /// Implementuje také COM interop rozhraní <see cref="ICodeManager"/> pro JavaScript klientské vrstvy.
    /// </summary>
    [System.Runtime.InteropServices.Guid("8A609E71-1189-4E4E-8857-A41BA500102E")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComDefaultInterfaceAttribute(typeof(ICodeManager))]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class CodeManager : ICodeManager, IDisposable
    {
        #region Encode to Bitmap
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/>. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeName"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int width, int height, string codeName) 
        { 
            // Width and height mode: ModuleSize stays null, so the image size comes from
            // ImageWidth and ImageHeight. CodeType stays null, so the type is resolved from
            // codeName.
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height };
            return _EncodeToBitmap(properties); 
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/>. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeName"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static Bitmap EncodeToBitmap(string content, int width, int height, string codeName, int rotation)
        {
            // rotation is not taken in degrees. _GetOrientation uses its low four bits as a
            // CodeOrientation value.
            var orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeType"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int width, int height, CodeType codeType)
        {
            // An explicit CodeType makes _GetCodeTypeAndSetting return it directly. No name lookup
            // runs, and CodeSetting stays null unless the caller supplies it.
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int width, int height, CodeType codeType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int width, int height, CodeType codeType, object codeSetting)
        {
            // codeSetting is handed to the encoder unchanged. Because it is not null, a setting
            // embedded in a code name could never replace it.
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int width, int height, CodeType codeType, object codeSetting, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/>. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeName"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int moduleSize, string codeName)
        {
            // Module-size mode: ImageWidth and ImageHeight stay null, and the image size follows
            // from the number of modules times moduleSize.
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/>. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeName"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static Bitmap EncodeToBitmap(string content, int moduleSize, string codeName, int rotation)
        {
            var orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeType"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int moduleSize, CodeType codeType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int moduleSize, CodeType codeType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int moduleSize, CodeType codeType, object codeSetting)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/>. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="moduleSize"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static System.Drawing.Bitmap EncodeToBitmap(string content, int moduleSize, CodeType codeType, object codeSetting, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="properties"/> do <see cref="Bitmap"/>.
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        public static Bitmap EncodeToBitmap(CodeProperties properties)
        {
            // The caller owns properties. When only CodeName is set, a setting found in the name
            // is written back into properties.CodeSetting.
            return _EncodeToBitmap(properties);
        }
        /// <summary>
        /// Obsah metody pro kódování do Bitmap
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        private static Bitmap _EncodeToBitmap(CodeProperties properties)
        {
            Bitmap result = null;
            CodeType codeType = _GetCodeTypeAndSetting(properties);
            // The matrix is disposed as soon as the bitmap is made. The returned Bitmap is
            // separate from it and belongs to the caller, who must dispose it.
            using (CodeMatrix code = CodeEncoder.Encode(properties.Content, codeType, properties.CodeSetting, properties.LabelVisible, properties.LogoImageFile, properties.LogoRelativeSize))
            {
                // properties supplies size or module size, colours, resolution and orientation.
                // Orientation is applied here, not at encode time.
                result = code.ToBitmap(properties);
            }

            // This is null only if ToBitmap returns null. A failed encode throws before this line.
            return result;
        }
        #endregion
        #region Encode to File
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, string codeName, int width, int height, string targetFile)
        {
            // Unlike the bitmap and buffer forms, every EncodeToFile overload returns a string:
            // null on success, or the exception message on failure.
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, string codeName, int width, int height, string targetFile, int rotation)
        {
            // rotation is masked the same way as in EncodeToBitmap. For example, 90 is passed on
            // as orientation value 10, not as a quarter turn.
            CodeOrientation orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, int width, int height, string targetFile)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="orientation"/> obsahujícím definici orinetace kódu,
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, int width, int height, string targetFile, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, object codeSetting, int width, int height, string targetFile)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu, 
        /// s daným textem <paramref name="orientation"/> obsahujícím definici orinetace kódu,
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, object codeSetting, int width, int height, string targetFile, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, string codeName, int moduleSize, string targetFile)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, string codeName, int moduleSize, string targetFile, int rotation)
        {
            var orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, int moduleSize, string targetFile)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s daným textem <paramref name="orientation"/> obsahujícím definici orinetace kódu,
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, int moduleSize, string targetFile, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, object codeSetting, int moduleSize, string targetFile)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu, 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s daným textem <paramref name="orientation"/> obsahujícím definici orinetace kódu,
        /// do <see cref="Bitmap"/> a její uložení do daného souboru. 
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static string EncodeToFile(string content, CodeType codeType, object codeSetting, int moduleSize, string targetFile, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="properties"/> do do souboru. 
        /// </summary>
        /// <param name="properties"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        public static string EncodeToFile(CodeProperties properties, string targetFile)
        {
            // On failure the message is returned, and the full exception is also stored in
            // properties.Exception so the caller can inspect it.
            return _EncodeToFile(properties, targetFile);
        }
        /// <summary>
        /// Obsah metody pro kódování do souboru
        /// </summary>
        /// <param name="properties"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        private static string _EncodeToFile(CodeProperties properties, string targetFile)
        {
            string result = null;

            try
            {
                // The folder is created before encoding, so a later encode failure can leave a
                // new, empty folder behind.
                _CreateDirectoryForFile(targetFile);

                // This may write a setting taken from the code name into properties.CodeSetting.
                // It runs inside the try, so an unknown name becomes a returned message, not an
                // exception.
                CodeType codeType = _GetCodeTypeAndSetting(properties);
                using (CodeMatrix code = CodeEncoder.Encode(properties.Content, codeType, properties.CodeSetting, properties.LabelVisible, properties.LogoImageFile, properties.LogoRelativeSize))
                {
                    // FileMode.Create overwrites an existing file. The file is opened before the
                    // image is written, so a failure while saving can leave a truncated or empty
                    // file.
                    using (System.IO.FileStream image = new System.IO.FileStream(targetFile, FileMode.Create))
                    {
                        // The image format comes from the target file name, so the extension of
                        // targetFile decides whether the output is PNG, JPEG and so on.
                        ImageType imageType = CodeMatrix.GetImageTypeFromName(targetFile);
                        code.SaveImageToStream(image, properties, imageType);
                    }
                }
            }
            catch (Exception exc)
            {
                // A null result means success. Callers must test for null, not for an empty
                // string.
                result = exc.Message;
                properties.Exception = exc;
            }
            return result;
        }
        #endregion
        #region Encode to Buffer
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>
        /// a požadovaný typ obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF) z příponky (myslí se logický název přípony pro dané souborové typy).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, string codeName, int width, int height, string imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height };
            // imageType is a format name turned into ImageType by the same function that
            // EncodeToFile uses on the file name.
            return _EncodeToBuffer(properties, CodeMatrix.GetImageTypeFromName(imageType));
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>
        /// a požadovaný typ obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF) z příponky (myslí se logický název přípony pro dané souborové typy).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, string codeName, int width, int height, string imageType, int rotation)
        {
            // rotation is masked to its low four bits, as in the other rotation overloads.
            var orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBuffer(properties, CodeMatrix.GetImageTypeFromName(imageType));
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, int width, int height, ImageType imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, int width, int height, ImageType imageType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, object codeSetting, int width, int height, ImageType imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="imageType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, object codeSetting, int width, int height, ImageType imageType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ImageWidth = width, ImageHeight = height, Orientation = orientation };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>
        /// a požadovaný typ obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF) z příponky (myslí se logický název přípony pro dané souborové typy).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, string codeName, int moduleSize, string imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize };
            return _EncodeToBuffer(properties, CodeMatrix.GetImageTypeFromName(imageType));
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeName"/> 
        /// (jméno formátu kódu, například "EAN-128" nebo "Code 128", nebo "QR"), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Metoda najde typ kódu <see cref="CodeType"/> z <paramref name="codeName"/>
        /// a požadovaný typ obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF) z příponky (myslí se logický název přípony pro dané souborové typy).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <param name="rotation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, string codeName, int moduleSize, string imageType, int rotation)
        {
            var orientation = _GetOrientation(rotation);
            CodeProperties properties = new CodeProperties { Content = content, CodeName = codeName, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBuffer(properties, CodeMatrix.GetImageTypeFromName(imageType));
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, int moduleSize, ImageType imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, int moduleSize, ImageType imageType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, object codeSetting, int moduleSize, ImageType imageType)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování daného textu <paramref name="content"/> do formátu dle daného objektu <paramref name="codeType"/> (kód typu <see cref="CodeType"/>, například <see cref="CodeType.EAN13"/>), 
        /// s daným textem <paramref name="codeSetting"/> obsahujícím definici dodatečného nastavení pro daný formát kódu,
        /// s velikostí modulu <paramref name="moduleSize"/> v pixelech (překročí-li rozměr kódu <see cref="PaintLimit"/>, pak budou moduly redukovány na pixel o šířce 0,5 až 0,33),
        /// s danou orientací <paramref name="orientation"/> výsledku,
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeType"></param>
        /// <param name="codeSetting"></param>
        /// <param name="moduleSize"></param>
        /// <param name="imageType"></param>
        /// <param name="orientation"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(string content, CodeType codeType, object codeSetting, int moduleSize, ImageType imageType, CodeOrientation orientation)
        {
            CodeProperties properties = new CodeProperties { Content = content, CodeType = codeType, CodeSetting = codeSetting, ModuleSize = moduleSize, Orientation = orientation };
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Provádí enkódování dle daných vlastností <paramref name="properties"/> (obsah, typ kódu, nastavení, velikost, orientace),
        /// do <see cref="Bitmap"/> a jej vrací jako pole byte. 
        /// Parametr <paramref name="imageType"/> definuje typ požadovaného obrázku tj. formát bitmapy (GIF, BMP, PNG, JPEG, TIFF, EMF, PDF).
        /// </summary>
        /// <param name="properties"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        public static byte[] EncodeToBuffer(CodeProperties properties, ImageType imageType)
        {
            return _EncodeToBuffer(properties, imageType);
        }
        /// <summary>
        /// Obsah metody pro kódování do bufferu
        /// </summary>
        /// <param name="properties"></param>
        /// <param name="imageType"></param>
        /// <returns></returns>
        private static byte[] _EncodeToBuffer(CodeProperties properties, ImageType imageType)
        {
            byte[] result = null;
            CodeType codeType = _GetCodeTypeAndSetting(properties);
            // The matrix is disposed once the bytes are copied. The returned array does not depend
            // on it.
            using (CodeMatrix code = CodeEncoder.Encode(properties.Content, codeType, properties.CodeSetting, properties.LabelVisible, properties.LogoImageFile, properties.LogoRelativeSize))
            {
                using (MemoryStream stream = new MemoryStream())
                {
                    // The whole image is written to memory first, so very large codes need the
                    // full encoded image size in RAM twice: once in the stream and once in the
                    // array.
                    code.SaveImageToStream(stream, properties, imageType);
                    // ToArray copies only the written length, not the stream's spare capacity, and
                    // it runs before the stream is disposed.
                    result = stream.ToArray();
                }
            }
            return result;
        }
        #endregion
        #region Public metody pro informace o kódování
        /// <summary>
        /// Vrací true pro požadovaný název kódu, pokud je k dispozici algoritmus kódování do tohoto kódu.
        /// </summary>
        /// <param name="codeName"></param>
        /// <returns></returns>
        public static bool CanEncode(string codeName) { return CodeEncoder.CanEncode(codeName); }
        /// <summary>
        /// Vrací true pro požadovaný typ kódu <see cref="CodeType"/>, pokud je k dispozici algoritmus kódování do tohoto kódu.
        /// </summary>
        /// <param name="codeType"></param>
        /// <returns></returns>
        public static bool CanEncode(CodeType codeType) { return CodeEncoder.CanEncode(codeType); }
        /// <summary>
        /// Vrací pole textů dostupných formátů bitmapy do které se ukládá bitmapa kódu.
        /// </summary>
        public static string[] AvailableImageFormats { get { return CodeMatrix.AvailableImageFormats; } }
        #endregion
        #region Helpers for Encode
        /// <summary>
        /// Metoda zajistí vyplnění <see cref="CodeProperties"/> pokud jsou zadány pouze jméno kódu <see cref="CodeProperties.CodeName"/>, ale nikoliv typ kódu <see cref="CodeProperties.CodeType"/>.
        /// Poté zajistí, pokud je dodáno jméno kódu zároveň s definicí, pak dodá do <see cref="CodeProperties.CodeSetting"/> navazující text.
        /// </summary>
        /// <param name="properties"></param>
        /// <returns></returns>
        private static CodeType _GetCodeTypeAndSetting(CodeProperties properties)
        {
            // An explicit CodeType always wins. CodeName is then ignored, and no setting is taken
            // from it.
            if (properties.CodeType.HasValue) return properties.CodeType.Value;

            string setting;
            // The name lookup may return, besides the type, any setting text written after the
            // type name.
            CodeType codeType = CodeEncoder.GetCodeType(properties.CodeName, null, out setting);
            // A setting from the name is used only if the caller gave none, and it is trimmed
            // first. This changes the caller's properties object, so reusing it with another
            // CodeName keeps the first setting.
            if (properties.CodeSetting == null && setting != null) properties.CodeSetting = setting.Trim();

            return codeType;
        }
        /// <summary>
        /// Metoda vrací požadovanou <see cref="CodeOrientation"/> ze zadané hodnoty úhlu 0° až 270°.
        /// </summary>
        /// <param name="rotation"></param>
        /// <returns></returns>
        private static CodeOrientation _GetOrientation(int rotation)
        {
            CodeOrientation orientation = CodeOrientation.Regular;
            // Zero and negative values give Regular. Positive values are masked to 0 to 15 and
            // cast without a check. For example, 1 gives 1, 17 gives 1, and 90 gives 10.
            if (rotation > 0)
                // Beru pouze nejnižší 4 bity jako výčet pro požadovanou rotaci: 
                orientation = (CodeOrientation)(rotation & 15);
            return orientation;
        }
        /// <summary>
        /// Metoda zajistí že cílový soubor <paramref name="targetFile"/> bude v existující složce, respektive metoda zajistí vytvoření adresáře / Directory.
        /// </summary>
        /// <param name="targetFile">Cesta k souboru</param>
        private static void _CreateDirectoryForFile(string targetFile)
        {
            // An empty or null path throws at once. Inside _EncodeToFile this becomes the returned
            // error message.
            if (String.IsNullOrEmpty(targetFile)) throw new ArgumentNullException("targetFile", "Argument \"targetFile\" can not be empty string.");
            System.IO.FileInfo file = new System.IO.FileInfo(targetFile);
            // The folder is taken from the full path that FileInfo resolves, so a relative
            // targetFile is placed under the process's current directory.
            System.IO.DirectoryInfo dir = file.Directory;
            // Refresh re-reads the folder state so Exists reflects the disk now, not a cached
            // value.
            dir.Refresh();
            // Create makes any missing parent folders as well. It is skipped when the folder
            // already exists.
            if (!dir.Exists) dir.Create();
        }
        #endregion
        #region ICodeManager
        // Zde jsou explicitně implementovány metody interface ICodeManager.
        // Slouží tedy pro COM interop volání, tak aby z JavaScriptu bylo možno volat tyto metody, protože metody implementované výše nejsou viditelné (Cannot call a funcion... Method not callable).

        /// <summary>
        /// COM interop rozhraní pro dodání kódu.
        /// Kompletní interface je v souboru stejného jména <see cref="ICodeManager"/>.
        /// Je určeno pro JavaScript klientské vrstvy; z kódu C# se volají statické metody <see cref="CodeManager"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        string ICodeManager.EncodeToFile(string content, string codeName, int width, int height, string targetFile)
        {
            return CodeManager.EncodeToFile(content, codeName, width, height, targetFile);
        }
        /// <summary>
        /// COM interop rozhraní pro dodání kódu.
        /// Kompletní interface je v souboru stejného jména <see cref="ICodeManager"/>.
        /// Je určeno pro JavaScript klientské vrstvy; z kódu C# se volají statické metody <see cref="CodeManager"/>.
        /// </summary>
        /// <param name="content"></param>
        /// <param name="codeName"></param>
        /// <param name="moduleSize"></param>
        /// <param name="targetFile"></param>
        /// <returns></returns>
        string ICodeManager.EncodeToFile(string content, string codeName, int moduleSize, string targetFile)
        {
            return CodeManager.EncodeToFile(content, codeName, moduleSize, targetFile);
        }
        /// <summary>
        /// Implementace <see cref="IDisposable"/>; instance nedrží žádné prostředky k uvolnění.
        /// </summary>
        void IDisposable.Dispose()
        {
        }
        #endregion
    }
}
