/*
 * Handler signature matching AfterChangeClass (DispId 36).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// The document arrives as a COM interface; OldClassname is a BSTR passed by value, so a
    /// handler cannot write it back.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterChangeClassEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldClassname);
}
