using System;
using System.IO;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
	/// <summary>
	/// Instance barevné palety <see cref="GifPalette"/>. V souboru Gif je globální paleta v <see cref="Gif"/>, a lokální v <see cref="GifFrame"/>.
	/// </summary>
	public class GifPalette : GifItem
	{
		#region Konstruktor a načítaná data
		private int _ColorCount;
		private System.Drawing.Color[] _ColorTable;
		/// <summary>
		/// Konstruktor pro daný předpokládaný počet barev.
		/// Barvy jsou v <see cref="Gif.Buffer"/> uloženy po 3 bajtech = 1 <see cref="System.Drawing.Color"/>.
		/// </summary>
		public GifPalette(Gif gif, int colorCount) : base(gif)
		{
			this._ColorCount = colorCount;
			this._ColorTable = null;		// Barevnou tabulku načteme až na požádání v prvním přístupu na ColorTable
		}
		/// <summary>
		/// Vytvoří a načte Palette z daného <see cref="Gif"/> pro daný počet barev <paramref name="colorCount"/>.
		/// </summary>
		internal static GifPalette Create(Gif gif, int colorCount)
		{
			var palette = new GifPalette(gif, colorCount);
			palette.Read();
			return palette;
		}
		/// <summary>
		/// Počet barev <see cref="ColorTable"/>.
		/// </summary>
		public int ColorCount { get { return this._ColorCount; } }
		/// <summary>
		/// Definuje množinu barev, kdy její první (0) prvek je označován jako "Barva s Index 0".
		/// </summary>
		public System.Drawing.Color[] ColorTable 
		{
			get 
			{
				if (this._ColorTable == null)
					_ReadColorTable();
				return this._ColorTable;
			}
		}
		#endregion
		/// <summary>
		/// Metoda má za cíl testovat, zda je <see cref="GifBuffer"/> slibný.
		/// Vrací true, pokud v bufferu zbývají nějaká data.
		/// </summary>
		internal static bool Match(GifBuffer buffer)
		{
			return (buffer.Remaining > 0);
		}
		/// <summary>
		/// Metoda má za cíl testovat, zda je <paramref name="buffer"/> slibný.
		/// Vrací true, pokud v <paramref name="buffer"/> zbývá více dat, než je délka palety pro daný počet barev.
		/// </summary>
		internal static bool Match(GifBuffer buffer, int colorCount)
		{
			// A palette takes 3 bytes per colour, e.g. 768 bytes for 256 colours. The strict
			// comparison also requires at least one byte after it.
			int delkaPalety = 3 * colorCount;
			return (buffer.Remaining > delkaPalety);
		}
		/// <summary>
		/// Metoda provede načtení dat z <see cref="GifItem.Buffer"/> od <see cref="GifBuffer.Offset"/>, 
		/// ale ne načtení barev do <see cref="ColorTable"/>, to proběhne až na požádání.
		/// </summary>
		internal override void Read()
		{
			if (this.ColorCount <= 0)
				throw new InvalidDataException("Can not read Palette of GIF file, palette is empty.");

			int count = 3 * this.ColorCount;

			// obsahuje Buffer dostatečný počet dat pro načtení barvy?
			if (this.Buffer.Remaining < count)
				throw new InvalidDataException("Can not read Palette of GIF file, data are wrong.");

			this.FixToBuffer();		// Aktuální pozice jako Offset
			this.Buffer.Skip(count);// Buffer se posune o potřebný počet tak, aby jeho Remaining byl o tuto délku zkrácen

			this.StoreOriginalLength();
		}
		/// <summary>
		/// Zapíše svoje data do daného streamu
		/// </summary>
		/// <param name="stream"></param>
		internal override void Write(Stream stream)
		{
			int colorCount = this._ColorCount;
			// If ColorTable was never read, the original bytes are copied unchanged. Once it has
			// been read, its colours are written instead, so changes made to its entries are
			// saved.
			if (this._ColorTable == null)
			{
				// Zapíšu data palety uložená v bufferu:
				using (this.BufferLocalScope())
				{
					this.Buffer.ToStream(stream, 3 * colorCount);
				}
			}
			else
			{
				// Zapíšu barvy z načtené tabulky barev
				var colorTable = this.ColorTable;
				for (int i = 0; i < colorCount; i++)
					this.ToStream(stream, colorTable[i]);
			}
		}
		#region Privátní despatch metody
		/// <summary>
		/// Načtení aktivní palety <see cref="ColorTable"/>
		/// </summary>
		private void _ReadColorTable()
		{
			int colorCount = this._ColorCount;
			// The array is assigned before the loop, so the ColorTable getter used inside it sees
			// a non-null table and does not start another read.
			this._ColorTable = new System.Drawing.Color[colorCount];
			using (this.BufferLocalScope())
			{
				for (int i = 0; i < colorCount; i++)
					this.ColorTable[i] = this.Buffer.GetColor();
			}
		}
		#endregion
	}
}
