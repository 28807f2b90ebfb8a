/*
 * Recognition and page rotation codes of the forms library.
 */
namespace Galtarix.Memphis.Forms {
    
    /// <summary>
    /// Both recognition enums start at 1, so zero matches no named member.
    /// </summary>
    public enum MpsRecogSubtype {
        
        MpsRecogSubtypeOcr = 1,
        
        MpsRecogSubtypeOmr = 2,
    }
    
    public enum MpsRecogType {
        
        MpsRecogTypePage = 1,
        
        MpsRecogTypeZone = 2,
    }
    
    public enum MpsRotationType {
        
        MpsRTNoRotation = 0,

        MpsRTClockwise = 1,

        MpsRTCounterclockwise = 2,

        MpsRTUpsidedown = 3,

        MpsRTUnknown = 4,
    }
}
