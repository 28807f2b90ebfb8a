/*
 * Result type markers, each a single bit from 1 to 16384, so several can be ORed into one value
 * and tested with a mask; Unknown is 0, meaning no bit is set.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscResultType
    {
        CscResultTypeUnknown = 0,
        CscResultTypeFinalResult = 1,
        CscResultTypeWeighted = 2,
        CscResultTypeLocalNo = 4,
        CscResultTypeLocalYes = 8,
        CscResultTypeLocalValid = 16,
        CscResultTypeRedirected = 32,
        CscResultTypeDefault = 64,
        CscResultTypePropagatedNo = 128,
        CscResultTypeSubtree = 256,
        CscResultTypeParentRepChilds = 512,
        CscResultTypeChildOverrulesParent = 1024,
        CscResultTypeReclassification = 2048,
        CscResultTypeFirstPage = 4096,
        CscResultTypeMiddlePage = 8192,
        CscResultTypeLastPage = 16384
    }
}
