/*
 * Defines a handler that takes the merged CscXFolder as a COM interface pointer and an int
 * MergedDocumentIndex, both passed by value.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMergeFolderEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pMergedXFolder, int MergedDocumentIndex);
}
