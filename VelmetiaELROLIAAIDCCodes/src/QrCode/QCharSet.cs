using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	/// <summary>
	/// Paleta kódovacích stránek (CharSet) pro QR kód.
	/// </summary>
	internal class QCharSets : Table
	{
		private System.Collections.Generic.Dictionary<int, QCharSet> _CharSetKeyDict;
		private System.Collections.Generic.Dictionary<string, QCharSet> _CharSetNameDict;

		/// <summary>
		/// Tabulka s informacemi o používaných
		/// </summary>
		internal QCharSets()
		{
			this._CharSetKeyDict = new System.Collections.Generic.Dictionary<int, QCharSet>();
			this._CharSetNameDict = new System.Collections.Generic.Dictionary<string, QCharSet>();

			// Keys are the ECI assignment numbers written into the code by EncodeHeaderToBuffer,
			// so they must stay unique; _AddCharSet throws on a repeated key.
			_AddCharSet(new QCharSet(26, "UTF-8"));
			// Keys 0 and 2 share the name Cp437, and keys 1 and 3 share ISO8859_1. A later
			// registration replaces the name entry, so these names resolve to keys 2 and 3.
			_AddCharSet(new QCharSet(0, "Cp437"));
			_AddCharSet(new QCharSet(1, "ISO8859_1", "ISO-8859-1"));
			_AddCharSet(new QCharSet(2, "Cp437"));
			_AddCharSet(new QCharSet(3, "ISO8859_1", "ISO-8859-1"));
			_AddCharSet(new QCharSet(4, "ISO8859_2"));
			_AddCharSet(new QCharSet(5, "ISO8859_3"));
			_AddCharSet(new QCharSet(6, "ISO8859_4"));
			_AddCharSet(new QCharSet(7, "ISO8859_5"));
			_AddCharSet(new QCharSet(8, "ISO8859_6"));
			_AddCharSet(new QCharSet(9, "ISO8859_7"));
			_AddCharSet(new QCharSet(10, "ISO8859_8"));
			_AddCharSet(new QCharSet(11, "ISO8859_9"));
			_AddCharSet(new QCharSet(12, "ISO8859_10"));
			_AddCharSet(new QCharSet(13, "ISO8859_11"));
			_AddCharSet(new QCharSet(15, "ISO8859_13"));
			_AddCharSet(new QCharSet(16, "ISO8859_14"));
			_AddCharSet(new QCharSet(17, "ISO8859_15"));
			_AddCharSet(new QCharSet(18, "ISO8859_16"));
			_AddCharSet(new QCharSet(20, "SJIS", "Shift_JIS"));
		}
		/// <summary>
		/// Přidá daný CharSet do své evidence.
		/// </summary>
		/// <param name="qCharSet"></param>
		private void _AddCharSet(QCharSet qCharSet)
		{
			if (this._CharSetKeyDict.ContainsKey(qCharSet.Key))
				throw new ArgumentException($"Cannot add new {nameof(QCharSet)} with key {qCharSet.Key}, key already exists.");

			this._CharSetKeyDict.Add(qCharSet.Key, qCharSet);
			foreach (string name in qCharSet.Names)
			{
				// A repeated name is not an error; the entry moves to the set added last.
				if (this._CharSetNameDict.ContainsKey(name))
					this._CharSetNameDict[name] = qCharSet;
				else
					this._CharSetNameDict.Add(name, qCharSet);
			}
		}
		/// <summary>
		/// Vrací seznam <see cref="QCharSet"/>, jejichž kódovací tabulka není prázdná.
		/// </summary>
		/// <returns></returns>
		internal List<QCharSet> GetCharSetList()
		{
			// Sets whose table holds no characters and is not UTF-8 are left out. With the
			// definitions below, this keeps UTF-8 and the ISO8859_1, ISO8859_2 and ISO8859_3 sets.
			return _CharSetKeyDict.Values.Where(s => !s.IsEmpty).ToList();
		}
		/// <summary>
		/// Vrací CharSet pro daný obsah (vždy CharSet s klíčem 1)
		/// </summary>
		/// <param name="content"></param>
		/// <returns></returns>
		internal QCharSet DetectCharSet(string content)
		{
			// The content is not inspected. Key 1 is registered in the constructor, so this lookup
			// does not fail.
			return _CharSetKeyDict[1];
		}
	}
	/// <summary>
	/// Jeden prvek pro kódování znaků (<see cref="QCharSets"/>)
	/// </summary>
	internal class QCharSet : Table
	{
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="key"></param>
		/// <param name="names"></param>
		internal QCharSet(int key, params string[] names)
		{
			this.Key = key;
			this.Names = names;

			// names must hold at least one entry. Only the first name selects the code table; the
			// others serve only the name lookup in QCharSets.
			var codeTable = QCodeTable.CreateForName(names[0]);
			this.CodeTable = codeTable;
		}
		/// <summary>
		/// Tato třída
		/// </summary>
		public override string ToString()
		{
			return $"Key={this.Key}; Name[0]={this.Names[0]}";
		}
		/// <summary>
		/// Hodnota, která se uloží do kódu
		/// </summary>
		internal int Key { get; private set; }
		/// <summary>
		/// Užívatelsky viditelný název
		/// </summary>
		internal string[] Names { get; private set; }
		/// <summary>
		/// Kódovací tabulka
		/// </summary>
		internal QCodeTable CodeTable { get; private set; }
		/// <summary>
		/// Obsahuje true, pokud kódovací tabulka <see cref="CodeTable"/> je prázdná.
		/// </summary>
		internal bool IsEmpty { get { return this.CodeTable.IsEmpty; } }
		/// <summary>
		/// Obsahuje true tato sada pojme daný znak?
		/// </summary>
		/// <param name="c"></param>
		/// <returns></returns>
		internal bool CanEncode(char c)
		{
			return this.CodeTable.CanEncode(c);
		}
		/// <summary>
		/// Zajistí zakódování hlavičkové informace (klíče <see cref="Key"/> na 8 bitech) do bufferu
		/// </summary>
		/// <param name="buffer"></param>
		internal void EncodeHeaderToBuffer(PatternBuffer buffer)
		{
			// The key is written in 8 bits, so keys must stay within 0..255.
			buffer.Append(this.Key, 8);
		}
	}
	/// <summary>
	/// Jedna kódovací tabulka
	/// </summary>
	internal class QCodeTable
	{
		/// <summary>
		/// Tabulka převodu znak - kód.
		/// </summary>
		private System.Collections.Generic.Dictionary<char, int> _CharacterTable;
		/// <summary>
		/// Obsahuje true pokud tato tabulka je UTF-8
		/// </summary>
		private bool _IsUtf8;
		/// <summary>
		/// Creates a basic ASCII table
		/// </summary>
		/// <returns></returns>
		internal static QCodeTable CreateBasicASCII()
		{
			var ctab = new QCodeTable();
			// Codes 0..127 map to themselves.
			for (int i = 0; i < 128; i++)
				ctab._CharacterTable.Add((char)i, i);
			return ctab;
		}
		/// <summary>
		/// Creates explicit table
		/// </summary>
		/// <param name="definition"></param>
		/// <param name="firstCode"></param>
		/// <returns></returns>
		internal static QCodeTable CreateExplicitTable(string definition, int firstCode)
		{
			var ctab = new QCodeTable();
			ctab._FillTable(definition, firstCode, true);
			return ctab;
		}
		/// <summary>
		/// Creates table for name of codepage
		/// </summary>
		/// <param name="encodingName"></param>
		/// <returns></returns>
		internal static QCodeTable CreateForName(string encodingName)
		{
			var ctab = new QCodeTable();
			if (encodingName == "UTF-8")
			{
				ctab._IsUtf8 = true;
			}
			else
			{
				var definition = _GetExtendedCharacterSet(encodingName);
				// A non-empty single-byte table also maps codes 0..127 to themselves.
				if (definition.Length > 0)
				{
					for (int i = 0; i < 128; i++)
						ctab._CharacterTable.Add((char)i, i);
				}
				// Extended definitions start at code 160, so the character at index i gets code
				// 160 + i. An empty definition gives an empty table.
				ctab._FillTable(definition, 160, true);
			}
			return ctab;
		}
		/// <summary>
		/// Fills table by content.
		/// Znak na pozici i v definici dostane kód <paramref name="firstCode"/> + i.
		/// Je-li <paramref name="spaceIsOnly0x20"/> = true, pak se mezera přidá jen tehdy, když její kód je 0x20; jinak jde o neobsazenou pozici.
		/// </summary>
		private void _FillTable(string ctDef, int firstCode, bool spaceIsOnly0x20)
		{
			int length = ctDef.Length;
			for (int i = 0; i < length; i++)
			{
				var c = ctDef[i];
				// Example: with firstCode 160, the character at index 5 gets code 165.
				int pos = firstCode + i;

				// A space at any other position marks an unassigned code and is skipped. This
				// keeps the following characters at their correct codes.
				if (spaceIsOnly0x20 && c == '\x20' && pos != 0x20)
					continue;

				// Each character maps to only one code. A repeated character throws
				// FormatException rather than replacing the earlier code.
				if (this._CharacterTable.ContainsKey(c))
					throw new System.FormatException($"QCodeTable: character '{c}' (=0x{(int)c:X4} is duplicite.");

				this._CharacterTable.Add(c, pos);
			}
		}
		/// <summary>
		/// Konstruktor
		/// </summary>
		private QCodeTable() 
		{
			this._CharacterTable = new Dictionary<char, int>();
		}
		/// <summary>
		/// Tato třída
		/// </summary>
		public override string ToString()
		{
			return this.Name;
		}
		/// <summary>
		/// Název tabulky (=jméno kódované)
		/// </summary>
		internal string Name { get; private set; }
		/// <summary>
		/// Obsahuje true pokud tato tabulka není UTF8 a neobsahuje žádný znak.
		/// </summary>
		internal bool IsEmpty { get { return !this._IsUtf8 && this._CharacterTable.Count == 0; } }
		/// <summary>
		/// Vrací definici tabulky 160..255 pro daný Encoding CharSet
		/// </summary>
		private static string _GetExtendedCharacterSet(string encodingName)
		{
			switch (encodingName)
			{
				case "Cp437":
					return ""; // ASCII
				case "ISO-8859-1":
				case "ISO8859_1":
					//    160    161    162    163    164    165    166    167    168    169    170    171    172    173    174    175    176    177    178    179    180    181    182    183    184    185    186    187    188    189    190    191
					return " ¡¢£¤¥¦§¨©ª«¬ ®¯°±²³´µ¶·¸¹º»¼½¾¿" +
					//    192    193    194    195    196    197    198    199    200    201    202    203    204    205    206    207    208    209    210    211    212    213    214    215    216    217    218    219    220    221    222    223
						   "ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞß" +
					//    224    225    226    227    228    229    230    231    232    233    234    235    236    237    238    239    240    241    242    243    244    245    246    247    248    249    250    251    252    253    254    255
						   "àáâãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ";
				case "ISO8859_2":
					//   160    161    162    163    164    165    166    167    168    169    170    171    172    173    174    175    176    177    178    179    180    181    182    183    184    185    186    187    188    189    190    191
					return " Ą˘Ł¤ĽŚ§¨ŠŞŤŹ ŽŻ°ą˛ł´ľśˇ¸šşťź˝žż" +
					//    192    193    194    195    196    197    198    199    200    201    202    203    204    205    206    207    208    209    210    211    212    213    214    215    216    217  218    219    220    221    222    223
						   "ŔÁÂĂÄĹĆÇČÉĘËĚÍÎĎĐŃŇÓÔŐÖ×ŘŮÚŰÜÝŢß" +
					//    224    225    226    227    228    229    230    231    232    233    234    235    236    237    238    239    240    241    242    243    244    245    246    247    248    249    250    251    252    253    254    255
						   "ŕáâăäĺćçčéęëěíîďđńňóôőö÷řůúűüýţ˙";
				case "ISO8859_3":
					//    160    161    162    163    164    165    166    167    168    169    170    171    172    173    174    175    176    177    178    179    180    181    182    183    184    185    186    187    188    189    190    191
					return " Ħ˘£¤ Ĥ§¨İŞĞĴ  Ż°ħ²³´µĥ·¸ışğĵ½ ż" +
					//    192    193    194    195    196    197    198    199    200    201    202    203    204    205    206    207    208    209    210    211    212    213    214    215    216    217    218    219    220    221    222    223
						   "ÀÁÂ ÄĊĈÇÈÉÊËÌÍÎÏ ÑÒÓÔĠÖ×ĜÙÚÛÜŬŜß" +
					//    224    225    226    227    228    229    230    231    232    233    234    235    236    237    238    239    240    241    242    243    244    245    246    247    248    249    250    251    252    253    254    255
						   "àáâ äċĉçèéêëìíîï ñòóôġö÷ĝùúûüŭŝ˙";
				// These names return an empty definition, so their tables stay empty and
				// QCharSets.GetCharSetList leaves them out.
				case "ISO8859_4":
				case "ISO8859_5":
				case "ISO8859_6":
				case "ISO8859_7":
				case "ISO8859_8":
				case "ISO8859_9":
				case "ISO8859_10":
				case "ISO8859_11":
				case "ISO8859_12":
				case "ISO8859_13":
				case "ISO8859_14":
				case "ISO8859_15":
				case "ISO8859_16":
				case "SJIS":
				case "Shift_JIS":
					return ""; //None ASCII
				default:
					return "";
			}
		}
		/// <summary>
		/// Obsahuje true pokud tato sada pojme daný znak?
		/// Pokud obsahuje tato sada UTF8, pak vždy bude vracet true.
		/// </summary>
		/// <param name="c"></param>
		/// <returns></returns>
		internal bool CanEncode(char c)
		{
			// A UTF-8 table accepts every character, because EncodeToBuffer writes the UTF-8 bytes
			// instead of looking up a code.
			if (this._IsUtf8)
				return true;

			return this._CharacterTable.ContainsKey(c);
		}
		/// <summary>
		/// Vrací kód pro daný znak
		/// </summary>
		/// <param name="c"></param>
		/// <returns></returns>
		internal int Encode(char c)
		{
			if (this._CharacterTable.TryGetValue(c, out int value))
				return value;

			// A character outside the table throws instead of returning a default code.
			throw new System.InvalidProgramException("Attempt to encode");
		}
		/// <summary>
		/// Ukládá daný znak do bufferu.
		/// Jednobytová tabulka dělá do bufferu prosté <see cref="PatternBuffer.Append(int, int)"/> s bitovou délkou 8.
		/// Pokud je tabulka UTF8, pak se znak uloží jako sekvence svých UTF8 bajtů, každý s délkou 8 bitů.
		/// </summary>
		/// <param name="c"></param>
		/// <param name="buffer"></param>
		internal void EncodeToBuffer(char c, PatternBuffer buffer)
		{
			if (this._IsUtf8)
			{
				// Each byte of the UTF-8 form is written separately; for example, 'é' becomes two
				// bytes, 16 bits in total.
				var charBytes = System.Text.Encoding.UTF8.GetBytes(c.ToString());
				foreach (var charByte in charBytes)
					buffer.Append(charByte, 8);
			}
			else
			{
				var value = this.Encode(c);
				// Single-byte tables write exactly 8 bits, so codes must stay within 0..255.
				buffer.Append(value, 8);
			}
		}
	}
}
