/*
 * Handler signature matching AfterCopyPage (DispId 48).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The target document and page index come before the source pair, the reverse of the order a
    /// copy is usually read in.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterCopyPageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
}
