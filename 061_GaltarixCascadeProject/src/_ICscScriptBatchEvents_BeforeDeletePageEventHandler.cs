/*
 * Defines a handler that is given a CscXDocInfo, an int PageIndex, and a ref bCancel flag whose
 * new value returns to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeDeletePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, int PageIndex, ref bool bCancel);
}
