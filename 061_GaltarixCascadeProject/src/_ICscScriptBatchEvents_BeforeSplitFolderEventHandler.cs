/*
 * Defines a handler that is given a source CscXFolder, an int DocumentIndex, and a ref bCancel
 * flag the handler can set.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeSplitFolderEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pSrcXFolder, int DocumentIndex, 
                ref bool bCancel);
}
