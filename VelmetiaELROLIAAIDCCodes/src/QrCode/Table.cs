using System;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	/// <summary>
	/// Pomocné třídy
	/// </summary>
	internal class Table
	{
		/// <summary>
		/// Pomocný konstruktor
		/// </summary>
		internal Table() { }
		/// <summary>
		/// Metoda pro načtení hodnot
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		protected int[] Parse(string value)
		{
			return Parse(value, ';');
		}
		/// <summary>
		/// Metoda pro načtení hodnot
		/// </summary>
		/// <param name="value"></param>
		/// <param name="delimiter"></param>
		/// <returns></returns>
		protected int[] Parse(string value, char delimiter)
		{
			// Null, empty or whitespace-only input gives an empty array rather than an error.
			if (String.IsNullOrEmpty(value))
			{
				return new int[0];
			}
			if (value.Trim().Length == 0)
			{
				return new int[0];
			}
			var separator = new char[] { delimiter };
			var strings = value.Split(separator);
			var result = new int[strings.Length];
			for (int i = 0; i < strings.Length; i++)
			{
				int intValue;
				// Entries that do not parse stay 0, so "1;x;3" gives [1, 0, 3].
				if (Int32.TryParse(strings[i], out intValue))
					result[i] = intValue;
			}
			return result;
		}
	}
}
