namespace Galtarix.Cascade.Project
{
    
    
    /// <summary>Enumeration of the document separation types.</summary>
    public enum CscDocSeparationType
    {
        
        /// <summary>
        /// Values are fixed by the native type library and must not be renumbered.
        /// </summary>
        CscDocSepTypeFirstPage = 0,
        
        CscDocSepTypeMiddlePage = 1,
        
        CscDocSepTypeLastPage = 2,
        
        CscDocSepTypeIgnore = 3,
        // Further names that callers use.
        CscDSAll = 4,
        // Further names that callers use.
        CscDSFirstPage = CscDocSepTypeFirstPage,
        CscDSLastPage = CscDocSepTypeLastPage,
        CscDSSinglePages = 5
    }
}
