using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Třída instanciovaná factory pro typ "Interleaved2of5", generující binární kód pro barcode typu Interleaved2of5.
    /// <para/>
    /// Podporuje:
    /// kódování sudého počtu číslic. 
    /// Pokud je zadán lichý počet znaků, přidá nulu na začátek.
    /// English only.
    /// </summary>
    internal class BarEncoderInterleaved2of5 : InterleavedBase, IEncoderEngine
    {
        /// <summary>
        /// Nastavení encodéru
        /// </summary>
        protected override IEnumerable<CodeType> EncoderForTypes { get { return new CodeType[] { "Interleaved2of5" }; } }

        /// <summary>
        /// Defaultní nastavení pro Interleaved2of5. Obsahuje v sobě určení zda bude přidávat check sum nebo ne.
        /// </summary>
        protected override String DefaultCodeSetting { get { return BarCodeSetting.DefaultCodeSettingWithCheckDigit; } }
        /// <summary>
        /// Metoda vrací tabulku symbolu kodu
        /// </summary>
        protected override Dictionary<string, string> CreateCodeTable()
        {
            // Takes both the digit rows and the start/stop rows.
            return GetInterleavedCodeTable(true, true);
        }

        /// <summary>
        /// Metoda kontroluje zadaný kód/obsah určený pro kódování.
        /// Pokud obsah nelze zakódovat z důvodu problémů s jeho obsahem nebo jeho délkou, může nastavit chybu.
        /// </summary>
        /// <param name="content">Zadaný kód/obsah, určený pro dodaný objekt. Není null.</param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        protected override void CheckContent( string content, CodeType codeType, Object codeSetting )
        {
            // Empty input is rejected before AdjustCode pads or appends anything.
            if( string.IsNullOrEmpty( content ) ) { throw new InvalidProgramException( "Interleaved2of5 can not encode empty string." ); }

            if( !BarEncoderCommon<string, string>.ContainOnly( content, "0123456789" ) ) {
                throw new InvalidProgramException( "Interleaved2of5 can not encode string \"" + content + "\", contain invalid character (only numeric are supported)." );
            }
        }

        /// <summary>
        /// Metoda kontroluje zadaný text (ten ještě nesmí být nijak modifikován) a vyřeší obsah <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.CodeEncoderCommon{KodObsahu,ObsahKoduMatice}.CodeMatrix"/>
        /// na základě dodaného textu a datového typu čárového kódu.
        /// </summary>
        /// <param name="content">Zadaný obsah (bez prefixu typu), not null and checked by <see cref="CheckContent"/></param>
        /// <param name="codeType">Typ kódu</param>
        /// <param name="codeSetting">Vstupní parametr konfigurace pro daný Encoder</param>
        /// <param name="drawLabel">Řídící boolean, pokud je true, bude vykreslovat text spolu s kódem. Může být null.</param>
        protected override void Encode( string content, CodeType codeType, Object codeSetting, bool? drawLabel ) {
            // Makes the digit count even, which the pair loop below requires.
            string newContent = this.AdjustCode( content ); // Pokud je lichý počet čísel, trošku upravíme:

            this.AddCodeToBuffer( "[" );
            int count = newContent.Length;
            // Steps two at a time; newContent[i + 1] is in range only because AdjustCode always
            // returns an even length.
            for( int i = 0; i < count; i += 2 ) {
                char c0 = newContent[i];
                char c1 = newContent[i + 1];

                string code = this.EncodeInterleaved( c0, c1 );

                // The interleaved run is not a table key, so it goes in as raw data.
                this.AddDataToBuffer( code );
                if( this.DrawLabel ) { 
                    // label:
                    this.AddCharsToLabel( c0, c1, 26, 6 );
                }
            }
            // The stop symbol is pushed after the last pair.
            this.AddCodeToBuffer( "]" );

            int dataHeight = this.DrawLabel ? 26 : 30;
            // The unpadded content is passed here, not newContent.
            this.CreateMatrixFromBuffer( content, codeType, 30, 4, 4, 4, 4, (x, y, c) => this.CodeCharConvertor( x, y, dataHeight, c ) );
        }

        /// <summary>
        /// Metoda která upraví kod pro konverzi v metode <see cref="Encode( String, CodeType, Object, bool?)"/>
        /// </summary>
        /// <param name="content">Obsah pro upravu</param>
        /// <returns>vrací string se správným prefixem nuly na začátku tak abz to oddělovalo páry čísel</returns>
        private string AdjustCode( string content )
        {
            string rslt = content;
            int count = rslt.Length;
            // Records the parity before any padding or check digit is added.
            bool isOdd = count % 2 != 0; // lichý počet

            if( this.CodeSetting.CurrentAddCheckDigit ) { // pokud máme doplnit CheckDigit na konec čísla
                // The check digit adds one character, so an odd input becomes even with no
                // padding. Example: "123" gets no zero and becomes 4 digits; "1234" becomes
                // "01234" plus the check digit, 6 digits.
                isOdd = !isOdd; // chceme udržet sudý počet, takže pokud bylo liché, bude při CheckDigit na konci sudé
                if( isOdd ) // a pokud bylo sudé, na začátek dáme nulu
                    rslt = "0" + rslt;
                // Weights 3 and 1 alternate from the rightmost digit. The zero is prepended first,
                // so it is included in the sum.
                rslt += this.GetCheckDigitOddEven( rslt, 3, 1, PositionOrder.FromRight );
            } else if( isOdd )
                rslt = "0" + rslt;
            return rslt;
        }
    }
}
