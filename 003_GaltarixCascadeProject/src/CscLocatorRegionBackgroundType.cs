/*
 * Lists the two background accessibility values that CscLocatorRegionsClass accepts in
 * SetBackgroundAccessibility and returns from GetBackgroundAccessibility.
 */
namespace Galtarix.Cascade.Project {
    public enum CscLocatorRegionBackgroundType
    {
        
        CscLocRegionBackgroundAllow = 0,
        
        CscLocRegionBackgroundDeny = 1,
    }
}
