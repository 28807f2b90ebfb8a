/*
 * Five interactive modes valued 0 to 4, so a default-initialized field reads as CscIMNone.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscInteractiveMode {
        
        CscIMNone = 0,
        
        CscIMValidation = 1,
        
        CscIMVerification = 2,
        
        CscIMCorrection = 3,
        
        CscIMDocumentReview = 4,
    }
}
