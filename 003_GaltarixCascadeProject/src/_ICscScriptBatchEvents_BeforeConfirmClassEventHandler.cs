/*
 * Handler signature matching BeforeConfirmClass (DispId 37).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// SuggestedClassname is passed by value and is read-only to the handler; only bCancel is by
    /// reference.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeConfirmClassEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SuggestedClassname, ref bool bCancel);
}
