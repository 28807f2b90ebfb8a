/*
 * Defines a handler that takes the merged CscXDocInfo as a COM interface pointer and an int
 * MergedPageIndex, both passed by value.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMergeDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pMergedXDocInfo, int MergedPageIndex);
}
