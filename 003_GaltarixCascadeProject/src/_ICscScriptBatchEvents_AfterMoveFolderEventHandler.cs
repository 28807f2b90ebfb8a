/*
 * Handler signature matching AfterMoveFolder (DispId 16).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The moved folder comes first, then the target parent and index, then the source parent and
    /// index, so both positions are available after the move.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMoveFolderEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXFolder, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetParentXFolder, int TargetFolderIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcParentXFolder, int SrcFolderIndex);
}
