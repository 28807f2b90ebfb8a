/*
 * Enumerates anchor shapes from 0 (none) to 13 in sequence; text stands apart at an explicit 50,
 * so 14 through 49 are unused.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscAnchorType
    {
        CscATNone = 0,
        CscATHorizontalLine,
        CscATVerticalLine,
        CscATCornerUpperLeft,
        CscATCornerLowerLeft,
        CscATCornerUpperRight,
        CscATCornerLowerRight,
        CscATCross,
        CscATTLeft,
        CscATTUpper,
        CscATTLower,
        CscATTRight,
        CscATBox,
        CscATBlob,
        CscATText = 50
    }
}
