/*
 * Handler signature matching BeforeChangeClass (DispId 35).
 */
namespace Galtarix.Cascade.Project {
    
    
    /// <summary>
    /// NewClassname and bCancel are both passed by reference, so a handler can hand back a
    /// different class name or a cancel flag.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeChangeClassEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string NewClassname, ref bool bCancel);
}
