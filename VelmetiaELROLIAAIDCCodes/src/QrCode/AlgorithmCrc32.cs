using System.Security.Cryptography;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Algoritmus pro výpočet kontrolního součtu pro SPD (Short Payment Descriptor).
    /// </summary>
    internal static class AlgorithmCrc32
    {
        /// <summary>
        /// Computes a CRC32 checksum of the input bytes using the Crc32 algorithm.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        internal static uint Compute(byte[] buffer)
        {
            // Single checksum entry point used by GetCrc32, which prints the result as eight
            // uppercase hex digits.
            return Crc32.Compute(buffer);
        }
    }
}
