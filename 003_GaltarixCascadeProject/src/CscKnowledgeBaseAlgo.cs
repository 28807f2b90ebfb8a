namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// Selects the training algorithm passed to StartTraining.
    /// </summary>
    public enum CscKnowledgeBaseAlgo {
        
        CscKBAlgoGeneral = 0,
        
        CscKBAlgoSpecific = 1,
    }
}
