/*
 * Defines a callback that receives one CscXFolder and bCancel by reference, the same parameters as
 * its override counterpart.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeRestoreFolderProblemEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pFolder, ref bool bCancel);

	#endregion
}
