/*
 * Defines a callback that receives two CscXDocInfo pointers, first and second, and bCancel by
 * reference for the handler to change.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeMergeDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSecondXDocInfo, ref bool bCancel);

	#endregion
}
