/*
 * Vector items expose their content only through a read-only Text string.
 */
namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
	public interface ISvgItem
	{
		string Text { get; }
	}
}
