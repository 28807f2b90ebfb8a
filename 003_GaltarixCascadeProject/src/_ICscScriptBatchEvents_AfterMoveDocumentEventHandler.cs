/*
 * Handler signature matching AfterMoveDocument (DispId 18).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The moved document comes first, then the target folder and index, then the source folder and
    /// index, so a handler sees both ends of the move.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMoveDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex);
}
