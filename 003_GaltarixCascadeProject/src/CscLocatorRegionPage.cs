/*
 * Page selection values are bit-like: FirstLast is 5, the OR of First (1) and Last (4), and All is
 * 255, which sets every bit of the low byte.
 */
namespace Galtarix.Cascade.Project {
    public enum CscLocatorRegionPage
    {
        
        CscLocRegionPageNone = 0,
        
        CscLocRegionPageFirst = 1,
        
        CscLocRegionPageMiddle = 2,
        
        CscLocRegionPageLast = 4,
        
        CscLocRegionPageFirstLast = 5,
        
        CscLocRegionPageAll = 255,
    }
}
