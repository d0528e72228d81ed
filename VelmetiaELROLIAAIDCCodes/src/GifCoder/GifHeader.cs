using System;
using System.Drawing;
using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
	/// <summary>
	/// Záhlaví <see cref="Gif"/> formátu
	/// </summary>
	public class GifHeader : GifItem
	{
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="gif"></param>
		public GifHeader(Gif gif) : base(gif) { }
		/// <summary>
		/// Vytvoří a načte Header
		/// </summary>
		/// <param name="gif"></param>
		/// <returns></returns>
		internal static GifHeader Create(Gif gif)
		{
			var header = new GifHeader(gif);
			header.Read();
			return header;
		}
		#region Načtená data
		/// <summary>
		/// Verze načtená ze souboru, nebo nastavená přes <see cref="Version"/>.
		/// </summary>
		private GifVersion _Version;
		/// <summary>
		/// Verze GIFu
		/// </summary>
		public GifVersion Version 
		{ 
			get { return this._Version; }
			set { ChangeVersionTo(value); }
		}
		/// <summary>
		/// Velikost obrazu
		/// </summary>
		public System.Drawing.Size Size
		{ get; set; }
		/// <summary>
		/// Obsahuje true, pokud globální paleta existuje.
		/// </summary>
		public bool HasGlobalColorTable
		{ get; set; }
		/// <summary>
		/// Barevné rozlišení, hodnota 0..7
		/// </summary>
		public int ColorResolution
		{ get; set; }
		/// <summary>
		/// Obsahuje true, pokud barvy v <see cref="Gif.GlobalPalette"/> jsou setříděny podle své důležitosti.
		/// </summary>
		public bool IsSorted
		{ get; set; }
		/// <summary>
		/// Hodnota v rozmezí 0..7, kde hodnota 0 znamená paletu o velikosti 2, index 1 znamená paletu 4, index 7 znamená paletu 256 barev.
		/// Počet barev vrací <see cref="GifHeader.GlobalPaletteColorCount"/> = 2^(<see cref="SizeOfGlobalColorTable"/>+1).
		/// </summary>
		public int SizeOfGlobalColorTable
		{ get; set; }
		/// <summary>
		/// Počet barev globální palety v rozmezí 2..256, = 2^(<see cref="SizeOfGlobalColorTable"/>+1).
		/// Pokud globální paleta neexistuje, vrací 0.
		/// </summary>
		public int GlobalPaletteColorCount
		{
			get 
			{
				// Example: SizeOfGlobalColorTable 0 gives 2 colours and 7 gives 256. Without a
				// global table, the count is 0.
				return (this.HasGlobalColorTable && this.SizeOfGlobalColorTable >= 0 && this.SizeOfGlobalColorTable < 8 ? 1 << (1 + this.SizeOfGlobalColorTable) : 0);
			}
		}
		/// <summary>
		/// Index v paletě udávající barvu pozadí.
		/// </summary>
		public int BackgroundColorIndex
		{ get; set; }
		/// <summary>
		/// Poměr šířky k výšce u jednoho pixelu
		/// </summary>
		public int PixelAspectRatio
		{ get; set; }
		#endregion
		/// <summary>
		/// Při změně verze z <see cref="GifVersion.Gif89a"/> na <see cref="GifVersion.Gif87a"/> zajistí snížení verze v celém souboru (<see cref="Gif.ReduceVersion()"/>).
		/// </summary>
		/// <param name="value"></param>
		private void ChangeVersionTo(GifVersion value)
		{
			// Only a change from Gif89a to Gif87a strips the frames, and the reduction runs before
			// the new version is stored. Raising the version only changes the label.
			if (this._Version == GifVersion.Gif89a && value == GifVersion.Gif87a)
				base.Gif.ReduceVersion();

			this._Version = value;
		}
		/// <summary>
		/// Metoda má za cíl testovat, zda je <paramref name="buffer"/> slibný.
		/// Vrací true, pokud v bufferu zbývá více než 25 bajtů a na pozici <see cref="GifBuffer.Offset"/> je GIF87a nebo GIF89a.
		/// </summary>
		/// <param name="buffer"></param>
		/// <returns></returns>
		internal static bool Match(GifBuffer buffer)
		{
			return (buffer.Remaining > 25 &&			// Headre má 13 bajtů + 13 palleta a něco navíc
					(buffer.Match("GIF87a") ||
					 buffer.Match("GIF89a")));
		}
		/// <summary>
		/// Metoda provede načtení dat z <see cref="GifItem.Buffer"/> od <see cref="GifBuffer.Offset"/>.
		/// </summary>
		internal override void Read()
		{
			// The field is set directly, not through Version, so loading never triggers
			// Gif.ReduceVersion, which needs a frame list that has not been read yet.
			this._Version = GifVersion.None;
			if (!Match(this.Buffer))
				throw new InvalidDataException("Can not read Header of GIF file, data are wrong.");

			string version = this.Buffer.GetString(6);							// GIF87a or GIF89a
			// Match accepts only GIF87a or GIF89a, so anything that is not GIF87a is Gif89a.
			this._Version = (version == "GIF87a" ? GifVersion.Gif87a : GifVersion.Gif89a);

			// The fields are read in file order and take 13 bytes in all: 6 signature, 2 width, 2
			// height, 1 packed, 1 background index, 1 aspect ratio.
			int width = this.Buffer.GetInt(2);									// Logical Screen Descriptor width 
			int height = this.Buffer.GetInt(2);									// Logical Screen Descriptor height
			this.Size = new Size(width, height);

			// Example: 0xF7 gives a global table, colour resolution 7, not sorted, and size 7,
			// which is 256 colours.
			int pack = this.Buffer.GetInt(1);									// Logical Screen Descriptor packed fields
			this.HasGlobalColorTable =      ((pack & 0b10000000) != 0);
			this.ColorResolution =          ((pack & 0b01110000) >> 4);
			this.IsSorted =                 ((pack & 0b00001000) != 0);
			this.SizeOfGlobalColorTable =   ((pack & 0b00000111));

			this.BackgroundColorIndex = this.Buffer.GetInt(1);					// Logical Screen Descriptor backColorIndex 
			this.PixelAspectRatio = this.Buffer.GetInt(1);						// Logical Screen Descriptor pixelAspectRatio
		}
		/// <summary>
		/// Zapíše svoje data do daného streamu
		/// </summary>
		/// <param name="stream"></param>
		internal override void Write(Stream stream)
		{
			ToStream(stream, (this.Version == GifVersion.Gif87a ? "GIF87a" : (this.Version == GifVersion.Gif89a ? "GIF89a" : "")));
			ToStream(stream, this.Size.Width, 2);
			ToStream(stream, this.Size.Height, 2);

			// Each field is masked to its own bits, so an out-of-range value cannot spill into a
			// neighbour; ColorResolution 9, for example, is written as 1.
			int pack = (this.HasGlobalColorTable ? 0b10000000 : 0)
				  	  + (this.ColorResolution << 4 & 0b01110000)
					  + (this.IsSorted ? 0b00001000 : 0)
					  + (this.SizeOfGlobalColorTable  & 0b00000111);

			ToStream(stream, pack, 1);
			ToStream(stream, this.BackgroundColorIndex, 1);
			ToStream(stream, this.PixelAspectRatio, 1);
		}
	}
}
