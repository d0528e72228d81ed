/*
 * Computes the reflected CRC-32 using a 256-entry table that the static initializer builds once.
 * Compute starts from all ones and inverts the result at the end, so an empty buffer returns 0.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// CRC-32 (IEEE 802.3, polynom 0xEDB88320)
    /// </summary>
    internal static class Crc32
    {
        private static readonly uint[] _Table = _CreateTable();

        private static uint[] _CreateTable()
        {
            var table = new uint[256];
            for (uint i = 0; i < 256; i++)
            {
                uint c = i;
                for (int k = 0; k < 8; k++)
                    c = ((c & 1) != 0 ? 0xEDB88320 ^ (c >> 1) : c >> 1);
                table[i] = c;
            }
            return table;
        }

        internal static uint Compute(byte[] buffer)
        {
            uint crc = 0xFFFFFFFF;
            foreach (byte b in buffer)
                crc = _Table[(crc ^ b) & 0xFF] ^ (crc >> 8);
            return ~crc;
        }
    }
}
