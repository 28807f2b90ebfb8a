/*
 * Image rotations numbered 0 to 3, starting with no rotation.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscRotationInfo: int
	{
		CscImgRotation0 = 0,
		CscImgRotation90Right,
		CscImgRotation90Left,
		CscImgRotation180
	}
}
