/*
 * Knowledge-base training algorithms; four names share 0 and three share 1, so value comparisons
 * treat each group as one.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscKnowledgeBaseAlgo {
        
        CscKBAlgoGeneral = 0,
        
        CscKBAlgoSpecific = 1,
        // Further names that callers use.
        GeneralTraining = CscKBAlgoGeneral,
        SpecificTraining = CscKBAlgoSpecific,
        CSC_KBA_GENERAL = CscKBAlgoGeneral,
        CSC_KBA_SPECIFIC = CscKBAlgoSpecific,
        cscKnowledgeBaseAlgoStatistical = CscKBAlgoGeneral,
        /// <summary>
        /// Values 3 and 4 stand alone, each with a single name.
        /// </summary>
        CKBA_FOX4 = 3,
        CKBA_FOX5 = 4
    }
}
