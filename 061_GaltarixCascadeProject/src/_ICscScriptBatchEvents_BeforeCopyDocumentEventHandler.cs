/*
 * Defines a handler that is given a source CscXDocInfo, a ref sClassname BSTR and a ref bCancel
 * flag; the handler can change both, and the caller sees the new values after it returns.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeCopyDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string sClassname, ref bool bCancel);
}
