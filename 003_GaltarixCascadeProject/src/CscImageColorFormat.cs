/*
 * Colour formats, each a distinct power of two, so two can be OR-ed into a unique value: Gray8 |
 * RGB24 gives 4 | 16 = 20.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscImageColorFormat {
        
        CscImgColFormatBinary = 1,
        
        CscImgColFormatGray4 = 2,
        
        CscImgColFormatGray8 = 4,
        
        CscImgColFormatGray16 = 8,
        
        CscImgColFormatRGB24 = 16,
        
        CscImgColFormatYCBCR = 32,
    }
}
