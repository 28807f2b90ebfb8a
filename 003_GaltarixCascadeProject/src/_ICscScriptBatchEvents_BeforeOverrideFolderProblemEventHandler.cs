/*
 * Defines a callback that receives one CscXFolder and bCancel by reference, so the handler's value
 * reaches the invoker.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeOverrideFolderProblemEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pFolder, ref bool bCancel);

	#endregion
}
