using System;
using System.Collections.Generic;
using System.IO;
using System.Drawing;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
	/// <summary>
	/// Jedna celá instance zdrojového Gif formátu, načtená z bufferu
	/// </summary>
	public class Gif
	{
		#region Konstruktor a data

		private Gif()
		{
			this.Header = null;
			this.GlobalPalette = null;
			this.FrameList = null;
		}
		internal GifBuffer Buffer { get; private set; }
		/// <summary>
		/// Cesta k souboru na disku.
		/// Zdroj dat.
		/// </summary>
		public string FileName { get; private set; }
		/// <summary>
		/// Čas načtení v sekundách
		/// </summary>
		public decimal ReadTime { get; private set; }
		/// <summary>
		/// Záhlaví
		/// </summary>
		public GifHeader Header { get; private set; }
		/// <summary>
		/// Globální paleta
		/// </summary>
		public GifPalette GlobalPalette { get; private set; }
		/// <summary>
		/// Jednotlivé snímky
		/// </summary>
		public List<GifFrame> FrameList { get; private set; }
		/// <summary>
		/// Závěrečný trailer, konec souboru, nemusí být.
		/// </summary>
		public GifTrailer Trailer { get; private set; }
		#endregion
		#region Statické načítání dat
		/// <summary>
		/// Vrátí instanci dat <see cref="Gif"/> ze souboru daného jména.
		/// </summary>
		/// <param name="fileName"></param>
		/// <returns></returns>
		public static Gif Create(string fileName)
		{
			System.Diagnostics.Stopwatch timer = System.Diagnostics.Stopwatch.StartNew();
			var buffer = new GifBuffer(fileName);
			var gif = Create(buffer, fileName);
			if (gif != null)
				gif.ReadTime = (decimal)timer.ElapsedTicks / (decimal)System.Diagnostics.Stopwatch.Frequency;
			return gif;
		}
		/// <summary>
		/// Vrací instanci dat <see cref="Gif"/> ze streamu.
		/// </summary>
		/// <param name="stream"></param>
		/// <returns></returns>
		public static Gif Create(System.IO.Stream stream)
		{
			System.Diagnostics.Stopwatch timer = System.Diagnostics.Stopwatch.StartNew();
			var buffer = new GifBuffer(stream);
			var gif = Create(buffer, null);
			if (gif != null)
				gif.ReadTime = (decimal)timer.ElapsedTicks / (decimal)System.Diagnostics.Stopwatch.Frequency;
			return gif;
		}
		/// <summary>
		/// Vrátí instanci dat <see cref="Gif"/> z daného <see cref="GifBuffer"/>.
		/// </summary>
		/// <param name="buffer"></param>
		/// <param name="fileName"></param>
		/// <returns></returns>
		internal static Gif Create(GifBuffer buffer, string fileName)
		{
			// Data without a GIF header give null instead of an exception. Read checks again and
			// throws if it is reached with such data.
			if (!GifHeader.Match(buffer))
				return null;

			var gif = new Gif();
			if (fileName != null)
				gif.FileName = fileName;
			gif.Read(buffer);
			return gif;
		}
		#endregion
		#region Read a Write
		/// <summary>
		/// Načte data z daného bufferu do paměti
		/// </summary>
		/// <param name="buffer"></param>
		private void Read(GifBuffer buffer)
		{
			this.Buffer = buffer;

			// Začneme čtením globální konfiguraci
			if (!GifHeader.Match(this.Buffer))
				throw new System.IO.InvalidDataException("Can not read content of GIF file, data are wrong.");

			// The header is read while FrameList is still null, which is why GifHeader.Read sets
			// the version without the Version setter.
			this.Header = GifHeader.Create(this);
			if (this.Header.GlobalPaletteColorCount > 0)
			{
				// The global palette is read only when more than its 3 * count bytes remain;
				// otherwise GlobalPalette stays null.
				if (GifPalette.Match(this.Buffer, this.Header.GlobalPaletteColorCount))
					this.GlobalPalette = GifPalette.Create(this, this.Header.GlobalPaletteColorCount);
			}

			// Poté projíždíme data obsahující jednotlivé snímky
			this.FrameList = new List<GifFrame>();
			// Frames are read until a trailer or an unrecognised block. Such a block ends reading
			// without an error, and the bytes after it are not kept.
			while(this.Buffer.HasData)
			{
				if (GifFrame.Match(this.Buffer))
					this.FrameList.Add(GifFrame.Create(this));

				else if (GifTrailer.Match(this.Buffer))
				{
					this.Trailer = GifTrailer.Create(this);
					// Nothing after the trailer is read.
					break;
				}

				else
					break;
			}
		}
		/// <summary>
		/// Uloží celý obsah do souboru daného jména
		/// </summary>
		/// <param name="fileName"></param>
		public void Write(string fileName)
		{
			// FileMode.Create truncates an existing file.
			using (System.IO.Stream stream = System.IO.File.Open(fileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite))
			{
				Write(stream);
				stream.Close();
			}
		}
		/// <summary>
		/// Zapíše celý obsah do daného streamu
		/// </summary>
		/// <param name="stream"></param>
		public void Write(System.IO.Stream stream)
		{
			// Parts are written in the order they were read: header, global palette, frames,
			// trailer.
			this.Header.Write(stream);

			if (this.Header.GlobalPaletteColorCount > 0)
				this.GlobalPalette.Write(stream);

			foreach (var frame in this.FrameList)
				frame.Write(stream);

			// A source without a trailer is written without one.
			if (this.Trailer != null)
				this.Trailer.Write(stream);
		}
		#endregion
		#region Facades for Header - načítání a fíldy
		/// <summary>
		/// Verze do kódu
		/// </summary>
		public GifVersion Version { get { return this.Header.Version; } set { this.Header.Version = value; } }
		/// <summary>
		/// Velikost
		/// </summary>
		public Size Size { get { return this.Header.Size; } set { this.Header.Size = value; } }
		/// <summary>
		/// Globálně předepsaný počet barev (index vždy začíná od 0 do hodnoty <see cref="GlobalPaletteColorCount"/> -1)
		/// </summary>
		public int GlobalPaletteColorCount { get { return this.Header.GlobalPaletteColorCount; } }
		/// <summary>
		/// Index pozadí na použité paletě
		/// </summary>
		public int BackgroundColorIndex { get { return this.Header.BackgroundColorIndex; } set { this.Header.BackgroundColorIndex = value; } }
		#endregion
		#region Transformace
		/// <summary>
		/// Sníží verzi na Gif87a
		/// </summary>
		public void ReduceVersion()
		{
			// Only the frames change here. The header version is set through GifHeader.Version,
			// which calls this method when lowering it.
			foreach (var frame in this.FrameList)
				frame.ReduceVersion();
		}
		/// <summary>
		/// Nastaví background color na tu, která má v paletě nejvyšší jasovou složku.
		/// </summary>
		public void SetBackgroundColorToLightest()
		{
			// Without a global palette, the background index stays unchanged.
			int bestColor = this.BackgroundColorIndex;

			if (this.GlobalPalette != null)
			{
				// The limit starts at 0 and the comparison is strict. So the first of several
				// equally bright colours wins, and a palette of only black colours gives index 0.
				float luminosityLimit = 0f;
				int lightestIndex = 0;
				var palette = this.GlobalPalette;
				int count = palette.ColorCount;
				for (int i = 0; i < count; i++)
				{
					float luminosity = GetColorLuminosity(palette.ColorTable[i]);
					if (luminosity > luminosityLimit)
					{
						luminosityLimit = luminosity;
						lightestIndex = i;
					}
				}
				bestColor = lightestIndex;
			}

			this.BackgroundColorIndex = bestColor;
		}
		/// <summary>
		/// Vrací černou barvu, pokud je daná barva světlá, a bílou barvu pokud je tmavá.
		/// </summary>
		/// <param name="color"></param>
		/// <returns></returns>
		public static System.Drawing.Color GetContrastColor(System.Drawing.Color color)
		{
			var luminosity = GetColorLuminosity(color);
			// Example: pure green gives 357 / 790.5 = 0.45, so Black; pure red gives 255 / 790.5 =
			// 0.32, so White.
			return (luminosity >= 0.4f) ? System.Drawing.Color.Black : System.Drawing.Color.White;
		}
		/// <summary>
		/// Vrací relativní jas barvy v rozsahu 0..1 (vážený součet složek R, G, B)
		/// </summary>
		/// <param name="color"></param>
		/// <returns></returns>
		public static float GetColorLuminosity(System.Drawing.Color color)
		{
			float luminosity = (1.0f * color.R) + (1.4f * color.G) + (0.7f * color.B);
			// The divisor is 255 times the sum of the weights, 790.5, so white gives 1 and black
			// gives 0.
			return luminosity / (255f * (1f + 1.4f + 0.7f));
		}
		#endregion
	}
}
