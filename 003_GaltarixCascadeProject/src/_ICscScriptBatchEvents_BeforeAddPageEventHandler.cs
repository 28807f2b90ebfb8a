/*
 * Handler signature matching BeforeAddPage (DispId 25); a handler's write to the by-reference
 * bCancel reaches the caller.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeAddPageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
}
