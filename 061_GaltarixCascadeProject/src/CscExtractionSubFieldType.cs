namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>Enumeration of extraction subfield types.</summary>
    public enum CscExtractionSubFieldType
    {
        
        /// <summary>
        /// Shares numbering with CscExtractionFieldType, so it leaves out 0 and 2.
        /// </summary>
        CscSubFieldTypeSimpleField = 1,
        
        CscSubFieldTypeTable = 3,
    }
}
