namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>Enumeration of extraction field types.</summary>
    public enum CscExtractionFieldType
    {
        
        /// <summary>
        /// Values mirror the native type library; Empty is zero, so an unset value reads as Empty.
        /// </summary>
        CscFieldTypeEmpty = 0,
        
        CscFieldTypeSimpleField = 1,
        
        CscFieldTypeFieldGroup = 2,
        
        CscFieldTypeTable = 3,
    }
}
