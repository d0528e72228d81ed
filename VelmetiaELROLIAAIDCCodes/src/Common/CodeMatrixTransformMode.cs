/*
 * Two internal matrix transform choices, with None as the zero default.
 */
namespace Velmetia.ELROLIA.AIDCCodes.Common
{
	internal enum CodeMatrixTransformMode
	{
		None,
		SwapXY
	}
}
