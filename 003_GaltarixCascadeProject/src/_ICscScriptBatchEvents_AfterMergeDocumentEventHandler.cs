/*
 * Handler signature matching AfterMergeDocument (DispId 6), which passes the merged document and
 * an index named MergedPageIndex.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMergeDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pMergedXDocInfo, int MergedPageIndex);
}
