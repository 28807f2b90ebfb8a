/*
 * Defines a callback that receives two CscXFolder pointers, first and second, and bCancel by
 * reference for the handler to change.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeMergeFolderEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolder pSecondXFolder, ref bool bCancel);

	#endregion
}
