using System;

using Velmetia.ELROLIA.AIDCCodes.Common;
using Velmetia.ELROLIA.AIDCCodes.CodeSettings;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	#region class QMode ... Režim kódování znaků (numerický, alfanumerický, Kanji a další)
	/// <summary>
	/// Režim kódování znaků (numerický, alfanumerický, Kanji a další)
	/// </summary>
	internal class QMode : Table
	{
		#region Konstruktor a overrides
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="mode"></param>
		/// <param name="name"></param>
		/// <param name="bits"></param>
		/// <param name="counts"></param>
		internal QMode(QModeType mode, string name, int bits, int[] counts)
		{
			this.Mode = mode;
			this.Name = name;
			this.Bits = bits;
			this.CharacterCountBitsForVersions = counts;
			this.EncodeMode = QModeEncodeMode.None;
			// EncodeMode starts as None and CodeTable stays null for modes not listed below, so
			// CanEncode returns false for them.
			switch (mode)
			{
				case QModeType.Numeric:
					this.EncodeMode = QModeEncodeMode.SubSet;
					this.CodeTable = QCodeTable.CreateExplicitTable("0123456789", 0);
					break;
				case QModeType.Alphanumeric:
					this.EncodeMode = QModeEncodeMode.SubSet;
					// Each character's code is its position in this string, 0..44. The
					// alphanumeric encoder multiplies by 45, so the order of this string must not
					// change.
					this.CodeTable = QCodeTable.CreateExplicitTable("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ $%*+-./:", 0);
					break;
				case QModeType.Byte:
					this.EncodeMode = QModeEncodeMode.BasicAscii;		// V tomto modu je akceptováno libovolné kódování 0 - 255 (v rámci base 7 bit je pouze ACII v rámci base 8 bit je přítomné kódování CharSet)
					this.CodeTable = QCodeTable.CreateBasicASCII();
					break;
				case QModeType.Eci:
					this.EncodeMode = QModeEncodeMode.Extended;
					break;
			}
		}
		/// <summary>
		/// Tato třída
		/// </summary>
		public override string ToString()
		{
			return this.Name;
		}
		#endregion
		#region Podporované členy (neveřejné)
		/// <summary>
		/// Název, Name (uživatelsky viditelný)
		/// </summary>
		internal string Name { get; private set; }
		/// <summary>
		/// ID režimu.
		/// </summary>
		internal QModeType Mode { get; private set; }
		/// <summary>
		/// Bity: hodnota, která se uloží do QR kódu před zápisem Dat.
		/// Ukládá se 4 bity: 0..3. v hodnotě QMode.Bits.
		/// </summary>
		internal int Bits { get; private set; }
		/// <summary>
		/// Počet bitů sloužících pro uložení počtu znaků pro jednotlivé skupiny verzí QR.
		/// Skupiny očíslovány 0 (verze 1-9) - 1 (10-26) - 2 (27-40).
		/// </summary>
		internal int[] CharacterCountBitsForVersions { get; private set; }
		/// <summary>
		/// Metoda kódování dat.
		/// </summary>
		internal QModeEncodeMode EncodeMode { get; private set; }
		/// <summary>
		/// Tabulka, která mapuje vstupní znak na kód, nebo jaký kód s daným znakem použít k sestavení dat.
		/// <para/>
		/// V režimu kódování <see cref="QModeType.Byte"/> se znaky nad 128 kódují vybraným <see cref="QCharSet.CodeTable"/>.
		/// </summary>
		internal QCodeTable CodeTable { get; private set; }
		/// <summary>
		/// Obsahuje true this podmnožina kódovacího režimu pojme daný znak?
		/// </summary>
		/// <param name="c"></param>
		/// <returns></returns>
		internal bool CanEncode(char c)
		{
			if (this.CodeTable is null) return false;
			return this.CodeTable.CanEncode(c);
		}
		/// <summary>
		/// Zakóduje daný obsah do bitového bufferu podle režimu <see cref="Mode"/>.
		/// </summary>
		/// <param name="content"></param>
		/// <param name="qCharSet"></param>
		/// <param name="buffer"></param>
		internal void EncodeDataToBuffer(string content, QCharSet qCharSet, PatternBuffer buffer)
		{
			if (content is null) throw new ArgumentNullException("content", "QMode.Encode() can not encode content = NULL.");

			switch (this.Mode)
			{
				case QModeType.Numeric:
					_EncodeDataToBufferNumeric(content, qCharSet, buffer);
					break;
				case QModeType.Alphanumeric:
					_EncodeDataToBufferAlphanumeric(content, qCharSet, buffer);
					break;
				case QModeType.Byte:
					_EncodeDataToBufferByte(content, qCharSet, buffer);
					break;
				default:
					// Eci and any other mode without a data encoder end here; only Numeric,
					// Alphanumeric and Byte write data.
					throw new InvalidOperationException($"QMode \"{this.Name}\" can not encode any content.");
			}
		}
		/// <summary>
		/// Zajistí zakódování dat do bitového bufferu dle režimu <see cref="QModeType.Numeric"/>
		/// </summary>
		/// <param name="content"></param>
		/// <param name="qCharSet"></param>
		/// <param name="buffer"></param>
		private void _EncodeDataToBufferNumeric(string content, QCharSet qCharSet, PatternBuffer buffer)
		{
			var codeTable = this.CodeTable;
			int length = content.Length;
			int lengthT = length - 2;
			int lengthD = length - 1;
			try
			{
				for (int i = 0; i < length; i++)
				{
					// Kódování režimu NUMERIC vezme 3 číslice, zakóduje je na 10bitové číslo, které zapíše do bufferu.
					if (i < lengthT)
					{
						// Three digits fit in 10 bits because the largest value, 999, is below
						// 1024. Example: "12345" writes 123 in 10 bits, then 45 in 7 bits.
						int value = 100 * codeTable.Encode(content[i]) +
									10 * codeTable.Encode(content[i + 1]) +
									1 * codeTable.Encode(content[i + 2]);
						buffer.Append(value, 10);
						// Together with the loop increment this advances by three digits.
						i++; i++;
					}
					// Pokud je k zakódování k dispozici pouze dvojice čísel, pak se zakóduje sedmibitovým číslem
					else if (i < lengthD)
					{
						int value = 10 * codeTable.Encode(content[i]) +
									1 * codeTable.Encode(content[i + 1]);
						// Two digits, at most 99, fit in 7 bits.
						buffer.Append(value, 7);
						i++;
					}
					else
					{
						// Pokud je v režimu NUMERIC k zakódování pouze poslední číslo (jedna číslice), je zakódováno jako 4bitové číslo:
						int value = codeTable.Encode(content[i]);
						// A single trailing digit, at most 9, fits in 4 bits.
						buffer.Append(value, 4);
					}
				}
			}
			catch (System.Collections.Generic.KeyNotFoundException exc)
			{
				throw new ArgumentOutOfRangeException("content", "QMode[NUMERIC].Encode(): data contain not expected values in string: \"" + content + "\". Info: " + exc.Message);
			}
		}
		/// <summary>
		/// Zajistí zakódování dat do bitového bufferu dle režimu <see cref="QModeType.Alphanumeric"/>
		/// </summary>
		/// <param name="content"></param>
		/// <param name="qCharSet"></param>
		/// <param name="buffer"></param>
		private void _EncodeDataToBufferAlphanumeric(string content, QCharSet qCharSet, PatternBuffer buffer)
		{
			var codeTable = this.CodeTable;
			int length = content.Length;
			int lengthD = length - 1;
			try
			{
				for (int i = 0; i < length; i++)
				{
					// Kódování režimu ALPHANUMERIC vezme 2 znaky, zakóduje je na 11bitové číslo, které zapíše do bufferu.
					if (i < lengthD)
					{
						// Pairs are packed in base 45. The largest value, 45*44+44 = 2024, fits in
						// 11 bits. Example: "AC" gives 45*10+12 = 462.
						int value = 45 * codeTable.Encode(content[i]) +
									1 * codeTable.Encode(content[i + 1]);
						buffer.Append(value, 11);
						i++;
					}
					else
					{
						// Pokud je v režimu ALPHANUMERIC k zakódování pouze poslední znak (jeden znak), je zakódován jako 6bitové číslo:
						int value = codeTable.Encode(content[i]);
						// A final odd character, at most 44, fits in 6 bits.
						buffer.Append(value, 6);
					}
				}
			}
			catch (System.Collections.Generic.KeyNotFoundException)
			{
				throw new ArgumentOutOfRangeException("content", "QMode[ALPHANUMERIC].Encode(): data contain not expected values in string: \"" + content + "\".");
			}
		}
		/// <summary>
		/// Zajistí zakódování dat do bitového bufferu dle režimu <see cref="QModeType.Byte"/>
		/// </summary>
		/// <param name="content"></param>
		/// <param name="qCharSet"></param>
		/// <param name="buffer"></param>
		private void _EncodeDataToBufferByte(string content, QCharSet qCharSet, PatternBuffer buffer)
		{
			// V režimu BYTES se znaky do hodnoty 128 kódují základní tabulkou ASCII do bufferu 8 bitů.
			// Znaky nad hodnotou 128 se kódují tabulkou daného CharSet
			int length = content.Length;
			try
			{
				for (int i = 0; i < length; i++)
				{
					var chr = content[i];
					int value = content[i];
					// Codes up to 128 use this mode's ASCII table. Higher codes go through the
					// chosen character set, which for UTF-8 may write several bytes per character.
					if (value <= 128)
						CodeTable.EncodeToBuffer(chr, buffer);
					else
						qCharSet.CodeTable.EncodeToBuffer(chr, buffer);
				}
			}
			catch (System.Collections.Generic.KeyNotFoundException)
			{
				throw new ArgumentOutOfRangeException("content", "QMode[BYTE].Encode(): data contain not expected values in string: \"" + content + "\".");
			}
		}
		/// <summary>
		/// Zajistí zakódování hlavičkové informace do bufferu
		/// </summary>
		/// <param name="buffer"></param>
		internal void EncodeHeaderToBuffer(PatternBuffer buffer)
		{
			// Encode "MODE" field to stuff buffer at 4 bits length
			buffer.Append(this.Bits, 4);
		}
		/// <summary>
		/// Vrací informaci o počtu bitů počtu znaků pro danou verzi.
		/// Způsob výpočtu je takový, protože délka bitů se má určit podle toho, jestli je verze 1..9, nebo 10..26, nebo 27..40
		/// </summary>
		internal int GetCharacterCountBitsForVersion(QVersion qVersion)
		{
			// Versions 1..9 use entry 0, 10..26 use entry 1, and 27 and above use entry 2, so the
			// array needs at least three entries. Example: version 10 reads entry 1.
			if (qVersion.VersionNumber <= 9)
				return this.CharacterCountBitsForVersions[0];
			if (qVersion.VersionNumber <= 26)
				return this.CharacterCountBitsForVersions[1];

			return this.CharacterCountBitsForVersions[2];
		}
		#endregion
	}
	#endregion
}
