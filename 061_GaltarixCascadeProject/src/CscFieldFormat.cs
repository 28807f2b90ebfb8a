namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>Enumeration of field formats.</summary>
    public enum CscFieldFormat
    {
        
        /// <summary>Unknown format.</summary>
        CscFieldFormatUnknown = 0,
        
        /// <summary>Date.</summary>
        CscFieldFormatDate = 1,
        
        /// <summary>Number (amount).</summary>
        CscFieldFormatAmount = 2,
        
        /// <summary>Numeric characters only.</summary>
        CscFieldFormatNumChars = 3,
        
        /// <summary>Alphabetic characters only.</summary>
        CscFieldFormatAlphaChars = 4,
        
        /// <summary>Alphanumeric characters only.</summary>
        CscFieldFormatAlphaNumChars = 5,
    }
}
