/*
 * Defines a handler that is given a source CscXDocInfo, its page index, a ref sClassname BSTR and
 * a ref bCancel flag; both ref values flow back to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeCopyPageToNewDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, int SrcPageIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string sClassname, ref bool bCancel);
}
