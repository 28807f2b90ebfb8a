/*
 * Defines a callback that receives a CscXDocInfo and PageIndex, and bCancel by reference for the
 * handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeDeletePageEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, int PageIndex, ref bool bCancel);

	#endregion
}
