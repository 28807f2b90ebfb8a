/*
 * Handler signature matching AfterSplitFolder (DispId 4).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The two resulting folders arrive as separate COM interfaces, in the order named first and
    /// second.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterSplitFolderEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pFirstXFolder, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSecondXFolder);
}
