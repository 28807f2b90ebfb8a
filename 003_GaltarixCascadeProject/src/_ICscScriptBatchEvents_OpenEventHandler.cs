/*
 * Defines a callback that receives only the root CscXFolder, with no by-reference parameter for
 * the handler to change.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_OpenEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXRootFolder);

	#endregion
}
