/*
 * Path segment kinds, with None at zero, then ten kinds ending with Close.
 */
namespace Velmetia.ELROLIA.AIDCCodes.Common.VectorImage
{
	public enum SvgPathSegmentType
	{
		None,
		MoveTo,
		LineTo,
		HorizontalLineTo,
		VerticalLineTo,
		BezierCubicCurveTo,
		SmoothCubicCurveTo,
		BezierQudraticCurveTo,
		SmoothQudraticCurveTo,
		EllipticArcTo,
		Close
	}
}
