/*
 * Image rotations 0 to 3: none, 90 degrees right, 90 degrees left, and 180.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscRotationInfo
    {
        CscImgRotation0 = 0,
        CscImgRotation90Right = 1,
        CscImgRotation90Left = 2,
        CscImgRotation180 = 3
    }
}
