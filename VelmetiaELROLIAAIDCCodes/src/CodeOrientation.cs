/*
 * Rotation steps 0 to 3 fill the low two bits, and the MirrorX and MirrorY bits can be OR-ed onto
 * any of them.
 */
using System;

namespace Velmetia.ELROLIA.AIDCCodes
{
	[Flags]
	public enum CodeOrientation
	{
		Regular = 0,
		Rotate1 = 1,
		Rotate2 = 2,
		Rotate3 = 3,
		MirrorX = 4,
		MirrorY = 8
	}
}
