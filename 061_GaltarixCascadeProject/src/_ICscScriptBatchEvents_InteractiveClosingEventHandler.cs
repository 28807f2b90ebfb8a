/*
 * Defines a handler that is given the root CscXFolder and a CscBatchCloseMode, plus ref bCancel
 * and ref sMessage, so both a flag and text can return to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// sMessage is a ref BSTR, so it is marshaled in both directions, just like bCancel.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_InteractiveClosingEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pXRootFolder, 
                Galtarix.Cascade.Project.CscBatchCloseMode CloseMode, ref bool bCancel, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string sMessage);
}
