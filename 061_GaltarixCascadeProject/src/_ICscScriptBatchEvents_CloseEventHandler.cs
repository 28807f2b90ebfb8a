/*
 * Defines a handler that is given the root CscXFolder as a COM interface pointer and a
 * CscBatchCloseMode value; nothing flows back to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_CloseEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pXRootFolder, 
                Galtarix.Cascade.Project.CscBatchCloseMode CloseMode);
}
