/*
 * Defines a callback that receives one CscXDocInfo and bCancel by reference, the same parameters
 * as its override counterpart.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeRestoreDocumentProblemEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, ref bool bCancel);

	#endregion
}
