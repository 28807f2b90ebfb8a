/*
 * Defines a callback that receives one CscXDocInfo and bCancel by reference, so the handler's
 * value reaches the invoker.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeDeleteDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, ref bool bCancel);

	#endregion
}
