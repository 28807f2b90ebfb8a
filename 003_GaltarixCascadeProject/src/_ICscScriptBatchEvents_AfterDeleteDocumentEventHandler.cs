/*
 * Handler signature matching AfterDeleteDocument (DispId 12), which passes the parent folder and
 * the deleted document's index rather than the document.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeleteDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedDocumentIndex);
}
