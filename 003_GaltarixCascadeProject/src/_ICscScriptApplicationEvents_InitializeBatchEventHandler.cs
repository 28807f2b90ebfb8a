/*
 * Delegate with the same parameters as InitializeBatch, which receives the root folder as a COM
 * interface.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscScriptApplicationEvents_InitializeBatchEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
}
