/*
 * Defines a callback that receives the root CscXFolder and a CscBatchCloseMode value. Unlike every
 * Before callback, it has no bCancel to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_CloseEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXRootFolder, CscBatchCloseMode CloseMode);

	#endregion
}
