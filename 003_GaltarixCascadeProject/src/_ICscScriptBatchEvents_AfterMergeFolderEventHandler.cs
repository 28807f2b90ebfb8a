/*
 * Handler signature matching AfterMergeFolder (DispId 8), which passes the merged folder and an
 * index named MergedDocumentIndex.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMergeFolderEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pMergedXFolder, int MergedDocumentIndex);
}
