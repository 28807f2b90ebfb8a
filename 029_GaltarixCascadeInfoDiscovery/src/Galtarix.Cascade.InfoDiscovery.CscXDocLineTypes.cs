/*
 * Line styles 0 to 3: normal, dotted, slashed and double slashed.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocLineTypes
    {
        CscXDocLineTypeNormal = 0,
        CscXDocLineTypeDotted = 1,
        CscXDocLineTypeSlashed = 2,
        CscXDocLineTypeDoubleSlashed = 3
    }
}
