/*
 * Holds the client install configuration in a static property that stays null until
 * ReadClientInstallConfiguration loads it from the config file under the Fenix install folder
 * found by MSI detection. Callers test the property for null before reading it. The other helpers
 * are text transforms: a length-prefixed hex encoding of ASCII text with its decoder, and a
 * repeating-key XOR.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System;
    using System.IO;
    using Syvafen.Fenix.UpdateServiceControl;
    using System.Windows.Forms;

    using System.Text;
    using System.Linq;

    /// <summary>
    /// Summary description for ConfigurationManager.
    /// </summary>
    internal static class ConfigurationManager
    {
        public static ClientInstallConfig ClientInstallConfiguration { get; private set; }

        private static string EncryptKey { get { return "ENCRYPT-KEY-PLACEHOLDER"; } }
        private static int EncryptLen { get { return EncryptKey.Length; } }


        /// <summary>
        /// Reads the first two characters as the decimal count of hex digits, then turns each pair
        /// into one ASCII byte. For example, "04414A" gives a count of 4 and the pairs "41" and
        /// "4A", so the result is "AJ".
        /// </summary>
        public static string ConvertFromHexPwd(string hexPwd)
        {
            int cntChars = int.Parse(hexPwd.Substring(0, 2));
            hexPwd = hexPwd.Substring(2, cntChars);
            
            return Encoding.ASCII.GetString(
                Enumerable.Range(0, cntChars)
                .Where(x => x % 2 == 0)
                .Select(x => Convert.ToByte(hexPwd.Substring(x, 2), 16))
                .ToArray());

        }
        /// <summary>
        /// Reverses ConvertFromHexPwd: "AJ" becomes "414A", prefixed with "04", the digit count
        /// padded to two places. The two round-trip only for inputs of at most 49 characters,
        /// because the decoder reads exactly two count digits.
        /// </summary>
        private static string ConvertToHexPwd(string ascPwd)
        {
            var input = Encoding.ASCII.GetBytes(ascPwd);
            StringBuilder sb = new StringBuilder(input.Length * 2);
            foreach (byte b in input)
            {
                sb.AppendFormat("{0:x2}", b);
            }
            return (input.Length * 2).ToString("D2") + sb.ToString().ToUpper();
        }



        /// <summary>
        /// jednoduche sifrovani XorCrypt s pouzitim klice EncryptKey (= 'konstanta')
        /// </summary>
        public static string SimpleXorCrypt( string inputText )
        {
            int keyIndex;
            byte[] buffer_key;
            byte[] buffer_char;

            string keyStr;
            string inputChar;
            string outputStr = string.Empty;

            // Position ch is 1-based, and the key character used is the one at 0-based position
            // (ch - 1) mod key length. With a 3-character key, ch = 3 gives remainder 0, which is
            // raised to 3 and picks the last character. XOR is its own inverse, so passing ASCII
            // output through again restores the input.
            for (int ch = 1; ch <= inputText.Length; ch++)
            {
                keyIndex = ch % EncryptLen;
                if( ((ch % EncryptLen) == 0) )
                {
                    keyIndex -= ( EncryptLen * (-1) );
                }

                keyStr = EncryptKey.Substring(keyIndex - 1, 1);
                buffer_key = System.Text.ASCIIEncoding.ASCII.GetBytes(keyStr);

                inputChar = inputText.Substring(ch - 1, 1);
                buffer_char = System.Text.ASCIIEncoding.ASCII.GetBytes(inputChar);

                // $$$ vlastni sifrovani !!
                buffer_char[0] = (byte) (buffer_char[0] ^ buffer_key[0]);

                inputChar = System.Text.ASCIIEncoding.ASCII.GetString(buffer_char);
                outputStr += inputChar;
            }

            return outputStr;
        }

        public static void ReadClientInstallConfiguration()
        {
            var up = new UpdateServiceControl();
            up.DetectFenixInstallState();

            ClientInstallConfiguration = ConfigurationSerializer.GetClientInstallConfiguration(
                System.IO.Path.Combine( up.RootFenixInstallPath , @"BIN\NET\Syvafen.Fenix.UpdateService.Client.config"));
            
        }

        public enum ClientInstallConfigParamEnum { PackageBIN, NewVersion };

    }

} // namespace end
