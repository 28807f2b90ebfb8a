/*
 * Two cell template kinds: normal is 0 and anchor is 1.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscCellTemplateKind
    {
        CscCTTNormal = 0,
        CscCCTTAnchor
    }
}
