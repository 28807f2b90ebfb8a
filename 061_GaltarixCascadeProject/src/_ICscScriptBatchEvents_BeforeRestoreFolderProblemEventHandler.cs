/*
 * Defines a handler that is given a CscXFolder named pFolder and a ref bCancel flag, the same
 * shape as the folder override delegate.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeRestoreFolderProblemEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pFolder, ref bool bCancel);
}
