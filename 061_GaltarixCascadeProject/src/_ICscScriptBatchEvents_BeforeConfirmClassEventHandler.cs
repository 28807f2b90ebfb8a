/*
 * Defines a handler that is given a CscXDocInfo, a by-value SuggestedClassname BSTR, and a ref
 * bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Only bCancel is ref, so reassigning SuggestedClassname inside the handler never reaches the
    /// caller.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeConfirmClassEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string SuggestedClassname, ref bool bCancel);
}
