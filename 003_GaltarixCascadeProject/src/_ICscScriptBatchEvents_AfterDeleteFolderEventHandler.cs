/*
 * Handler signature matching AfterDeleteFolder (DispId 14), which passes the parent folder and the
 * deleted folder's index rather than the folder.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeleteFolderEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedFolderIndex);
}
