namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// Picks which pages layout classification runs on; 2 means none.
    /// </summary>
    public enum CscLayoutClassificatonType {
        
        CscLayoutClsOnlyFirstPage = 0,
        
        CscLayoutClsEachPage = 1,
        
        CscLayoutClsNoPage = 2,
    }
}
