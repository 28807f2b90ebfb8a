/*
 * Rotation types 0 to 3, with unknown placed at 4 after upside-down.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocRotationTypeEnum
    {
        Csc_RT_NoRotation = 0,
        Csc_RT_Clockwise = 1,
        Csc_RT_Counterclockwise = 2,
        Csc_RT_Upsidedown = 3,
        Csc_RT_Unknown = 4
    }
}
