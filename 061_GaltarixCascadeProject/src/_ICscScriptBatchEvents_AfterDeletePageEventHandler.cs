/*
 * Defines a handler that takes a CscXDocInfo as a COM interface pointer and an int
 * DeletedPageIndex; no value flows back to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeletePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, int DeletedPageIndex);
}
