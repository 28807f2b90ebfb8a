/*
 * Planar layouts start at 1, contiguous then separate; the value 0 is unnamed.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscPlanarConfig
    {
        CscPlanarConfigContig = 1,
        CscPlanarConfigSeparate = 2
    }
}
