/*
 * Adds Reed-Solomon error-correction bytes over the QR field GF(256). GF256 builds exponent and
 * log tables from the primitive polynomial and multiplies by adding logs. ReedSolomonEncoder
 * builds and caches a generator polynomial for each EC length. encode then divides the data by
 * that generator and writes the remainder into the tail of the array it is given.
 */
using System;
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Galoisovo pole GF(256) pro výpočet Reed-Solomon
    /// </summary>
    internal class GF256
    {
        /// <summary>
        /// Pole QR kódu: primitivní polynom x^8 + x^4 + x^3 + x^2 + 1
        /// </summary>
        internal static readonly GF256 QR_CODE_FIELD = new GF256(0x011D);

        private readonly int[] _Exp = new int[256];
        private readonly int[] _Log = new int[256];

        private GF256(int primitive)
        {
            int x = 1;
            for (int i = 0; i < 256; i++)
            {
                this._Exp[i] = x;
                x <<= 1;
                // When the shift reaches bit 8, XOR with the primitive reduces it; for example,
                // 0x100 becomes 0x1D. _Exp[255] wraps back to 1.
                if (x >= 0x100) x ^= primitive;
            }
            for (int i = 0; i < 255; i++)
                this._Log[this._Exp[i]] = i;
        }
        internal int Exp(int a) { return this._Exp[a % 255]; }
        internal int Multiply(int a, int b)
        {
            if (a == 0 || b == 0) return 0;
            // Zero has no logarithm, so it is handled before the table lookup. Example: 2 * 2 =
            // _Exp[1 + 1] = 4.
            return this._Exp[(this._Log[a] + this._Log[b]) % 255];
        }
    }

    /// <summary>
    /// Kodér Reed-Solomon: doplní na konec pole kontrolní byty
    /// </summary>
    internal class ReedSolomonEncoder
    {
        private readonly GF256 _Field;
        private readonly Dictionary<int, int[]> _Generators = new Dictionary<int, int[]>();

        internal ReedSolomonEncoder(GF256 field)
        {
            this._Field = field;
        }

        /// <summary>
        /// Generátor stupně <paramref name="degree"/>: (x - a^0)(x - a^1)...(x - a^(degree-1)), koeficienty od nejvyššího řádu, bez vedoucí 1
        /// </summary>
        private int[] _GetGenerator(int degree)
        {
            int[] result;
            lock (this._Generators)
            {
                // Cached arrays are shared by all callers and only read by encode; the lock guards
                // the cache across threads.
                if (this._Generators.TryGetValue(degree, out result)) return result;
                result = new int[degree];
                result[degree - 1] = 1;
                int root = 1;
                for (int i = 0; i < degree; i++)
                {
                    for (int j = 0; j < degree; j++)
                    {
                        result[j] = this._Field.Multiply(result[j], root);
                        // Each outer pass multiplies the polynomial by (x + root) in place. Degree
                        // 2 ends as [3, 2], meaning x^2 + 3x + 2.
                        if (j + 1 < degree) result[j] ^= result[j + 1];
                    }
                    root = this._Field.Multiply(root, 2);
                }
                this._Generators.Add(degree, result);
            }
            return result;
        }

        /// <summary>
        /// <paramref name="toEncode"/> obsahuje data a na konci místo pro <paramref name="ecBytes"/> kontrolních bytů, které se vyplní.
        /// </summary>
        internal void encode(int[] toEncode, int ecBytes)
        {
            if (ecBytes <= 0) throw new ArgumentException("No error correction bytes");
            int dataBytes = toEncode.Length - ecBytes;
            if (dataBytes <= 0) throw new ArgumentException("No data bytes provided");
            int[] generator = this._GetGenerator(ecBytes);
            int[] remainder = new int[ecBytes];
            for (int i = 0; i < dataBytes; i++)
            {
                // This is long division done as a shift register: the leading remainder term is
                // cancelled by adding factor times the generator. Data [1] with 2 EC bytes leaves
                // remainder [3, 2], so the array becomes [1, 3, 2].
                int factor = toEncode[i] ^ remainder[0];
                Array.Copy(remainder, 1, remainder, 0, ecBytes - 1);
                remainder[ecBytes - 1] = 0;
                for (int j = 0; j < ecBytes; j++)
                    remainder[j] ^= this._Field.Multiply(generator[j], factor);
            }
            Array.Copy(remainder, 0, toEncode, dataBytes, ecBytes);
        }
    }
}
