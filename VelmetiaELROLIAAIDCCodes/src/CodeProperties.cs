using System;
using System.Drawing;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes
{
    /// <summary>
    /// Dodatečné požadavky pro konstrukci bar-kódu
    /// </summary>
    public class CodeProperties
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public CodeProperties()
        {
            // Content null reaches the encoder as null. The control replaces null with an empty
            // string, but this path does not.
            this.Content = null;
            // A null CodeType means the type is resolved from CodeName when encoding runs.
            this.CodeType = null;
            this.CodeName = null;
            // The resolution is 300 DPI, stored with the saved image. It does not change the pixel
            // size.
            this.Resolution = 300;          // Ano - imho metrická jednotka pro metrickou zem je: DPI!
            // GrayColor fills areas the code does not cover. It defaults to white, so by default
            // those areas match the white modules.
            this.GrayColor = Color.White;
            this.WhiteColor = Color.White;  // Barvy v černo-bílé optice, je nám to vcelku jedno: nakonec se všude vrací White a Black, na pozadí PaintLimit se dolaďují odstíny šedé BackColor.
            this.BlackColor = Color.Black;
            this.LabelColor = Color.Black;  // Label v optice Human-readable se předepisuje černá podle standardu (a podle rozhraní <see cref="ICodeLabel"/> je typ <see cref="Color"/>.
            // Null leaves the choice to the encoder; per this file's comment, the label is then
            // shown for every code that supports one.
            this.LabelVisible = null;       // Null = ve výchozím stavu je LabelVisible = true se všemi kódy, které jej umí (=true), protože to je ciste lidský požadavek.
            // Regular means no rotation. The rotation overloads in CodeManager change this only
            // for positive rotation values.
            this.Orientation = CodeOrientation.Regular;
        }
        /// <summary>
        /// Obsah kódu. Text pro kódování.
        /// </summary>
        public string Content { get; set; }
        /// <summary>
        /// Kód <see cref="CodeType"/>.
        /// </summary>
        public CodeType? CodeType { get; set; }
        /// <summary>
        /// Jméno typu kódu. Může obsahovat kód <see cref="CodeType"/> serializovaný, pokud navazuje jeho verze odpovídajícího setting, pokud je třeba.
        /// </summary>
        public string CodeName { get; set; }
        /// <summary>
        /// Specifické nastavení pro daný typ kódu. Lze deklarovat konkrétní hodnoty pro tento kód.
        /// </summary>
        public object CodeSetting { get; set; }
        /// <summary>
        /// Velikost jednoho modulu v pixelech. Pokud je naplněna, pak <see cref="ImageWidth"/> a <see cref="ImageHeight"/> nejsou používány.
        /// </summary>
        public int? ModuleSize { get; set; }
        /// <summary>
        /// Šířka obrázku v pixelech. Musí být naplněna obě <see cref="ImageWidth"/> i <see cref="ImageHeight"/>.
        /// </summary>
        public int? ImageWidth { get; set; }
        /// <summary>
        /// Výška obrázku v pixelech. Musí být naplněna obě <see cref="ImageWidth"/> i <see cref="ImageHeight"/>.
        /// </summary>
        public int? ImageHeight { get; set; }
        /// <summary>
        /// Datové rozlišení v jednotkách, bez udání jednotky, ale dává se tam DPI.
        /// </summary>
        public int Resolution { get; set; }
        /// <summary>
        /// Barva prázdné části kódu, pokud chybí v imagi, protože algoritmus nevyplňuje kód do kulatého nebo nepravoúhlého okraje.
        /// </summary>
        public Color GrayColor { get; set; }
        /// <summary>
        /// Barva bodů, které kódují bílou.
        /// </summary>
        public Color WhiteColor { get; set; }
        /// <summary>
        /// Barva bodů, které kódují černou.
        /// </summary>
        public Color BlackColor { get; set; }
        /// <summary>
        /// Barva Label.
        /// </summary>
        public Color LabelColor { get; set; }
        /// <summary>
        /// Zobrazit label.
        /// </summary>
        public bool? LabelVisible { get; set; }
        /// <summary>
        /// Požadovaná orientace obsahu kódu (prostor <see cref="Common.CodeMatrix.WidthLimit"/> a <see cref="Common.CodeMatrix.HeightLimit"/>).
        /// </summary>
        public CodeOrientation Orientation { get; set; }
        /// <summary>
        /// Jméno souboru, kde je Logo bitmapa.
        /// </summary>
        public string LogoImageFile { get; set; }
        /// <summary>
        /// Pokud je definován, pak definuje relativní velikost loga vůči velikosti výchozího kódu.
        /// Může nabývat stupňů 
        ///     * 0,02 (= 2 pixly z celkového rozsahu kódu 100 pixelů), 
        ///     * 0,2 (= 20 pixelů z celkového rozsahu kódu 100 pixelů), 
        ///     * 0,8 (= 80 pixelů z celkového rozsahu kódu 100 pixelů).
        /// Velikost jednoho pixelu loga pak může přesahovat jeden pixel kódu. Tak to je korektní.
        /// Pokud je null, pak se používá standardní velikost loga, tj. 0,2.
        /// </summary>
        public decimal? LogoRelativeSize { get; set; }
        /// <summary>
        /// Vyvolaná chyba, pokud došlo k chybě při generování souboru
        /// </summary>
        public Exception Exception { get; set; }
        /// <summary>
        /// Výsledek textu
        /// </summary>
        public string ResultMessage { get; set; }
    }
}
