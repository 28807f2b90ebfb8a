/*
 * Handler signature matching AfterSplitDocument (DispId 2).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The two resulting documents arrive as separate COM interfaces, in the order named first and
    /// second.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterSplitDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);
}
