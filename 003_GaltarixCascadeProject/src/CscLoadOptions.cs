namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// Bit flags combined with OR; for example, 1 | 2 = 3 loads both the classifier and the
    /// locator. All = -1 sets every bit, including ones not named here.
    /// </summary>
    public enum CscLoadOptions {
        
        CscLoadOptionsBase = 0,
        
        CscLoadOptionsWithClassifer = 1,
        
        CscLoadOptionsWithLocator = 2,
        
        CscLoadRecogProfilesPage = 4,
        
        CscLoadRecogProfilesZone = 8,
        
        CscLoadImageCleanupProfiles = 16,
        
        CscLoadOptionsWithScriptLocator = 32,
        
        CscLoadOptionsWithKnowledgeBases = 64,
        
        CscLoadOptionsAll = -1,
    }
}
