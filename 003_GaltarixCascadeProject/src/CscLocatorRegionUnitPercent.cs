/*
 * Bit values for the region measures Left, Top, Width and Height: each of 1, 2, 4 and 8 is a
 * single bit, so Left with Width combines to 5, and All is 255, covering every bit of the low
 * byte.
 */
namespace Galtarix.Cascade.Project {
    public enum CscLocatorRegionUnitPercent
    {
        
        CscLocRegionUnitPercentNone = 0,
        
        CscLocRegionUnitPercentLeft = 1,
        
        CscLocRegionUnitPercentTop = 2,
        
        CscLocRegionUnitPercentWidth = 4,
        
        CscLocRegionUnitPercentHeight = 8,
        
        CscLocRegionUnitPercentAll = 255,
    }
}
