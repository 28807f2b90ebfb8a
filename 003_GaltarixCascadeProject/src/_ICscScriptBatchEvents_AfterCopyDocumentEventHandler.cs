/*
 * Handler signature matching AfterCopyDocument (DispId 30).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The new document comes first and the source second, both as COM interfaces, so swapping them
    /// would misread which one is the copy.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterCopyDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);
}
