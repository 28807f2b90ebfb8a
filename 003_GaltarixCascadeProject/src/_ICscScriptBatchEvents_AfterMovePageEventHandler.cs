/*
 * Handler signature matching AfterMovePage (DispId 20).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// Each end of the move is a document interface paired with a page index, with the target
    /// listed before the source.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMovePageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
}
