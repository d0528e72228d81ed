/*
 * Two GIF versions, 87a and 89a, with None as the zero default.
 */
namespace Velmetia.ELROLIA.AIDCCodes.GifCoder
{
	public enum GifVersion
	{
		None,
		Gif87a,
		Gif89a
	}
}
