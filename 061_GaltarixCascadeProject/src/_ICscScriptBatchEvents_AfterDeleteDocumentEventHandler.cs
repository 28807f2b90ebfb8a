/*
 * Defines a handler that is given a parent CscXFolder and an int index instead of the deleted
 * object itself; both are passed by value.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeleteDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pParentXFolder, int DeletedDocumentIndex);
}
