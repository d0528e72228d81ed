using System;
using System.Linq;
using System.Text;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
	/// <summary>
	/// Třída, která obsahuje datový prostor pro jeden čárový kód ve formě datového typu rozšířeného o umožnění práci s laráty
	/// </summary>
	internal class PatternBuffer
	{
		/// <summary>
		/// Konstruktor new PatternBuffer() - default, nastaví buffer do inicializačního stavu ekvivalentního prázdnému <see cref="StringBuilder"/>
		/// </summary>
		internal PatternBuffer()
		{ _BufferString = ""; _BufferBuilder = null; }
		/// <summary>
		/// Konstruktor, který provede <see cref="String"/> klon zadaného buffer
		/// </summary>
		internal PatternBuffer(PatternBuffer buffer)
		{ _BufferString = buffer._BufferString; _BufferBuilder = (buffer._BufferBuilder == null ? null : new StringBuilder(buffer._BufferBuilder.ToString())); }
		/// <summary>
		/// Konstruktor, který načte zadaný text
		/// </summary>
		internal PatternBuffer(string content)
		{ _BufferString = content; _BufferBuilder = null; }
		/// <summary>
		/// Konstruktor, který naplní text daty z <see cref="StringBuilder"/>
		/// </summary>
		internal PatternBuffer(StringBuilder builder)
		{ _BufferString = null; _BufferBuilder = (builder == null ? null : new StringBuilder(builder.ToString())); }
		/// <summary>
		/// Metoda vygeneruje new <see cref="PatternBuffer"/> a napojí na něj obsah zadaných souradnic
		/// <example>
		/// Pokud zadáme data="010101010101" a scrambles = {4,4,2,2,0,0,9,9}, pak bude vygenerován new PatternBuffer = "00000011".
		/// </example>
		/// </summary>
		internal static PatternBuffer CreateBufferScrambled(string data, params int[] scrambles)
		{
			PatternBuffer buffer = new PatternBuffer();
			int dataLength = data.Length;
			// Output order follows scrambles, and a repeated index copies its bit again.
			foreach (int index in scrambles)
			{
				// Indexes outside the data are skipped, so the result can be shorter than
				// scrambles. For data "0101", scrambles {1, 9, 0} gives "10".
				if (index >= 0 && index < dataLength)
					buffer.Append(data[index]);
			}
			return buffer;
		}
		/// <summary>
		/// Obsah bufferu ve formě textu
		/// </summary>
		public override string ToString()
		{ return this.Text; }

		/// <summary>
		/// Obsah bufferu ve formě <see cref="String"/>
		/// </summary>
		internal string BufferString
		{
			// Caches the string but keeps the builder. Size and the indexer still read the builder
			// first, and the next BufferBuilder access drops this cache again.
			get { if (this._BufferString == null) this._BufferString = (this._BufferBuilder == null ? "" : this._BufferBuilder.ToString()); return this._BufferString; }
			// A null value is ignored and the old content stays.
			set { if (value != null) { this._BufferString = value; this._BufferBuilder = null; } }
		}
		/// <summary>
		/// Obsah bufferu ve formě <see cref="StringBuilder"/>
		/// </summary>
		internal StringBuilder BufferBuilder
		{
			// Reading this switches the buffer to builder form and drops the cached string, so the
			// builder is the only live copy. Any change made through it is then seen by Size, the
			// indexer and BufferString.
			get { if (this._BufferBuilder == null) this._BufferBuilder = (this._BufferString == null ? new StringBuilder() : new StringBuilder(this._BufferString)); this._BufferString = null; return this._BufferBuilder; }
			// Copies the given builder, so later changes to the caller's builder do not reach this
			// buffer.
			set { if (value != null) { this._BufferBuilder = new StringBuilder(value.ToString()); this._BufferString = null; } }
		}
		/// <summary>
		/// Indexer na poli <see cref="String"/> nebo <see cref="StringBuilder"/>
		/// </summary>
		internal char this[int index]
		{
			get
			{
				// The range is checked against Size before either storage is touched, so an empty
				// buffer always throws here.
				if (index < 0 || index >= this.Size) throw new ArgumentOutOfRangeException("index", index, "Index PatternBuffer[index] is out of range: index=" + index + "; Size=" + this.Size);
				// The builder is checked first because, after BufferString has been read, both
				// fields can be set and the builder holds the current content.
				if (this._BufferBuilder != null) return this._BufferBuilder[index];
				if (this._BufferString != null) return this._BufferString[index];
				return (char)0;
			}
			set
			{ if (index < 0 || index >= this.Size) throw new ArgumentOutOfRangeException("index", index, "Index PatternBuffer[index] is out of range: index=" + index + "; Size=" + this.Size); this.BufferBuilder[index] = value; }
		}
		/// <summary>
		/// Přidá znak bit do <see cref="StringBuilder"/> bufferu <see cref="BufferBuilder"/>, případně jej rozloží do něj když je aktivní jen <see cref="_BufferString"/>
		/// </summary>
		internal void Append(char bit)
		{ this.BufferBuilder.Append(bit); }
		/// <summary>
		/// Přidá text patern do <see cref="StringBuilder"/> bufferu <see cref="BufferBuilder"/>, případně jej rozloží do něj když je aktivní jen <see cref="_BufferString"/>
		/// </summary>
		internal void Append(string patern)
		{ this.BufferBuilder.Append(patern); }
		/// <summary>
		/// Převede dodanou value do textu <see cref="CreatePattern(int, int)"/> daného délkou, a přidá tento text do <see cref="StringBuilder"/> bufferu <see cref="BufferBuilder"/>, případně jej rozloží do něj když je aktivní jen <see cref="_BufferString"/>
		/// </summary>
		internal void Append(int value, int length)
		{ this.BufferBuilder.Append(PatternBuffer.CreatePattern(value, length)); }
		/// <summary>
		/// Přidá data z dodaného bufferu <see cref="_BufferString"/> do svého <see cref="StringBuilder"/> bufferu <see cref="BufferBuilder"/>, případně jej rozloží do něj když je aktivní jen <see cref="_BufferString"/>
		/// </summary>
		internal void Append(PatternBuffer buffer)
		{ if (buffer != null) this.BufferBuilder.Append(buffer.BufferString); }
		/// <summary>
		/// Operátor zřetězení: provede zřetězení obsahu dvou bufferů a vrací nový buffer
		/// </summary>
		public static PatternBuffer operator +(PatternBuffer a, PatternBuffer b)
		{ return new PatternBuffer(a.BufferString + b.BufferString); }

		/// <summary>
		/// Operátor relace XOR.
		/// Provede logickou relaci XOR, pokud ale v jednom z bufferů je mezera/space, pak jako výsledek vrátí znak z druhého bufferu.
		/// </summary>
		public static PatternBuffer operator ^(PatternBuffer a, PatternBuffer b)
		{
			PatternBuffer result = new PatternBuffer();
			int sizeA = a.Size;
			int sizeB = b.Size;
			// The result is as long as the shorter operand, and the tail of the longer one is
			// dropped.
			int max = (sizeA < sizeB ? sizeA : sizeB);
			for (int i = 0; i < max; i++)
				result.Append(_Xor(a[i], b[i]));
			return result;
		}
		/// <summary>
		/// Vrací relaci XOR dvou znaků.
		/// Pokud jeden ze znaků je mezera, pak vrací ten druhý.
		/// </summary>
		private static char _Xor(char a, char b)
		{
			// A space counts as an empty cell, so the other character passes through unchanged,
			// and two spaces give a space. Any two equal characters give '0', any other pair gives
			// '1'.
			if (a == ' ') return b;
			if (b == ' ') return a;
			if (a == b) return '0';
			return '1';
		}
		/// <summary>
		/// Provede logickou relaci XOR mezi self a zadaným bufferem. Self buffer je pozměněn, buffer parametru je nezměněn jeho obsah.
		/// Oba bufery musí mít stejnou velikost! Jsou testovány ve vztahu <see cref="Size"/> obou bufferů a pokud nejsou stejné, je vyvolána <see cref="ArgumentException"/>.
		/// </summary>
		/// <param name="buffer"></param>
		internal void Xor(PatternBuffer buffer)
		{
			if (buffer == null) throw new ArgumentNullException("buffer", "Operand buffer PatternBuffer.Xor(buffer) cannot be null.");
			if (buffer.Size != this.Size) throw new ArgumentException("Operand buffer PatternBuffer.Xor(buffer) has wrong Size=" + buffer.Size + ", this.Size=" + this.Size);
			// Unlike operator ^, there is no space rule here, so ' ' against '0' gives '1'. Only
			// this buffer is changed.
			_ModifyContent((a, b) => (a == b ? '0' : '1'), buffer);
		}
		/// <summary>
		/// Modifikuje stávající <see cref="BufferBuilder"/> tak, že pro každý jeho znak provede akci Func přes daný znak self bufferu a druhý znak nalezený na odpovídající pozici v dodaném bufferu <paramref name="buffer"/>.
		/// </summary>
		/// <param name="operation">Provedená akce pro každý znak self bufferu a dodaného buffer</param>
		/// <param name="buffer">Buffer s druhým operandem</param>
		private void _ModifyContent(Func<char, char, char> operation, PatternBuffer buffer)
		{
			// Taking the operand through BufferBuilder switches the other buffer to builder form,
			// but its content stays the same. The Size check in Xor keeps operand[i] in range.
			StringBuilder operand = buffer.BufferBuilder;
			_ModifyContent((c, i) => operation(c, operand[i]));
		}
		/// <summary>
		/// Modifikuje stávající <see cref="BufferBuilder"/> tak, že pro každý jeho znak provede akci Func přes daný znak self bufferu a jeho pozici.
		/// </summary>
		/// <param name="operation">Provedená akce pro každý znak self bufferu a daný znak a daný pozici</param>
		private void _ModifyContent(Func<char, int, char> operation)
		{
			// Characters are replaced in place, so the length never changes.
			StringBuilder operand = this.BufferBuilder;
			int length = operand.Length;
			for (int p = 0; p < length; p++)
				operand[p] = operation(operand[p], p);
		}

		/// <summary>
		/// Donální velikost aktuálně načteného obrazce
		/// </summary>
		internal int Size { get { if (this._BufferBuilder != null) return this._BufferBuilder.Length; if (this._BufferString != null) return this._BufferString.Length; return 0; } }
		/// <summary>
		/// Donální velikost aktuálně načteného obrazce jako počet Bajtů
		/// </summary>
		internal int SizeInByte { get { return (int)Math.Ceiling((decimal)this.Size / 8m); } }
		/// <summary>
		/// Donální velikost aktuálně načteného obrazce, jaký počet "doplňkových" bitů je nutný dodat do posledního bajtu pro zarovnání
		/// </summary>
		internal int NotAlignedBiteCount { get { return (8 * this.SizeInByte) - this.Size; } }
		/// <summary>
		/// Obsah <see cref="_BufferString"/> nebo <see cref="_BufferBuilder"/>
		/// </summary>
		internal string Text { get { if (this._BufferString != null) return this._BufferString; if (this._BufferBuilder != null) return this._BufferBuilder.ToString(); return null; } }
		/// <summary>
		/// Vrací String, v němž je daná hodnota 'value' převedena na binární text daný délkou 'length'.
		/// Před vložením je daná hodnota testována: pokud se do dané délky nevejde, pak je vyvolána Exception <see cref="ArgumentOutOfRangeException"/>.
		/// </summary>
		/// <param name="value">Celočíselná hodnota.</param>
		/// <param name="length">Délka pole pro tuto hodnotu v počtu bitů.</param>
		/// <returns></returns>
		internal static string CreatePattern(int value, int length)
		{
			// The message is built on every call, even when the value fits.
			string errorMsg = "CreatePattern() error for value=" + value + ", length=" + length +	": value exceeds given length, max value for length = " + Math.Pow(2, length);
			return PatternBuffer.CreatePattern(value, length, errorMsg);
		}
		/// <summary>
		/// Vrací String, v němž je daná hodnota 'value' převedena na binární text daný délkou 'length'.
		/// Před vložením je daná hodnota testována: pokud se do dané délky nevejde, pak je vyvolána Exception <see cref="ArgumentOutOfRangeException"/>.
		/// </summary>
		/// <param name="value">Celočíselná hodnota.</param>
		/// <param name="length">Délka pole pro tuto hodnotu v počtu bitů.</param>
		/// <returns></returns>
		internal static string CreatePattern(int value, int length, string errorMsg)
		{
			// Zero or negative lengths are rejected before any bits are produced.
			if (length <= 0)
				throw new ArgumentOutOfRangeException("length", "CreatePattern() error: argument \"length\" must be a positive number, current length=" + length + ".");

			string result = "";
			int rest = value;
			// Writes the lowest bit at the right end, one bit per pass. For example, value 5 with
			// length 4 gives "0101".
			for (int index = 0; index < length; index++)
			{
				result = ((rest & 1) > 0 ? "1" : "0") + result;
				rest = rest >> 1;
			}
			// Bits left over mean the value did not fit. Value 16 with length 4 leaves rest = 1
			// and throws. A negative value never fits, because the shift keeps the sign and rest
			// stays -1.
			if (rest != 0)
				throw new ArgumentOutOfRangeException("length", errorMsg);
			return result;
		}
		/// <summary>
		/// Vrací pole celých čísel obsahujících *hodnoty 0-255 daného počtu = length* od pozice daný absolutní pozicí * pointer.
		/// Tento buffer je dodáván jako * 8-bitové texty.
		/// Pokud aktuální buffer končí před daným počtem bajtů, pak jsou zbývající hodnoty ve výsledném poli 0 (nula).
		/// </summary>
		/// <param name="pointer">Pozice prvního prvku, zadaná v počtu bajtů</param>
		/// <param name="length">Požadovaný počet bajtů</param>
		/// <returns></returns>
		internal int[] ToByteArray(int pointer, int length)
		{
			// Entries past the end of the content are never written and stay 0.
			int[] bytes = new int[length];
			string content = this.BufferString;
			int contentLength = content.Length;
			int stride = 8;
			// pointer counts bytes, so pointer 2 starts reading at character 16.
			int index = pointer * stride;
			int target = 0;
			while (index < contentLength && target < length)
			{
				// Each step reads up to 8 characters, padded on the right with '0' to 8, which become one value from 0 to 255.
				string text = content.Substring(index, Math.Min(stride, contentLength - index)).PadRight(stride, '0');
				bytes[target] = CreateInt32(text);
				index += stride;
				target++;
			}
			return bytes;
		}
		/// <summary>
		/// Konvertuje daný text který obsahuje "binární" text, tj. znaky '0' a '1', na hodnotu int
		/// </summary>
		private int CreateInt32(string text)
		{
			// Reads most significant bit first. For example, "00000101" gives 5. Any character
			// other than '1', including a space, counts as 0.
			int result = 0;
			int len = text.Length;
			int index = len - 1;
			int mul = 1;
			while (index >= 0)
			{
				if (text[index] == '1') result += mul;
				mul = 2 * mul;
				index--;
			}
			return result;
		}
		/// <summary>
		/// Úložiště dat bufferu ve formě konstidního <see cref="String"/> objektu
		/// </summary>
		private string _BufferString;
		/// <summary>
		/// Úložiště dat bufferu ve formě modifikovatelného <see cref="StringBuilder"/> objektu
		/// </summary>
		private StringBuilder _BufferBuilder;
	}
}
