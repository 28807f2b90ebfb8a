/*
 * Defines a handler that is given a parent CscXFolder as a COM interface pointer and an int
 * DeletedFolderIndex, both passed by value.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeleteFolderEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pParentXFolder, int DeletedFolderIndex);
}
