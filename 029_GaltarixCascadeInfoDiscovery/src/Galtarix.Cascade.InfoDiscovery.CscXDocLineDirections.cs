/*
 * Line direction: horizontal is 0 and vertical is 1.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocLineDirections
    {
        CscXDocLineDirectionHorizontal = 0,
        CscXDocLineDirectionVertical = 1
    }
}
