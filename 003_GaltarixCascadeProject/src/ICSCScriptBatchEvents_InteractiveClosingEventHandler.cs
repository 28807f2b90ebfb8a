/*
 * Defines the handler signature for a COM batch closing event, letting the handler write back the
 * cancel flag and message by reference.
 */
namespace Galtarix.Cascade.Project
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComVisible(false) keeps this delegate type out of COM type exposure, while the folder still
    /// marshals as an interface and the message as a BSTR.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_InteractiveClosingEventHandler(
            [MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder,
            CscBatchCloseMode CloseMode,
            ref bool bCancel,
            [MarshalAs(UnmanagedType.BStr)] ref string sMessage);
}
