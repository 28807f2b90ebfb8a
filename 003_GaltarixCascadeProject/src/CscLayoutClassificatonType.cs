/*
 * Layout classification modes; a default field is 0, CscLayoutClsOnlyFirstPage, four aliases share
 * CscLayoutClsNoPage's value 2, and 3 and 4 have one name each.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscLayoutClassificatonType {
        
        CscLayoutClsOnlyFirstPage = 0,
        
        CscLayoutClsEachPage = 1,
        
        CscLayoutClsNoPage = 2,
        // Further names that callers use.
        oclltNone = CscLayoutClsNoPage,
        ClsLayoutClassificatonNone = CscLayoutClsNoPage,
        DocMinerLayoutClassificatonType_None = CscLayoutClsNoPage,
        NoLayout = CscLayoutClsNoPage,
        LCL_SelfTrained = 3,
        csLayoutClassificationTypeAllRegions = 4
    }
}
