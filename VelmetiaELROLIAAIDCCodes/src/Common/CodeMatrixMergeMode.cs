/*
 * Three internal matrix merge choices; None is zero, the enum's default value.
 */
namespace Velmetia.ELROLIA.AIDCCodes.Common
{
	internal enum CodeMatrixMergeMode
	{
		None,
		Override,
		SetIfEmpty
	}
}
