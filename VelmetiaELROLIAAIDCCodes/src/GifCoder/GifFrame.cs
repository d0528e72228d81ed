using System;
using System.Collections.Generic;
using System.IO;

using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
	/// <summary>
	/// Jeden celý obrázek
	/// </summary>
	public class GifFrame : GifItem
	{
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="gif"></param>
		public GifFrame(Gif gif) : base(gif) { }
		/// <summary>
		/// Vytvoří frame
		/// </summary>
		/// <param name="gif"></param>
		/// <returns></returns>
		internal static GifFrame Create(Gif gif)
		{
			var frame = new GifFrame(gif);
			frame.Read();
			return frame;
		}
		#region Data
		/// <summary>
		/// Jednotlivé prvky frame
		/// </summary>
		public List<GifItem> FrameItems { get; private set; }
		/// <summary>
		/// Common
		/// </summary>
		public GifGraphicControlExtension GraphicControlExtension { get; private set; }
		/// <summary>
		/// Image
		/// </summary>
		public GifImageDescriptor ImageDescriptor { get; private set; }
		/// <summary>
		/// Locální paleta do tohoto snímku
		/// </summary>
		public GifPalette LocalPalette { get; private set; }
		/// <summary>
		/// Body
		/// </summary>
		public GifPixelArray PixelArray { get; private set; }
		#endregion
		#region Methody
		/// <summary>
		/// Sníží verzi Gifu na Gif87a, pokud to jde.
		/// Z <see cref="FrameItems"/> jsou odebrány prvky <see cref="GifGraphicControlExtension"/> a <see cref="GifImageComment"/>.
		/// </summary>
		internal void ReduceVersion()
		{
			for (int i = 0; i < this.FrameItems.Count; i++)
			{
				var item = this.FrameItems[i];

				bool cancel = false;
				// Removing the extension also clears the GraphicControlExtension property, so the
				// frame keeps no reference to an item it no longer writes.
				if (item is GifGraphicControlExtension)
				{
					this.GraphicControlExtension = null;
					cancel = true;
				}
				else if (item is GifGraphicControlExtension || item is GifImageComment)
				{
					cancel = true;
				}

				if (cancel)
				{
					this.FrameItems.RemoveAt(i);
					i--;        // Tato položka je odebrána, na jejím indexu je nyní další prvek
				}
			}
		}
		/// <summary>
		/// Metoda má za cíl testovat, zda je <paramref name="buffer"/> slibný.
		/// Vrací true, pokud v bufferu zbývá alespoň 8 bajtů a na pozici <see cref="GifBuffer.Offset"/> začíná <see cref="GifGraphicControlExtension"/> nebo <see cref="GifImageDescriptor"/>.
		/// </summary>
		/// <param name="buffer"></param>
		/// <returns></returns>
		internal static bool Match(GifBuffer buffer)
		{
			// Fewer than 8 remaining bytes are never taken as a frame.
			if (buffer.Remaining < 8)
				return false;

			// Na této pozici je GraphicControlExtension ?
			if (GifGraphicControlExtension.Match(buffer))
				return true;

			// Na této pozici je zahájení popisu snímku ? = Není nutno dál ničím testovat
			if (GifImageDescriptor.Match(buffer))
				return true;

			return false;
		}
		/// <summary>
		/// Metoda provede načtení dat z <see cref="GifItem.Buffer"/> od <see cref="GifBuffer.Offset"/>.
		/// </summary>
		internal override void Read()
		{
			this.FrameItems = new List<GifItem>();
			this.GraphicControlExtension = null;
			this.ImageDescriptor = null;
			this.LocalPalette = null;
			this.PixelArray = null;
			while (this.Buffer.HasData)
			{
				bool itemRead = false;
				// An extension and comments may come before the image descriptor, and each pass of
				// the loop reads each of them at most once.
				if (GifGraphicControlExtension.Match(this.Buffer))
				{
					// A second extension in the same frame is treated as corrupt data.
					if (this.GraphicControlExtension != null) throw new InvalidDataException("Can not read content of GIF file, frame contain two GraphicControlExtension.");
					this.GraphicControlExtension = GifGraphicControlExtension.Create(this);
					this.FrameItems.Add(this.GraphicControlExtension);
					itemRead = true;
				}

				// Na této pozici je zahájení komentáře ? = Není nutno dál ničím testovat
				if (GifImageComment.Match(this.Buffer))
				{
					var comment = GifImageComment.Create(this);
					this.FrameItems.Add(comment);
					itemRead = true;
				}

				// Na této pozici je zahájení popisu snímku ? = Není nutno dál ničím testovat
				if (GifImageDescriptor.Match(this.Buffer))
				{
					if (this.ImageDescriptor != null) throw new InvalidDataException("Can not read content of GIF file, frame contain two ImageDescriptor.");
					// The image descriptor ends the frame. Its local palette and pixel data follow
					// directly, and the loop breaks afterwards.
					this.ImageDescriptor = GifImageDescriptor.Create(this);
					this.FrameItems.Add(this.ImageDescriptor);

					// Na této pozici je zahájení lokální palety ?
					if (this.ImageDescriptor.LocalPaletteColorCount > 0 && GifPalette.Match(this.Buffer, this.ImageDescriptor.LocalPaletteColorCount))
					{
						if (this.LocalPalette != null) throw new InvalidDataException("Can not read content of GIF file, frame contain two LocalPalette.");
						// A local palette is read only when more than its 3 * count bytes remain.
						// Like the global one, it is created on the owning Gif.
						this.LocalPalette = GifPalette.Create(base.Gif, this.ImageDescriptor.LocalPaletteColorCount);
						this.FrameItems.Add(this.LocalPalette);
					}

					// Na této pozici jsou data pixelů:
					if (GifPixelArray.Match(this.Buffer))
					{
						if (this.PixelArray != null) throw new InvalidDataException("Can not read content of GIF file, frame contain two PixelArray.");
						this.PixelArray = GifPixelArray.Create(this);
						this.FrameItems.Add(this.PixelArray);
					}

					// Snímek je načten.
					break;
				}

				// A pass that recognises nothing stops reading. The buffer did not advance, so the
				// loop would otherwise never end.
				if (!itemRead)
					break;
			}
		}
		/// <summary>
		/// Zapíše svoje data do daného streamu
		/// </summary>
		/// <param name="stream"></param>
		internal override void Write(Stream stream)
		{
			// Only FrameItems are written, in read order, so items removed by ReduceVersion are
			// left out of the output.
			foreach (var item in this.FrameItems)
				item.Write(stream);
		}
		#endregion
	}
}
