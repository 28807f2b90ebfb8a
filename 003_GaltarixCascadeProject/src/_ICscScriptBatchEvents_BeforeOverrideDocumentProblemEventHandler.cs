/*
 * Defines a callback that receives one CscXDocInfo and bCancel by reference, the same parameters
 * as the document-delete callback.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeOverrideDocumentProblemEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, ref bool bCancel);

	#endregion
}
