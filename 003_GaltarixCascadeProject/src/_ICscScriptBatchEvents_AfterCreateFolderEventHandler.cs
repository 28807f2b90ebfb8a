/*
 * Handler signature matching AfterCreateFolder (DispId 24), which passes the newly created folder
 * as a COM interface.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterCreateFolderEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pNewXFolder);
}
