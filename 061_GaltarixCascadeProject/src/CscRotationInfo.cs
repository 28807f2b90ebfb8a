/*
 * Names four image rotations with the integer values 0 through 3.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscRotationInfo
    {
        CscImgRotation0 = 0,
        CscImgRotation180 = 3,
        CscImgRotation90Left = 2,
        CscImgRotation90Right = 1
    }
}
