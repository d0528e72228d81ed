using Velmetia.ELROLIA.AIDCCodes.Common;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.BarCodes
{
    /// <summary>
    /// Bázová třída pro jiné enkodéry typu Interleaved.
    /// Objevují se nové enkodéry používající technologii Interleaved, jejich kod by mel byt sdileny.
    /// </summary>
    internal abstract class InterleavedBase : BarEncoderCommonS, IEncoderEngine
    {
        /// <summary>
        /// metoda vrati tabulku symbolu kodu pro interleaved
        /// vznika protoze potrebujeme u <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderITF14"/> <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderInterleaved2of5"/>
        /// </summary>
        protected Dictionary<string, string> GetInterleavedCodeTable( bool partI, bool separator )
        {
            // A new table is built on every call, so each encoder gets its own copy. partI adds
            // the digit rows and separator adds the start/stop rows; the two can be requested
            // independently.
            Dictionary<string, string> codeTable = new Dictionary<string, string>();

            if( partI )
            {
                // Each digit maps to exactly five N/W elements, which EncodeInterleaved reads by
                // index 0..4. An entry of any other length breaks that loop.
                codeTable.Add( "0", "NNWWN" );
                codeTable.Add( "1", "WNNNW" );
                codeTable.Add( "2", "NWNNW" );
                codeTable.Add( "3", "WWNNN" );
                codeTable.Add( "4", "NNWNW" );
                codeTable.Add( "5", "WNWNN" );
                codeTable.Add( "6", "NWWNN" );
                codeTable.Add( "7", "NNNWW" );
                codeTable.Add( "8", "WNNWN" );
                codeTable.Add( "9", "NWNWN" );
            }
            if( separator )
            {
                // The start and stop rows use the keys "[" and "]", which the Encode methods push
                // before and after the digit pairs.
                codeTable.Add( "[", "2020" );
                codeTable.Add( "]", "2202" );
            }
            return codeTable;
        }

        /// <summary>
        /// metoda vraci retezec kodu pro 2 muli levym znakem a pravym
        /// vznika protoze potrebujeme u <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderITF14"/> <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderInterleaved2of5"/>
        /// </summary>
        protected string EncodeInterleaved( char c0, char c1 )
        {
            // Weaves two digits into one run. The elements of c0 become bars ('1') and the
            // elements of c1 become the spaces ('0') that follow each bar. N gives one module and
            // W gives two. Example: "0" (NNWWN) with "1" (WNNNW) gives 1,00,1,0,11,0,11,0,1,00 =
            // "10010110110100".
            string rslt = "";
            // The indexer throws KeyNotFoundException for a character outside CodeTable, so
            // callers must pass only validated digits.
            string kod0 = CodeTable[c0.ToString()];
            string kod1 = CodeTable[c1.ToString()];
            string[] k = new string[] { kod0, kod1 };
            for( int i = 0; i < 5; i++ )
            {
                for( int j = 0; j < 2; j++ )
                {
                    char ct = k[j][i];
                    string kx = j == 0 ? (ct == 'N' ? "1" : "11") : (ct == 'N' ? "0" : "00");
                    rslt += kx;
                }
            }
            return rslt;
        }

        /// <summary>
        /// metoda prida dva symboly do labelu
        /// vznika protoze potrebujeme u <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderITF14"/> <see cref="Velmetia.ELROLIA.AIDCCodes.BarCodes.BarEncoderInterleaved2of5"/>
        /// </summary>
        /// <param name="c0">levy znak</param>
        /// <param name="c1">pravy znak</param>
        /// <param name="y">y pozice</param>
        /// <param name="height">vyska pasky se symboly</param>
        protected void AddCharsToLabel( char c0, char c1, int y, int height )
        {
            // Reads the position and width of the code added last, so this must be called right
            // after the pair's AddDataToBuffer. .Value throws if either value is still null.
            int posx = this.CodeLabelLastPositionX.Value;
            int width = this.CodeLabelLastCodeWidth.Value;

            // Splits the pair's width between the two label digits, and an odd width gives the
            // extra module to the right digit. Example: width 15 gives 7 and 8.
            int i = width / 2;
            int j = width - i;

            AddCharToLabel( c0, posx, i, y, height );
            AddCharToLabel( c1, posx + i, j, y, height );
        }
    }
}
