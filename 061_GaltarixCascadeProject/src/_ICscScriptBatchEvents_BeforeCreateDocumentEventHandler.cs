/*
 * Defines a handler that is given a new CscXDocInfo, an int TotalPageCount, a ref sClassname BSTR
 * and a ref bCancel; the handler can change the last two.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeCreateDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pNewXDocInfo, int TotalPageCount, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string sClassname, ref bool bCancel);
}
